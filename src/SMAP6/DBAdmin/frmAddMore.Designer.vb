Namespace SMAP6.DBAdmin
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddMore
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents chbSubfolder As System.Windows.Forms.CheckBox
    Friend WithEvents rbSTD As System.Windows.Forms.RadioButton
    Friend WithEvents chbLog As System.Windows.Forms.CheckBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents chbLinksSTD As System.Windows.Forms.CheckBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents grpPath As System.Windows.Forms.GroupBox
    Friend WithEvents lblDocTypes As System.Windows.Forms.Label
    Friend WithEvents btnAdd As SMAP6.Base.Controls.ToolTip.Button
    Friend WithEvents btnAddManual As SMAP6.Base.Controls.ToolTip.Button
    Friend WithEvents ctrCAD As SMAP6.Controls.ctrCADFilter
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents grbInstructions As System.Windows.Forms.GroupBox
    Friend WithEvents lrAddMore As AlleVia.Common.LangRes
    Friend WithEvents btnDeletePath As SMAP6.Base.Controls.ToolTip.Button
    Friend WithEvents txtHelp As System.Windows.Forms.TextBox
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents flexPaths As C1.Win.C1FlexGrid.C1FlexGrid
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddMore))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.chbSubfolder = New System.Windows.Forms.CheckBox()
        Me.rbSTD = New System.Windows.Forms.RadioButton()
        Me.chbLog = New System.Windows.Forms.CheckBox()
        Me.chbLinksSTD = New System.Windows.Forms.CheckBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.ctrCAD = New SMAP6.Controls.ctrCADFilter()
        Me.grpPath = New System.Windows.Forms.GroupBox()
        Me.btnDeletePath = New SMAP6.Base.Controls.ToolTip.Button()
        Me.btnAdd = New SMAP6.Base.Controls.ToolTip.Button()
        Me.flexPaths = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.lblDocTypes = New System.Windows.Forms.Label()
        Me.btnAddManual = New SMAP6.Base.Controls.ToolTip.Button()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.grbInstructions = New System.Windows.Forms.GroupBox()
        Me.txtHelp = New System.Windows.Forms.TextBox()
        Me.lrAddMore = New AlleVia.Common.LangRes(Me.components)
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.grpPath.SuspendLayout()
        CType(Me.flexPaths, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbInstructions.SuspendLayout()
        CType(Me.lrAddMore, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.Location = New System.Drawing.Point(281, 391)
        Me.lrAddMore.SetLRSable(Me.btnOK, AlleVia.Common.LRSOption.RadiantSoft)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(128, 28)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "Ok"
        '
        'chbSubfolder
        '
        Me.chbSubfolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chbSubfolder.Checked = True
        Me.chbSubfolder.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chbSubfolder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chbSubfolder.Location = New System.Drawing.Point(20, 184)
        Me.lrAddMore.SetLRSable(Me.chbSubfolder, AlleVia.Common.LRSOption.RadiantSoft)
        Me.chbSubfolder.Name = "chbSubfolder"
        Me.chbSubfolder.Size = New System.Drawing.Size(448, 16)
        Me.chbSubfolder.TabIndex = 5
        Me.chbSubfolder.Text = "Include subdirectories"
        '
        'rbSTD
        '
        Me.rbSTD.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rbSTD.Checked = True
        Me.rbSTD.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbSTD.Location = New System.Drawing.Point(20, 46)
        Me.lrAddMore.SetLRSable(Me.rbSTD, AlleVia.Common.LRSOption.RadiantSoft)
        Me.rbSTD.Name = "rbSTD"
        Me.rbSTD.Size = New System.Drawing.Size(40, 21)
        Me.rbSTD.TabIndex = 0
        Me.rbSTD.TabStop = True
        Me.rbSTD.Text = "Register standard"
        Me.rbSTD.Visible = False
        '
        'chbLog
        '
        Me.chbLog.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chbLog.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chbLog.Location = New System.Drawing.Point(20, 200)
        Me.lrAddMore.SetLRSable(Me.chbLog, AlleVia.Common.LRSOption.RadiantSoft)
        Me.chbLog.Name = "chbLog"
        Me.chbLog.Size = New System.Drawing.Size(212, 21)
        Me.chbLog.TabIndex = 7
        Me.chbLog.Text = "Create log"
        '
        'chbLinksSTD
        '
        Me.chbLinksSTD.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chbLinksSTD.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chbLinksSTD.Location = New System.Drawing.Point(20, 220)
        Me.lrAddMore.SetLRSable(Me.chbLinksSTD, AlleVia.Common.LRSOption.RadiantSoft)
        Me.chbLinksSTD.Name = "chbLinksSTD"
        Me.chbLinksSTD.Size = New System.Drawing.Size(218, 21)
        Me.chbLinksSTD.TabIndex = 2
        Me.chbLinksSTD.Text = "Scan links"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Location = New System.Drawing.Point(11, 391)
        Me.lrAddMore.SetLRSable(Me.btnCancel, AlleVia.Common.LRSOption.RadiantSoft)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(128, 28)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        '
        'ctrCAD
        '
        Me.ctrCAD.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctrCAD.DesignChkCounts = 9
        Me.ctrCAD.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctrCAD.Location = New System.Drawing.Point(20, 152)
        Me.lrAddMore.SetLRSable(Me.ctrCAD, AlleVia.Common.LRSOption.RadiantSoft)
        Me.ctrCAD.Name = "ctrCAD"
        Me.ctrCAD.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.ctrCAD.Size = New System.Drawing.Size(506, 24)
        Me.ctrCAD.TabIndex = 2
        '
        'grpPath
        '
        Me.grpPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpPath.Controls.Add(Me.btnDeletePath)
        Me.grpPath.Controls.Add(Me.btnAdd)
        Me.grpPath.Controls.Add(Me.flexPaths)
        Me.grpPath.Controls.Add(Me.lblDocTypes)
        Me.grpPath.Controls.Add(Me.ctrCAD)
        Me.grpPath.Controls.Add(Me.rbSTD)
        Me.grpPath.Controls.Add(Me.chbSubfolder)
        Me.grpPath.Controls.Add(Me.btnAddManual)
        Me.grpPath.Controls.Add(Me.chbLog)
        Me.grpPath.Controls.Add(Me.chbLinksSTD)
        Me.grpPath.Location = New System.Drawing.Point(12, 12)
        Me.lrAddMore.SetLRSable(Me.grpPath, AlleVia.Common.LRSOption.RadiantSoft)
        Me.grpPath.Name = "grpPath"
        Me.grpPath.Size = New System.Drawing.Size(532, 276)
        Me.grpPath.TabIndex = 1
        Me.grpPath.TabStop = False
        Me.grpPath.Text = "Path"
        '
        'btnDeletePath
        '
        Me.btnDeletePath.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDeletePath.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDeletePath.Location = New System.Drawing.Point(151, 242)
        Me.lrAddMore.SetLRSable(Me.btnDeletePath, AlleVia.Common.LRSOption.RadiantSoft)
        Me.btnDeletePath.Name = "btnDeletePath"
        Me.btnDeletePath.Size = New System.Drawing.Size(120, 24)
        Me.btnDeletePath.TabIndex = 9
        Me.btnDeletePath.Text = "Delete path"
        Me.btnDeletePath.ToolTipText = Nothing
        '
        'btnAdd
        '
        Me.btnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAdd.Location = New System.Drawing.Point(403, 242)
        Me.lrAddMore.SetLRSable(Me.btnAdd, AlleVia.Common.LRSOption.RadiantSoft)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(120, 24)
        Me.btnAdd.TabIndex = 6
        Me.btnAdd.Text = "Add path"
        Me.btnAdd.ToolTipText = Nothing
        '
        'flexPaths
        '
        Me.flexPaths.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flexPaths.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.flexPaths.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flexPaths.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flexPaths.ColumnInfo = "2,0,0,0,0,90,Columns:0{Width:36;}" & Global.Microsoft.VisualBasic.ChrW(9)
        Me.flexPaths.ExtendLastCol = True
        Me.flexPaths.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.flexPaths.Location = New System.Drawing.Point(12, 20)
        Me.lrAddMore.SetLRSable(Me.flexPaths, AlleVia.Common.LRSOption.RadiantSoft)
        Me.flexPaths.Name = "flexPaths"
        Me.flexPaths.Rows.DefaultSize = 18
        Me.flexPaths.Rows.Fixed = 0
        Me.flexPaths.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flexPaths.Size = New System.Drawing.Size(510, 112)
        Me.flexPaths.StyleInfo = resources.GetString("flexPaths.StyleInfo")
        Me.flexPaths.TabIndex = 0
        '
        'lblDocTypes
        '
        Me.lblDocTypes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblDocTypes.Location = New System.Drawing.Point(16, 136)
        Me.lrAddMore.SetLRSable(Me.lblDocTypes, AlleVia.Common.LRSOption.RadiantSoft)
        Me.lblDocTypes.Name = "lblDocTypes"
        Me.lblDocTypes.Size = New System.Drawing.Size(208, 16)
        Me.lblDocTypes.TabIndex = 1
        Me.lblDocTypes.Text = "Document types:"
        '
        'btnAddManual
        '
        Me.btnAddManual.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddManual.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAddManual.Location = New System.Drawing.Point(277, 242)
        Me.lrAddMore.SetLRSable(Me.btnAddManual, AlleVia.Common.LRSOption.RadiantSoft)
        Me.btnAddManual.Name = "btnAddManual"
        Me.btnAddManual.Size = New System.Drawing.Size(120, 24)
        Me.btnAddManual.TabIndex = 7
        Me.btnAddManual.Text = "Add manual"
        Me.btnAddManual.ToolTipText = Nothing
        '
        'btnBack
        '
        Me.btnBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBack.DialogResult = System.Windows.Forms.DialogResult.Ignore
        Me.btnBack.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBack.Location = New System.Drawing.Point(146, 391)
        Me.lrAddMore.SetLRSable(Me.btnBack, AlleVia.Common.LRSOption.RadiantSoft)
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
        Me.grbInstructions.Location = New System.Drawing.Point(12, 292)
        Me.lrAddMore.SetLRSable(Me.grbInstructions, AlleVia.Common.LRSOption.RadiantSoft)
        Me.grbInstructions.Name = "grbInstructions"
        Me.grbInstructions.Size = New System.Drawing.Size(532, 87)
        Me.grbInstructions.TabIndex = 4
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
        Me.txtHelp.Location = New System.Drawing.Point(6, 15)
        Me.lrAddMore.SetLRSable(Me.txtHelp, AlleVia.Common.LRSOption.MultyLanguages)
        Me.txtHelp.Multiline = True
        Me.txtHelp.Name = "txtHelp"
        Me.txtHelp.ReadOnly = True
        Me.txtHelp.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtHelp.Size = New System.Drawing.Size(520, 66)
        Me.txtHelp.TabIndex = 3
        '
        'lrAddMore
        '
        Me.lrAddMore.ControlClass = "frmAddMore"
        Me.lrAddMore.Namespace = "SMAP6.DBAdmin"
        Me.lrAddMore.Parent = Me
        '
        'btnHelp
        '
        Me.btnHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHelp.Location = New System.Drawing.Point(416, 391)
        Me.lrAddMore.SetLRSable(Me.btnHelp, AlleVia.Common.LRSOption.RadiantSoft)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(128, 28)
        Me.btnHelp.TabIndex = 5
        Me.btnHelp.Text = "Help"
        '
        'frmAddMore
        '
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(554, 432)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.grbInstructions)
        Me.Controls.Add(Me.grpPath)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.btnCancel)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.lrAddMore.SetLRSable(Me, AlleVia.Common.LRSOption.RadiantSoft)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(570, 470)
        Me.Name = "frmAddMore"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add Parts"
        Me.grpPath.ResumeLayout(False)
        CType(Me.flexPaths, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbInstructions.ResumeLayout(False)
        Me.grbInstructions.PerformLayout()
        CType(Me.lrAddMore, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
