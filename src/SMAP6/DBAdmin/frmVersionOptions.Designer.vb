Namespace SMAP6.DBAdmin
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVersionOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents grbCommonOptions As System.Windows.Forms.GroupBox
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVersionOptions))
        Me.grbCommonOptions = New System.Windows.Forms.GroupBox()
        Me.pnlCategoryVersions = New System.Windows.Forms.Panel()
        Me.rdbCatShowOriginal = New System.Windows.Forms.RadioButton()
        Me.rdbMergeCatBranches = New System.Windows.Forms.RadioButton()
        Me.chkShowCatVersions = New System.Windows.Forms.CheckBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lrCatVersions = New AlleVia.Common.LangRes(Me.components)
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.grbCommonOptions.SuspendLayout()
        Me.pnlCategoryVersions.SuspendLayout()
        CType(Me.lrCatVersions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grbCommonOptions
        '
        Me.grbCommonOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grbCommonOptions.Controls.Add(Me.pnlCategoryVersions)
        Me.grbCommonOptions.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.grbCommonOptions.Location = New System.Drawing.Point(11, 15)
        Me.lrCatVersions.SetLRSable(Me.grbCommonOptions, CType(1, Byte))
        Me.grbCommonOptions.Name = "grbCommonOptions"
        Me.grbCommonOptions.Size = New System.Drawing.Size(558, 198)
        Me.grbCommonOptions.TabIndex = 0
        Me.grbCommonOptions.TabStop = False
        Me.grbCommonOptions.Text = "Category branches and versions"
        '
        'pnlCategoryVersions
        '
        Me.pnlCategoryVersions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlCategoryVersions.Controls.Add(Me.rdbCatShowOriginal)
        Me.pnlCategoryVersions.Controls.Add(Me.rdbMergeCatBranches)
        Me.pnlCategoryVersions.Controls.Add(Me.chkShowCatVersions)
        Me.pnlCategoryVersions.Location = New System.Drawing.Point(8, 24)
        Me.lrCatVersions.SetLRSable(Me.pnlCategoryVersions, CType(1, Byte))
        Me.pnlCategoryVersions.Name = "pnlCategoryVersions"
        Me.pnlCategoryVersions.Size = New System.Drawing.Size(539, 77)
        Me.pnlCategoryVersions.TabIndex = 0
        '
        'rdbCatShowOriginal
        '
        Me.rdbCatShowOriginal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rdbCatShowOriginal.BackColor = System.Drawing.SystemColors.Control
        Me.rdbCatShowOriginal.Checked = True
        Me.rdbCatShowOriginal.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdbCatShowOriginal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.rdbCatShowOriginal.Location = New System.Drawing.Point(17, 2)
        Me.lrCatVersions.SetLRSable(Me.rdbCatShowOriginal, CType(1, Byte))
        Me.rdbCatShowOriginal.Name = "rdbCatShowOriginal"
        Me.rdbCatShowOriginal.Size = New System.Drawing.Size(496, 21)
        Me.rdbCatShowOriginal.TabIndex = 0
        Me.rdbCatShowOriginal.TabStop = True
        Me.rdbCatShowOriginal.Text = "#Show new category structure (as in parts)"
        Me.rdbCatShowOriginal.UseVisualStyleBackColor = False
        '
        'rdbMergeCatBranches
        '
        Me.rdbMergeCatBranches.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rdbMergeCatBranches.BackColor = System.Drawing.SystemColors.Control
        Me.rdbMergeCatBranches.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdbMergeCatBranches.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.rdbMergeCatBranches.Location = New System.Drawing.Point(17, 27)
        Me.lrCatVersions.SetLRSable(Me.rdbMergeCatBranches, CType(1, Byte))
        Me.rdbMergeCatBranches.Name = "rdbMergeCatBranches"
        Me.rdbMergeCatBranches.Size = New System.Drawing.Size(496, 20)
        Me.rdbMergeCatBranches.TabIndex = 1
        Me.rdbMergeCatBranches.Text = "#Show old category structure (merge branch names)"
        Me.rdbMergeCatBranches.UseVisualStyleBackColor = False
        '
        'chkShowCatVersions
        '
        Me.chkShowCatVersions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkShowCatVersions.AutoSize = True
        Me.chkShowCatVersions.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkShowCatVersions.Location = New System.Drawing.Point(39, 51)
        Me.lrCatVersions.SetLRSable(Me.chkShowCatVersions, CType(1, Byte))
        Me.chkShowCatVersions.Name = "chkShowCatVersions"
        Me.chkShowCatVersions.Size = New System.Drawing.Size(217, 21)
        Me.chkShowCatVersions.TabIndex = 2
        Me.chkShowCatVersions.Text = "Display all versions of category "
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.Location = New System.Drawing.Point(203, 249)
        Me.lrCatVersions.SetLRSable(Me.btnOK, CType(1, Byte))
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(179, 34)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "Ok"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Location = New System.Drawing.Point(15, 249)
        Me.lrCatVersions.SetLRSable(Me.btnCancel, CType(1, Byte))
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(179, 34)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        '
        'lrCatVersions
        '
        Me.lrCatVersions.ControlClass = "frmVersionOptions"
        Me.lrCatVersions.Namespace = "SMAP6.DBAdmin"
        Me.lrCatVersions.Parent = Me
        '
        'btnHelp
        '
        Me.btnHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHelp.Location = New System.Drawing.Point(390, 249)
        Me.lrCatVersions.SetLRSable(Me.btnHelp, CType(1, Byte))
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(179, 34)
        Me.btnHelp.TabIndex = 3
        Me.btnHelp.Text = "Help"
        '
        'frmVersionOptions
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 17)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(581, 293)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.grbCommonOptions)
        Me.Controls.Add(Me.btnCancel)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.lrCatVersions.SetLRSable(Me, CType(1, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(599, 340)
        Me.Name = "frmVersionOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Category options"
        Me.grbCommonOptions.ResumeLayout(False)
        Me.pnlCategoryVersions.ResumeLayout(False)
        Me.pnlCategoryVersions.PerformLayout()
        CType(Me.lrCatVersions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lrCatVersions As AlleVia.Common.LangRes
    Friend WithEvents btnHelp As Button
    Friend WithEvents pnlCategoryVersions As Panel
    Friend WithEvents rdbCatShowOriginal As RadioButton
    Friend WithEvents rdbMergeCatBranches As RadioButton
    Friend WithEvents chkShowCatVersions As CheckBox
End Class
End Namespace
