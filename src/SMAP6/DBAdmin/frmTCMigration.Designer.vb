Namespace SMAP6.DBAdmin
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTCMigration
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTCMigration))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.grbInfo = New System.Windows.Forms.GroupBox()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.chbLog = New System.Windows.Forms.CheckBox()
        Me.tvwFolders = New System.Windows.Forms.TreeView()
        Me.lblFolders = New System.Windows.Forms.Label()
        Me.lrTCMigration = New AlleVia.Common.LangRes(Me.components)
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.grbInfo.SuspendLayout()
        CType(Me.lrTCMigration, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Enabled = False
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.Location = New System.Drawing.Point(144, 331)
        Me.lrTCMigration.SetLRSable(Me.btnOK, CType(1, AlleVia.Common.LRSOption))
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(128, 28)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "Ok"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Location = New System.Drawing.Point(10, 331)
        Me.lrTCMigration.SetLRSable(Me.btnCancel, CType(1, AlleVia.Common.LRSOption))
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(128, 28)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        '
        'grbInfo
        '
        Me.grbInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grbInfo.Controls.Add(Me.lblDescription)
        Me.grbInfo.Location = New System.Drawing.Point(8, 233)
        Me.lrTCMigration.SetLRSable(Me.grbInfo, CType(1, AlleVia.Common.LRSOption))
        Me.grbInfo.Name = "grbInfo"
        Me.grbInfo.Size = New System.Drawing.Size(398, 81)
        Me.grbInfo.TabIndex = 9
        Me.grbInfo.TabStop = False
        Me.grbInfo.Text = "#Instructions"
        '
        'lblDescription
        '
        Me.lblDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDescription.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblDescription.Location = New System.Drawing.Point(8, 16)
        Me.lrTCMigration.SetLRSable(Me.lblDescription, CType(1, AlleVia.Common.LRSOption))
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(386, 57)
        Me.lblDescription.TabIndex = 6
        Me.lblDescription.Text = "#Choose the method for where the standard part data is stored.  If you want to add" & _
    " your own custom parts, see the ""Add User Parts"" command."
        Me.lblDescription.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chbLog
        '
        Me.chbLog.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chbLog.Checked = True
        Me.chbLog.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chbLog.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chbLog.Location = New System.Drawing.Point(12, 201)
        Me.lrTCMigration.SetLRSable(Me.chbLog, CType(1, AlleVia.Common.LRSOption))
        Me.chbLog.Name = "chbLog"
        Me.chbLog.Size = New System.Drawing.Size(212, 21)
        Me.chbLog.TabIndex = 1
        Me.chbLog.Text = "Create log"
        '
        'tvwFolders
        '
        Me.tvwFolders.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvwFolders.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tvwFolders.CheckBoxes = True
        Me.tvwFolders.Location = New System.Drawing.Point(8, 26)
        Me.lrTCMigration.SetLRSable(Me.tvwFolders, CType(1, AlleVia.Common.LRSOption))
        Me.tvwFolders.Name = "tvwFolders"
        Me.tvwFolders.Size = New System.Drawing.Size(398, 169)
        Me.tvwFolders.TabIndex = 0
        '
        'lblFolders
        '
        Me.lblFolders.AutoSize = True
        Me.lblFolders.Location = New System.Drawing.Point(8, 8)
        Me.lrTCMigration.SetLRSable(Me.lblFolders, CType(1, AlleVia.Common.LRSOption))
        Me.lblFolders.Name = "lblFolders"
        Me.lblFolders.Size = New System.Drawing.Size(132, 13)
        Me.lblFolders.TabIndex = 12
        Me.lblFolders.Text = "#Select folders to migrate"
        '
        'lrTCMigration
        '
        Me.lrTCMigration.CallInEndInit = False
        Me.lrTCMigration.ControlClass = "frmTCMigration"
        Me.lrTCMigration.Namespace = "SMAP6.DBAdmin"
        Me.lrTCMigration.Parent = Me
        '
        'btnHelp
        '
        Me.btnHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHelp.Location = New System.Drawing.Point(278, 331)
        Me.lrTCMigration.SetLRSable(Me.btnHelp, CType(1, AlleVia.Common.LRSOption))
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(128, 28)
        Me.btnHelp.TabIndex = 13
        Me.btnHelp.Text = "Help"
        '
        'frmTCMigration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(418, 371)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.lblFolders)
        Me.Controls.Add(Me.tvwFolders)
        Me.Controls.Add(Me.chbLog)
        Me.Controls.Add(Me.grbInfo)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.lrTCMigration.SetLRSable(Me, CType(1, AlleVia.Common.LRSOption))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(434, 300)
        Me.Name = "frmTCMigration"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Migration to Teamcenter"
        Me.grbInfo.ResumeLayout(False)
        CType(Me.lrTCMigration, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents grbInfo As System.Windows.Forms.GroupBox
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents chbLog As System.Windows.Forms.CheckBox
    Friend WithEvents tvwFolders As System.Windows.Forms.TreeView
    Friend WithEvents lblFolders As System.Windows.Forms.Label
    Friend WithEvents lrTCMigration As AlleVia.Common.LangRes
    Friend WithEvents btnHelp As System.Windows.Forms.Button
End Class
End Namespace
