Namespace SMAP6.DBAdmin
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdd1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents CtrBrowsePath1 As SMAP6.Controls.ctrBrowsePath
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents grpFile As System.Windows.Forms.GroupBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Private WithEvents brsPath As ctrBrowseMag
    Friend WithEvents rbSTD1 As System.Windows.Forms.RadioButton
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents grbInstructions As System.Windows.Forms.GroupBox
    Friend WithEvents lrAdd1 As AlleVia.Common.LangRes
    Friend WithEvents rdbFrameProfile As System.Windows.Forms.RadioButton
    Friend WithEvents rdbFastenerSystem As System.Windows.Forms.RadioButton
    Friend WithEvents rdbPiping As System.Windows.Forms.RadioButton
    Friend WithEvents rdbCommon As System.Windows.Forms.RadioButton
    Friend WithEvents rdbBrowsePart As System.Windows.Forms.RadioButton
    Friend WithEvents rdbSelectSet As System.Windows.Forms.RadioButton
    Friend WithEvents pnlSelSet As System.Windows.Forms.Panel
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents txtHelp As System.Windows.Forms.TextBox
    Friend WithEvents chbLinksSTD1 As System.Windows.Forms.CheckBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAdd1))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.grpFile = New System.Windows.Forms.GroupBox()
        Me.pnlSelSet = New System.Windows.Forms.Panel()
        Me.rdbCommon = New System.Windows.Forms.RadioButton()
        Me.rdbFrameProfile = New System.Windows.Forms.RadioButton()
        Me.rdbPiping = New System.Windows.Forms.RadioButton()
        Me.rdbFastenerSystem = New System.Windows.Forms.RadioButton()
        Me.rbSTD1 = New System.Windows.Forms.RadioButton()
        Me.rdbBrowsePart = New System.Windows.Forms.RadioButton()
        Me.rdbSelectSet = New System.Windows.Forms.RadioButton()
        Me.brsPath = New SMAP6.DBAdmin.ctrBrowseMag()
        Me.chbLinksSTD1 = New System.Windows.Forms.CheckBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.grbInstructions = New System.Windows.Forms.GroupBox()
        Me.txtHelp = New System.Windows.Forms.TextBox()
        Me.lrAdd1 = New AlleVia.Common.LangRes(Me.components)
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.grpFile.SuspendLayout()
        Me.pnlSelSet.SuspendLayout()
        Me.grbInstructions.SuspendLayout()
        CType(Me.lrAdd1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.Location = New System.Drawing.Point(280, 391)
        Me.lrAdd1.SetLRSable(Me.btnOK, AlleVia.Common.LRSOption.yes)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(128, 28)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "Finish"
        '
        'grpFile
        '
        Me.grpFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpFile.Controls.Add(Me.pnlSelSet)
        Me.grpFile.Controls.Add(Me.rdbBrowsePart)
        Me.grpFile.Controls.Add(Me.rdbSelectSet)
        Me.grpFile.Controls.Add(Me.brsPath)
        Me.grpFile.Controls.Add(Me.chbLinksSTD1)
        Me.grpFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.grpFile.Location = New System.Drawing.Point(12, 8)
        Me.lrAdd1.SetLRSable(Me.grpFile, AlleVia.Common.LRSOption.yes)
        Me.grpFile.Name = "grpFile"
        Me.grpFile.Size = New System.Drawing.Size(532, 228)
        Me.grpFile.TabIndex = 1
        Me.grpFile.TabStop = False
        Me.grpFile.Text = "Select source part"
        '
        'pnlSelSet
        '
        Me.pnlSelSet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlSelSet.Controls.Add(Me.rdbCommon)
        Me.pnlSelSet.Controls.Add(Me.rdbFrameProfile)
        Me.pnlSelSet.Controls.Add(Me.rdbPiping)
        Me.pnlSelSet.Controls.Add(Me.rdbFastenerSystem)
        Me.pnlSelSet.Controls.Add(Me.rbSTD1)
        Me.pnlSelSet.Location = New System.Drawing.Point(32, 44)
        Me.lrAdd1.SetLRSable(Me.pnlSelSet, AlleVia.Common.LRSOption.yes)
        Me.pnlSelSet.Name = "pnlSelSet"
        Me.pnlSelSet.Size = New System.Drawing.Size(464, 100)
        Me.pnlSelSet.TabIndex = 4
        '
        'rdbCommon
        '
        Me.rdbCommon.AutoSize = True
        Me.rdbCommon.Checked = True
        Me.rdbCommon.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdbCommon.Location = New System.Drawing.Point(4, 4)
        Me.lrAdd1.SetLRSable(Me.rdbCommon, AlleVia.Common.LRSOption.yes)
        Me.rdbCommon.Name = "rdbCommon"
        Me.rdbCommon.Size = New System.Drawing.Size(134, 17)
        Me.rdbCommon.TabIndex = 0
        Me.rdbCommon.TabStop = True
        Me.rdbCommon.Text = "Common standard part"
        Me.rdbCommon.UseVisualStyleBackColor = True
        '
        'rdbFrameProfile
        '
        Me.rdbFrameProfile.AutoSize = True
        Me.rdbFrameProfile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdbFrameProfile.Location = New System.Drawing.Point(4, 76)
        Me.lrAdd1.SetLRSable(Me.rdbFrameProfile, AlleVia.Common.LRSOption.yes)
        Me.rdbFrameProfile.Name = "rdbFrameProfile"
        Me.rdbFrameProfile.Size = New System.Drawing.Size(160, 17)
        Me.rdbFrameProfile.TabIndex = 3
        Me.rdbFrameProfile.Text = "Frame / Section Profiles part"
        Me.rdbFrameProfile.UseVisualStyleBackColor = True
        '
        'rdbPiping
        '
        Me.rdbPiping.AutoSize = True
        Me.rdbPiping.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdbPiping.Location = New System.Drawing.Point(4, 28)
        Me.lrAdd1.SetLRSable(Me.rdbPiping, AlleVia.Common.LRSOption.yes)
        Me.rdbPiping.Name = "rdbPiping"
        Me.rdbPiping.Size = New System.Drawing.Size(75, 17)
        Me.rdbPiping.TabIndex = 1
        Me.rdbPiping.Text = "Piping part"
        Me.rdbPiping.UseVisualStyleBackColor = True
        '
        'rdbFastenerSystem
        '
        Me.rdbFastenerSystem.AutoSize = True
        Me.rdbFastenerSystem.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdbFastenerSystem.Location = New System.Drawing.Point(4, 52)
        Me.lrAdd1.SetLRSable(Me.rdbFastenerSystem, AlleVia.Common.LRSOption.yes)
        Me.rdbFastenerSystem.Name = "rdbFastenerSystem"
        Me.rdbFastenerSystem.Size = New System.Drawing.Size(128, 17)
        Me.rdbFastenerSystem.TabIndex = 2
        Me.rdbFastenerSystem.Text = "Fastener System part"
        Me.rdbFastenerSystem.UseVisualStyleBackColor = True
        '
        'rbSTD1
        '
        Me.rbSTD1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbSTD1.Checked = False
        Me.rbSTD1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbSTD1.Location = New System.Drawing.Point(292, 24)
        Me.lrAdd1.SetLRSable(Me.rbSTD1, AlleVia.Common.LRSOption.yes)
        Me.rbSTD1.Name = "rbSTD1"
        Me.rbSTD1.Size = New System.Drawing.Size(112, 21)
        Me.rbSTD1.TabIndex = 0
        Me.rbSTD1.TabStop = True
        Me.rbSTD1.Text = "Standard document"
        Me.rbSTD1.Visible = False
        '
        'rdbBrowsePart
        '
        Me.rdbBrowsePart.AutoSize = True
        Me.rdbBrowsePart.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdbBrowsePart.Location = New System.Drawing.Point(16, 148)
        Me.lrAdd1.SetLRSable(Me.rdbBrowsePart, AlleVia.Common.LRSOption.yes)
        Me.rdbBrowsePart.Name = "rdbBrowsePart"
        Me.rdbBrowsePart.Size = New System.Drawing.Size(82, 17)
        Me.rdbBrowsePart.TabIndex = 3
        Me.rdbBrowsePart.Text = "Browse part"
        Me.rdbBrowsePart.UseVisualStyleBackColor = True
        '
        'rdbSelectSet
        '
        Me.rdbSelectSet.AutoSize = True
        Me.rdbSelectSet.Checked = True
        Me.rdbSelectSet.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdbSelectSet.Location = New System.Drawing.Point(16, 24)
        Me.lrAdd1.SetLRSable(Me.rdbSelectSet, AlleVia.Common.LRSOption.yes)
        Me.rdbSelectSet.Name = "rdbSelectSet"
        Me.rdbSelectSet.Size = New System.Drawing.Size(278, 17)
        Me.rdbSelectSet.TabIndex = 2
        Me.rdbSelectSet.TabStop = True
        Me.rdbSelectSet.Text = "Add from select set - specify type of new added part"
        Me.rdbSelectSet.UseVisualStyleBackColor = True
        '
        'brsPath
        '
        Me.brsPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.brsPath.bStyle = SMAP6.Controls.ctrBrowsePath.browseStyle.FolderOrFile
        Me.brsPath.bValdiateNames = False
        Me.brsPath.Location = New System.Drawing.Point(9, 172)
        Me.lrAdd1.SetLRSable(Me.brsPath, AlleVia.Common.LRSOption.yes)
        Me.brsPath.Name = "brsPath"
        Me.brsPath.Size = New System.Drawing.Size(516, 24)
        Me.brsPath.strStartPath = Nothing
        Me.brsPath.TabIndex = 0
        '
        'chbLinksSTD1
        '
        Me.chbLinksSTD1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chbLinksSTD1.AutoSize = True
        Me.chbLinksSTD1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chbLinksSTD1.Location = New System.Drawing.Point(16, 200)
        Me.lrAdd1.SetLRSable(Me.chbLinksSTD1, AlleVia.Common.LRSOption.yes)
        Me.chbLinksSTD1.Name = "chbLinksSTD1"
        Me.chbLinksSTD1.Size = New System.Drawing.Size(72, 17)
        Me.chbLinksSTD1.TabIndex = 1
        Me.chbLinksSTD1.Text = "Scan Links"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Location = New System.Drawing.Point(12, 391)
        Me.lrAdd1.SetLRSable(Me.btnCancel, AlleVia.Common.LRSOption.yes)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(128, 28)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        '
        'btnBack
        '
        Me.btnBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBack.DialogResult = System.Windows.Forms.DialogResult.Ignore
        Me.btnBack.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBack.Location = New System.Drawing.Point(146, 391)
        Me.lrAdd1.SetLRSable(Me.btnBack, AlleVia.Common.LRSOption.yes)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(128, 28)
        Me.btnBack.TabIndex = 2
        Me.btnBack.Text = "Back"
        '
        'grbInstructions
        '
        Me.grbInstructions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grbInstructions.Controls.Add(Me.txtHelp)
        Me.grbInstructions.Location = New System.Drawing.Point(11, 240)
        Me.lrAdd1.SetLRSable(Me.grbInstructions, AlleVia.Common.LRSOption.yes)
        Me.grbInstructions.Name = "grbInstructions"
        Me.grbInstructions.Size = New System.Drawing.Size(533, 139)
        Me.grbInstructions.TabIndex = 5
        Me.grbInstructions.TabStop = False
        Me.grbInstructions.Text = "Instructions"
        '
        'txtHelp
        '
        Me.txtHelp.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtHelp.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtHelp.Location = New System.Drawing.Point(6, 20)
        Me.lrAdd1.SetLRSable(Me.txtHelp, AlleVia.Common.LRSOption.yes)
        Me.txtHelp.Multiline = True
        Me.txtHelp.Name = "txtHelp"
        Me.txtHelp.ReadOnly = True
        Me.txtHelp.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtHelp.Size = New System.Drawing.Size(521, 113)
        Me.txtHelp.TabIndex = 1
        '
        'lrAdd1
        '
        Me.lrAdd1.ControlClass = "frmAdd1"
        Me.lrAdd1.Namespace = "SMAP6.DBAdmin"
        Me.lrAdd1.Parent = Me
        '
        'btnHelp
        '
        Me.btnHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHelp.Location = New System.Drawing.Point(414, 391)
        Me.lrAdd1.SetLRSable(Me.btnHelp, AlleVia.Common.LRSOption.yes)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(128, 28)
        Me.btnHelp.TabIndex = 6
        Me.btnHelp.Text = "Help"
        '
        'frmAdd1
        '
        Me.ClientSize = New System.Drawing.Size(554, 431)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.grbInstructions)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.grpFile)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.lrAdd1.SetLRSable(Me, AlleVia.Common.LRSOption.yes)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(448, 192)
        Me.Name = "frmAdd1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add part"
        Me.grpFile.ResumeLayout(False)
        Me.grpFile.PerformLayout()
        Me.pnlSelSet.ResumeLayout(False)
        Me.pnlSelSet.PerformLayout()
        Me.grbInstructions.ResumeLayout(False)
        Me.grbInstructions.PerformLayout()
        CType(Me.lrAdd1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
