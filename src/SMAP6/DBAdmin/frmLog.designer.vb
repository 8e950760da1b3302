Namespace SMAP6.DBAdmin
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents grpFile As System.Windows.Forms.GroupBox
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents CtrBrowsePath1 As SMAP6.Controls.ctrBrowsePath
    Friend WithEvents lrLog As AlleVia.Common.LangRes

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLog))
        Me.grpFile = New System.Windows.Forms.GroupBox
        Me.CtrBrowsePath1 = New SMAP6.Controls.ctrBrowsePath
        Me.chbEnable = New System.Windows.Forms.CheckBox
        Me.btnOk = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lrLog = New AlleVia.Common.LangRes(Me.components)
        Me.btnHelp = New System.Windows.Forms.Button
        Me.grpFile.SuspendLayout()
        CType(Me.lrLog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpFile
        '
        Me.grpFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpFile.Controls.Add(Me.CtrBrowsePath1)
        Me.grpFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.grpFile.Location = New System.Drawing.Point(8, 8)
        Me.lrLog.SetLRSable(Me.grpFile, AlleVia.Common.LRSOption.Automatic)
        Me.grpFile.Name = "grpFile"
        Me.grpFile.Size = New System.Drawing.Size(467, 60)
        Me.grpFile.TabIndex = 0
        Me.grpFile.TabStop = False
        Me.grpFile.Text = "Select file"
        '
        'CtrBrowsePath1
        '
        Me.CtrBrowsePath1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CtrBrowsePath1.bStyle = SMAP6.Controls.ctrBrowsePath.browseStyle.Save
        Me.CtrBrowsePath1.bValdiateNames = False
        Me.CtrBrowsePath1.Location = New System.Drawing.Point(8, 31)
        Me.lrLog.SetLRSable(Me.CtrBrowsePath1, AlleVia.Common.LRSOption.Automatic)
        Me.CtrBrowsePath1.Name = "CtrBrowsePath1"
        Me.CtrBrowsePath1.Size = New System.Drawing.Size(451, 24)
        Me.CtrBrowsePath1.strStartPath = Nothing
        Me.CtrBrowsePath1.TabIndex = 0
        '
        'chbEnable
        '
        Me.chbEnable.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chbEnable.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chbEnable.Location = New System.Drawing.Point(20, 80)
        Me.lrLog.SetLRSable(Me.chbEnable, AlleVia.Common.LRSOption.Automatic)
        Me.chbEnable.Name = "chbEnable"
        Me.chbEnable.Size = New System.Drawing.Size(435, 16)
        Me.chbEnable.TabIndex = 1
        Me.chbEnable.Text = "Enable logging"
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOk.Location = New System.Drawing.Point(205, 107)
        Me.lrLog.SetLRSable(Me.btnOk, AlleVia.Common.LRSOption.Automatic)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(128, 28)
        Me.btnOk.TabIndex = 3
        Me.btnOk.Text = "Ok"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Location = New System.Drawing.Point(71, 107)
        Me.lrLog.SetLRSable(Me.btnCancel, AlleVia.Common.LRSOption.Automatic)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(128, 28)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        '
        'lrLog
        '
        Me.lrLog.ControlClass = "frmLog"
        Me.lrLog.Namespace = "SMAP6.DBAdmin"
        Me.lrLog.Parent = Me
        '
        'btnHelp
        '
        Me.btnHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHelp.Location = New System.Drawing.Point(339, 107)
        Me.lrLog.SetLRSable(Me.btnHelp, AlleVia.Common.LRSOption.Automatic)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(128, 28)
        Me.btnHelp.TabIndex = 4
        Me.btnHelp.Text = "Help"
        '
        'frmLog
        '
        Me.AcceptButton = Me.btnOk
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(483, 146)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.chbEnable)
        Me.Controls.Add(Me.grpFile)
        Me.Controls.Add(Me.btnCancel)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.lrLog.SetLRSable(Me, AlleVia.Common.LRSOption.Automatic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "frmLog"
        Me.grpFile.ResumeLayout(False)
        CType(Me.lrLog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents chbEnable As System.Windows.Forms.CheckBox
End Class
End Namespace
