Namespace SMAP6.DBAdmin

    Partial Class STD
        Inherits System.Windows.Forms.UserControl

        'UserControl overrides dispose to clean up the component list.
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            cats.Dispose()
            StdDocs.Dispose()
            repcatReport.Dispose()
            repSTDDocReport.Dispose()

            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
            MyBase.Dispose(disposing)
        End Sub

        'Required by the Windows Form Designer
        Private components As System.ComponentModel.IContainer

        Friend WithEvents mnuTVGenerateAll As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents mnuFxEditFile As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents lrSTD As AlleVia.Common.LangRes
        Friend WithEvents cboDisplayStyle As System.Windows.Forms.ComboBox
        Friend WithEvents lblDisplayType As System.Windows.Forms.Label
        Friend WithEvents mnuFxExtend As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents ttpFlex As System.Windows.Forms.ToolTip
        Friend WithEvents mnuFxSep1 As System.Windows.Forms.ToolStripSeparator
        Friend WithEvents MenuItem4 As System.Windows.Forms.ToolStripSeparator
        Friend WithEvents MenuItem1Sep As System.Windows.Forms.ToolStripSeparator
        Friend WithEvents mnuTVSep1 As System.Windows.Forms.ToolStripSeparator
        Friend WithEvents mnuTV As System.Windows.Forms.ContextMenuStrip
        Friend WithEvents mnuTVRenameVersion As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents mnuTVAddCustomProps As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents mnuFxAddCustomProps As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents grpPreviewDoc As System.Windows.Forms.GroupBox
        Friend WithEvents grpPreviewCat As System.Windows.Forms.GroupBox
        Friend WithEvents ctrPreviewDoc As SMAP6.Base.Cad.SEbmpPreview
        Friend WithEvents ctrPreviewCat As PreviewTab
        Friend WithEvents pnlPreviewCat As System.Windows.Forms.Panel

        'NOTE: The following procedure is required by the Windows Form Designer
        'It can be modified using the Windows Form Designer.  
        'Do not modify it using the code editor.
        Friend WithEvents grpCat As System.Windows.Forms.GroupBox
        Friend WithEvents grpSTD As System.Windows.Forms.GroupBox
        Friend WithEvents grpInfo As System.Windows.Forms.GroupBox
        Friend WithEvents grpSettings As System.Windows.Forms.GroupBox
        Friend WithEvents tvwCat As SMAP6.Controls.CatViewer
        Friend WithEvents flexSTD As AdminListView
        Friend WithEvents mnuTVGenerate As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents mnuTVDelete As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents mnuFlex As System.Windows.Forms.ContextMenuStrip
        Friend WithEvents mnuFxEdit As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents mnuFxOpen As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents mnuFxGenerate As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents mnuFxUpdate As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents mnuFxDelete As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents mnuFxDelKill As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents pnlCatInfo As System.Windows.Forms.Panel
        Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
        Friend WithEvents pnlListSet As System.Windows.Forms.Panel

        Friend WithEvents lblSubCatLab As System.Windows.Forms.Label
        Friend WithEvents lblDocCntLbl As System.Windows.Forms.Label
        Friend WithEvents lblSubCatCnt As System.Windows.Forms.Label
        Friend WithEvents lblDocCnt As System.Windows.Forms.Label
        Friend WithEvents mnuTVPrior As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents mnuFxPrior As System.Windows.Forms.ToolStripMenuItem

        <System.Diagnostics.DebuggerStepThrough()>
        Private Sub InitializeComponent()
            Me.components = New System.ComponentModel.Container()
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(STD))
            Me.grpCat = New System.Windows.Forms.GroupBox()
            Me.tvwCat = New SMAP6.Controls.CatViewer()
            Me.mnuTV = New System.Windows.Forms.ContextMenuStrip(Me.components)
            Me.mnuTVGenerate = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuTVGenerateAll = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuTVSep1 = New System.Windows.Forms.ToolStripSeparator()
            Me.mnuTVDelete = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuTVPrior = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuTVRenameVersion = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuTVAddCustomProps = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuFlex = New System.Windows.Forms.ContextMenuStrip(Me.components)
            Me.mnuFxEditFile = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuFxEdit = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuFxExtend = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuFxOpen = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuFxSep1 = New System.Windows.Forms.ToolStripSeparator()
            Me.mnuFxGenerate = New System.Windows.Forms.ToolStripMenuItem()
            Me.MenuItem4 = New System.Windows.Forms.ToolStripSeparator()
            Me.mnuFxUpdate = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuFxDelete = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuFxDelKill = New System.Windows.Forms.ToolStripMenuItem()
            Me.MenuItem1Sep = New System.Windows.Forms.ToolStripSeparator()
            Me.mnuFxPrior = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuFxAddCustomProps = New System.Windows.Forms.ToolStripMenuItem()
            Me.grpSTD = New System.Windows.Forms.GroupBox()
            Me.flexSTD = New SMAP6.DBAdmin.AdminListView()
            Me.grpInfo = New System.Windows.Forms.GroupBox()
            Me.lblSubCatLab = New System.Windows.Forms.Label()
            Me.lblDocCntLbl = New System.Windows.Forms.Label()
            Me.lblSubCatCnt = New System.Windows.Forms.Label()
            Me.lblDocCnt = New System.Windows.Forms.Label()
            Me.grpSettings = New System.Windows.Forms.GroupBox()
            Me.lblDisplayType = New System.Windows.Forms.Label()
            Me.cboDisplayStyle = New System.Windows.Forms.ComboBox()
            Me.pnlCatInfo = New System.Windows.Forms.Panel()
            Me.Splitter1 = New System.Windows.Forms.Splitter()
            Me.pnlListSet = New System.Windows.Forms.Panel()
            Me.lrSTD = New AlleVia.Common.LangRes(Me.components)
            Me.ttpFlex = New System.Windows.Forms.ToolTip(Me.components)
            Me.grpPreviewDoc = New System.Windows.Forms.GroupBox()
            Me.grpPreviewCat = New System.Windows.Forms.GroupBox()
            Me.ctrPreviewDoc = New SMAP6.Base.Cad.SEbmpPreview()
            Me.ctrPreviewCat = New SMAP6.DBAdmin.PreviewTab()
            Me.pnlPreviewCat = New System.Windows.Forms.Panel()
            Me.pnlPreviewCat.SuspendLayout()
            Me.grpCat.SuspendLayout()
            Me.mnuTV.SuspendLayout()
            Me.mnuFlex.SuspendLayout()
            Me.grpSTD.SuspendLayout()
            CType(Me.flexSTD, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.grpInfo.SuspendLayout()
            Me.grpSettings.SuspendLayout()
            Me.pnlCatInfo.SuspendLayout()
            Me.pnlListSet.SuspendLayout()
            CType(Me.lrSTD, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'grpCat
            '
            Me.grpCat.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                        Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.grpCat.Controls.Add(Me.tvwCat)
            Me.grpCat.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.grpCat.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.grpCat.Location = New System.Drawing.Point(4, 8)
            Me.lrSTD.SetLRSable(Me.grpCat, AlleVia.Common.LRSOption.Enabled)
            Me.grpCat.Name = "grpCat"
            Me.grpCat.Size = New System.Drawing.Size(216, 412)
            Me.grpCat.TabIndex = 0
            Me.grpCat.TabStop = False
            Me.grpCat.Text = "Categories"
            '
            'tvwCat
            '
            Me.tvwCat.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                        Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.tvwCat.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.tvwCat.ContextMenuStrip = Me.mnuTV
            Me.tvwCat.HideSelection = False
            Me.tvwCat.Location = New System.Drawing.Point(8, 24)
            Me.lrSTD.SetLRSable(Me.tvwCat, AlleVia.Common.LRSOption.Enabled)
            Me.tvwCat.Name = "tvwCat"
            Me.tvwCat.SaveFileName = "adminCats.user"
            Me.tvwCat.Size = New System.Drawing.Size(200, 380)
            Me.tvwCat.TabIndex = 0
            '
            'mnuTV
            '
            Me.mnuTV.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTVGenerate, Me.mnuTVGenerateAll, Me.mnuTVSep1, Me.mnuTVDelete, Me.mnuTVPrior, Me.mnuTVAddCustomProps, Me.mnuTVRenameVersion})
            Me.lrSTD.SetLRSable(Me.mnuTV, AlleVia.Common.LRSOption.Enabled)
            Me.mnuTV.Name = "mnuTV"
            Me.mnuTV.Size = New System.Drawing.Size(196, 120)
            '
            'mnuTVGenerate
            '
            Me.lrSTD.SetLRSable(Me.mnuTVGenerate, AlleVia.Common.LRSOption.Enabled)
            Me.mnuTVGenerate.Name = "mnuTVGenerate"
            Me.mnuTVGenerate.Size = New System.Drawing.Size(195, 22)
            Me.mnuTVGenerate.Text = "Generate category"
            '
            'mnuTVGenerateAll
            '
            Me.lrSTD.SetLRSable(Me.mnuTVGenerateAll, AlleVia.Common.LRSOption.Enabled)
            Me.mnuTVGenerateAll.Name = "mnuTVGenerateAll"
            Me.mnuTVGenerateAll.Size = New System.Drawing.Size(195, 22)
            Me.mnuTVGenerateAll.Text = "#Generate all"
            '
            'mnuTVSep1
            '
            Me.lrSTD.SetLRSable(Me.mnuTVSep1, AlleVia.Common.LRSOption.Disabled)
            Me.mnuTVSep1.Name = "mnuTVSep1"
            Me.mnuTVSep1.Size = New System.Drawing.Size(192, 6)
            '
            'mnuTVDelete
            '
            Me.lrSTD.SetLRSable(Me.mnuTVDelete, AlleVia.Common.LRSOption.Enabled)
            Me.mnuTVDelete.Name = "mnuTVDelete"
            Me.mnuTVDelete.Size = New System.Drawing.Size(195, 22)
            Me.mnuTVDelete.Text = "Delete Category"
            '
            'mnuTVPrior
            '
            Me.lrSTD.SetLRSable(Me.mnuTVPrior, AlleVia.Common.LRSOption.Enabled)
            Me.mnuTVPrior.Name = "mnuTVPrior"
            Me.mnuTVPrior.Size = New System.Drawing.Size(195, 22)
            Me.mnuTVPrior.Text = "Set Priority"
            '
            'mnuTVRenameVersion
            '
            Me.lrSTD.SetLRSable(Me.mnuTVRenameVersion, AlleVia.Common.LRSOption.Enabled)
            Me.mnuTVRenameVersion.Name = "mnuTVRenameVersion"
            Me.mnuTVRenameVersion.Size = New System.Drawing.Size(195, 22)
            Me.mnuTVRenameVersion.Text = "Rename"
            '
            'mnuTVAddCustomProps
            '
            Me.lrSTD.SetLRSable(Me.mnuTVAddCustomProps, AlleVia.Common.LRSOption.Enabled)
            Me.mnuTVAddCustomProps.Name = "mnuTVAddCustomProps"
            Me.mnuTVAddCustomProps.Size = New System.Drawing.Size(195, 22)
            Me.mnuTVAddCustomProps.Text = "Add custom properties"
            '
            'mnuFlex
            '
            Me.mnuFlex.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFxEditFile, Me.mnuFxEdit, Me.mnuFxExtend, Me.mnuFxOpen, Me.mnuFxSep1, Me.mnuFxGenerate, Me.MenuItem4, Me.mnuFxUpdate, Me.mnuFxDelete, Me.mnuFxDelKill, Me.MenuItem1Sep, Me.mnuFxPrior, Me.mnuFxAddCustomProps})
            Me.lrSTD.SetLRSable(Me.mnuFlex, AlleVia.Common.LRSOption.Enabled)
            Me.mnuFlex.Name = "mnuFlex"
            Me.mnuFlex.Size = New System.Drawing.Size(239, 242)
            '
            'mnuFxEditFile
            '
            Me.lrSTD.SetLRSable(Me.mnuFxEditFile, AlleVia.Common.LRSOption.Enabled)
            Me.mnuFxEditFile.Name = "mnuFxEditFile"
            Me.mnuFxEditFile.Size = New System.Drawing.Size(238, 22)
            Me.mnuFxEditFile.Text = "#Edit file properties"
            '
            'mnuFxEdit
            '
            Me.mnuFxEdit.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
            Me.lrSTD.SetLRSable(Me.mnuFxEdit, AlleVia.Common.LRSOption.Enabled)
            Me.mnuFxEdit.Name = "mnuFxEdit"
            Me.mnuFxEdit.Size = New System.Drawing.Size(238, 22)
            Me.mnuFxEdit.Text = "Edit Properties"
            '
            'mnuFxExtend
            '
            Me.lrSTD.SetLRSable(Me.mnuFxExtend, AlleVia.Common.LRSOption.Enabled)
            Me.mnuFxExtend.Name = "mnuFxExtend"
            Me.mnuFxExtend.Size = New System.Drawing.Size(238, 22)
            Me.mnuFxExtend.Text = "#Extend existing part(s)"
            '
            'mnuFxOpen
            '
            Me.lrSTD.SetLRSable(Me.mnuFxOpen, AlleVia.Common.LRSOption.Enabled)
            Me.mnuFxOpen.Name = "mnuFxOpen"
            Me.mnuFxOpen.ShortcutKeys = System.Windows.Forms.Keys.F3
            Me.mnuFxOpen.Size = New System.Drawing.Size(238, 22)
            Me.mnuFxOpen.Text = "Open"
            '
            'mnuFxSep1
            '
            Me.lrSTD.SetLRSable(Me.mnuFxSep1, AlleVia.Common.LRSOption.Disabled)
            Me.mnuFxSep1.Name = "mnuFxSep1"
            Me.mnuFxSep1.Size = New System.Drawing.Size(235, 6)
            '
            'mnuFxGenerate
            '
            Me.lrSTD.SetLRSable(Me.mnuFxGenerate, AlleVia.Common.LRSOption.Enabled)
            Me.mnuFxGenerate.Name = "mnuFxGenerate"
            Me.mnuFxGenerate.Size = New System.Drawing.Size(238, 22)
            Me.mnuFxGenerate.Text = "Generate"
            '
            'MenuItem4
            '
            Me.lrSTD.SetLRSable(Me.MenuItem4, AlleVia.Common.LRSOption.Disabled)
            Me.MenuItem4.Name = "MenuItem4"
            Me.MenuItem4.Size = New System.Drawing.Size(235, 6)
            '
            'mnuFxUpdate
            '
            Me.lrSTD.SetLRSable(Me.mnuFxUpdate, AlleVia.Common.LRSOption.Enabled)
            Me.mnuFxUpdate.Name = "mnuFxUpdate"
            Me.mnuFxUpdate.Size = New System.Drawing.Size(238, 22)
            Me.mnuFxUpdate.Text = "Update"
            '
            'mnuFxDelete
            '
            Me.lrSTD.SetLRSable(Me.mnuFxDelete, AlleVia.Common.LRSOption.Enabled)
            Me.mnuFxDelete.Name = "mnuFxDelete"
            Me.mnuFxDelete.ShortcutKeys = System.Windows.Forms.Keys.Delete
            Me.mnuFxDelete.Size = New System.Drawing.Size(238, 22)
            Me.mnuFxDelete.Text = "Delete from DB"
            '
            'mnuFxDelKill
            '
            Me.lrSTD.SetLRSable(Me.mnuFxDelKill, AlleVia.Common.LRSOption.Enabled)
            Me.mnuFxDelKill.Name = "mnuFxDelKill"
            Me.mnuFxDelKill.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Delete), System.Windows.Forms.Keys)
            Me.mnuFxDelKill.Size = New System.Drawing.Size(238, 22)
            Me.mnuFxDelKill.Text = "Delete from DB & Disk"
            '
            'MenuItem1Sep
            '
            Me.lrSTD.SetLRSable(Me.MenuItem1Sep, AlleVia.Common.LRSOption.Disabled)
            Me.MenuItem1Sep.Name = "MenuItem1Sep"
            Me.MenuItem1Sep.Size = New System.Drawing.Size(235, 6)
            '
            'mnuFxPrior
            '
            Me.lrSTD.SetLRSable(Me.mnuFxPrior, AlleVia.Common.LRSOption.Enabled)
            Me.mnuFxPrior.Name = "mnuFxPrior"
            Me.mnuFxPrior.Size = New System.Drawing.Size(238, 22)
            Me.mnuFxPrior.Text = "Set Priority"
            '
            'mnuFxAddCustomProps
            '
            Me.lrSTD.SetLRSable(Me.mnuFxAddCustomProps, AlleVia.Common.LRSOption.Enabled)
            Me.mnuFxAddCustomProps.Name = "mnuFxAddCustomProps"
            Me.mnuFxAddCustomProps.Size = New System.Drawing.Size(238, 22)
            Me.mnuFxAddCustomProps.Text = "Add custom properties"
            '
            'grpSTD
            '
            Me.grpSTD.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                        Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.grpSTD.Controls.Add(Me.flexSTD)
            Me.grpSTD.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.grpSTD.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.grpSTD.Location = New System.Drawing.Point(0, 8)
            Me.lrSTD.SetLRSable(Me.grpSTD, AlleVia.Common.LRSOption.Enabled)
            Me.grpSTD.Name = "grpSTD"
            Me.grpSTD.Size = New System.Drawing.Size(601, 412)
            Me.grpSTD.TabIndex = 1
            Me.grpSTD.TabStop = False
            '
            'flexSTD
            '
            Me.flexSTD.AllowEditing = False
            Me.flexSTD.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                        Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.flexSTD.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
            Me.flexSTD.ColumnInfo = "10,0,0,0,0,90,Columns:0{Width:167;}" & vbTab & "1{Width:167;}" & vbTab & "2{Width:167;}" & vbTab & "3{Width:167;}" & vbTab & "4{Wi" & _
                "dth:167;}" & vbTab & "5{Width:167;}" & vbTab & "6{Width:167;}" & vbTab & "7{Width:167;}" & vbTab & "8{Width:167;}" & vbTab
            Me.flexSTD.ContextMenuStrip = Me.mnuFlex
            Me.flexSTD.ExtendLastCol = True
            Me.flexSTD.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
            Me.flexSTD.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
            Me.flexSTD.HideColumns = CType(resources.GetObject("flexSTD.HideColumns"), System.Collections.Specialized.StringCollection)
            Me.flexSTD.IDColumnName = "id_doc"
            Me.flexSTD.Location = New System.Drawing.Point(8, 24)
            Me.lrSTD.SetLRSable(Me.flexSTD, AlleVia.Common.LRSOption.Enabled)
            Me.flexSTD.Name = "flexSTD"
            Me.flexSTD.PropertyStorage = Nothing
            Me.flexSTD.Rows.Count = 30
            Me.flexSTD.Rows.DefaultSize = 18
            Me.flexSTD.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
            Me.flexSTD.Size = New System.Drawing.Size(585, 380)
            Me.flexSTD.StyleInfo = resources.GetString("flexSTD.StyleInfo")
            Me.flexSTD.TabIndex = 0
            '
            'grpInfo
            '
            Me.grpInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.grpInfo.Controls.Add(Me.lblSubCatLab)
            Me.grpInfo.Controls.Add(Me.lblDocCntLbl)
            Me.grpInfo.Controls.Add(Me.lblSubCatCnt)
            Me.grpInfo.Controls.Add(Me.lblDocCnt)
            Me.grpInfo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.grpInfo.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.grpInfo.Location = New System.Drawing.Point(4, 420)
            Me.lrSTD.SetLRSable(Me.grpInfo, AlleVia.Common.LRSOption.Enabled)
            Me.grpInfo.Name = "grpInfo"
            Me.grpInfo.Size = New System.Drawing.Size(216, 72)
            Me.grpInfo.TabIndex = 2
            Me.grpInfo.TabStop = False
            Me.grpInfo.Text = "Category info"
            '
            'lblSubCatLab
            '
            Me.lblSubCatLab.Location = New System.Drawing.Point(8, 44)
            Me.lrSTD.SetLRSable(Me.lblSubCatLab, AlleVia.Common.LRSOption.Enabled)
            Me.lblSubCatLab.Name = "lblSubCatLab"
            Me.lblSubCatLab.Size = New System.Drawing.Size(124, 24)
            Me.lblSubCatLab.TabIndex = 9
            Me.lblSubCatLab.Text = "End categories"
            Me.lblSubCatLab.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'lblDocCntLbl
            '
            Me.lblDocCntLbl.Location = New System.Drawing.Point(8, 20)
            Me.lrSTD.SetLRSable(Me.lblDocCntLbl, AlleVia.Common.LRSOption.Enabled)
            Me.lblDocCntLbl.Name = "lblDocCntLbl"
            Me.lblDocCntLbl.Size = New System.Drawing.Size(124, 21)
            Me.lblDocCntLbl.TabIndex = 10
            Me.lblDocCntLbl.Text = "Documents"
            Me.lblDocCntLbl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'lblSubCatCnt
            '
            Me.lblSubCatCnt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.lblSubCatCnt.BackColor = System.Drawing.Color.SeaShell
            Me.lblSubCatCnt.Location = New System.Drawing.Point(136, 44)
            Me.lrSTD.SetLRSable(Me.lblSubCatCnt, AlleVia.Common.LRSOption.Enabled)
            Me.lblSubCatCnt.Name = "lblSubCatCnt"
            Me.lblSubCatCnt.Size = New System.Drawing.Size(72, 20)
            Me.lblSubCatCnt.TabIndex = 7
            Me.lblSubCatCnt.Text = "2"
            Me.lblSubCatCnt.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'lblDocCnt
            '
            Me.lblDocCnt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.lblDocCnt.BackColor = System.Drawing.Color.SeaShell
            Me.lblDocCnt.Location = New System.Drawing.Point(136, 20)
            Me.lrSTD.SetLRSable(Me.lblDocCnt, AlleVia.Common.LRSOption.Enabled)
            Me.lblDocCnt.Name = "lblDocCnt"
            Me.lblDocCnt.Size = New System.Drawing.Size(72, 24)
            Me.lblDocCnt.TabIndex = 8
            Me.lblDocCnt.Text = "150"
            Me.lblDocCnt.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'grpSettings
            '
            Me.grpSettings.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.grpSettings.Controls.Add(Me.lblDisplayType)
            Me.grpSettings.Controls.Add(Me.cboDisplayStyle)
            Me.grpSettings.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.grpSettings.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.grpSettings.Location = New System.Drawing.Point(0, 420)
            Me.lrSTD.SetLRSable(Me.grpSettings, AlleVia.Common.LRSOption.Enabled)
            Me.grpSettings.Name = "grpSettings"
            Me.grpSettings.Size = New System.Drawing.Size(385, 72)
            Me.grpSettings.TabIndex = 3
            Me.grpSettings.TabStop = False
            Me.grpSettings.Text = "Settings"
            '
            'lblDisplayType
            '
            Me.lblDisplayType.AutoSize = True
            Me.lblDisplayType.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.lblDisplayType.Location = New System.Drawing.Point(16, 36)
            Me.lrSTD.SetLRSable(Me.lblDisplayType, AlleVia.Common.LRSOption.Enabled)
            Me.lblDisplayType.Name = "lblDisplayType"
            Me.lblDisplayType.Size = New System.Drawing.Size(96, 13)
            Me.lblDisplayType.TabIndex = 6
            Me.lblDisplayType.Text = "###Display Type:"
            '
            'cboDisplayStyle
            '
            Me.cboDisplayStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.cboDisplayStyle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.cboDisplayStyle.FormattingEnabled = True
            Me.cboDisplayStyle.ItemHeight = 13
            Me.cboDisplayStyle.Items.AddRange(New Object() {"###Chars and properties", "###Chars", "###Properties", "###Selected properties"})
            Me.cboDisplayStyle.Location = New System.Drawing.Point(132, 32)
            Me.lrSTD.SetLRSable(Me.cboDisplayStyle, AlleVia.Common.LRSOption.Enabled)
            Me.cboDisplayStyle.Name = "cboDisplayStyle"
            Me.cboDisplayStyle.Size = New System.Drawing.Size(236, 21)
            Me.cboDisplayStyle.TabIndex = 7
            '
            'pnlCatInfo
            '
            Me.pnlCatInfo.Controls.Add(Me.grpCat)
            Me.pnlCatInfo.Controls.Add(Me.grpInfo)
            Me.pnlCatInfo.Dock = System.Windows.Forms.DockStyle.Left
            Me.pnlCatInfo.Location = New System.Drawing.Point(0, 0)
            Me.lrSTD.SetLRSable(Me.pnlCatInfo, AlleVia.Common.LRSOption.Enabled)
            Me.pnlCatInfo.Name = "pnlCatInfo"
            Me.pnlCatInfo.Size = New System.Drawing.Size(220, 495)
            Me.pnlCatInfo.TabIndex = 4
            '
            'Splitter1
            '
            Me.Splitter1.Location = New System.Drawing.Point(220, 0)
            Me.lrSTD.SetLRSable(Me.Splitter1, AlleVia.Common.LRSOption.Enabled)
            Me.Splitter1.Name = "Splitter1"
            Me.Splitter1.Size = New System.Drawing.Size(3, 495)
            Me.Splitter1.TabIndex = 5
            Me.Splitter1.TabStop = False
            '
            'pnlListSet
            '
            Me.pnlListSet.Controls.Add(Me.grpPreviewCat)
            Me.pnlListSet.Controls.Add(Me.grpPreviewDoc)
            Me.pnlListSet.Controls.Add(Me.grpSettings)
            Me.pnlListSet.Controls.Add(Me.grpSTD)
            Me.pnlListSet.Dock = System.Windows.Forms.DockStyle.Fill
            Me.pnlListSet.Location = New System.Drawing.Point(223, 0)
            Me.lrSTD.SetLRSable(Me.pnlListSet, AlleVia.Common.LRSOption.Enabled)
            Me.pnlListSet.Name = "pnlListSet"
            Me.pnlListSet.Size = New System.Drawing.Size(606, 495)
            Me.pnlListSet.TabIndex = 6
            '
            'lrSTD
            '
            Me.lrSTD.CallInEndInit = False
            Me.lrSTD.ControlClass = "STD"
            Me.lrSTD.Namespace = "SMAP6.DBAdmin"
            Me.lrSTD.Parent = Me
            '
            'ttpFlex
            '
            Me.lrSTD.SetLRSable(Me.ttpFlex, AlleVia.Common.LRSOption.Enabled)
            '
            'grpPreviewDoc
            '
            Me.grpPreviewDoc.Controls.Add(Me.ctrPreviewDoc)
            Me.grpPreviewDoc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.grpPreviewDoc.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.grpPreviewDoc.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.grpPreviewDoc.Location = New System.Drawing.Point(389, 420)
            Me.lrSTD.SetLRSable(Me.grpPreviewDoc, AlleVia.Common.LRSOption.Enabled)
            Me.grpPreviewDoc.Name = "grpPreviewDoc"
            Me.grpPreviewDoc.Size = New System.Drawing.Size(104, 72)
            Me.grpPreviewDoc.TabIndex = 4
            Me.grpPreviewDoc.TabStop = False
            Me.grpPreviewDoc.Text = "Preview"
            '
            'grpPreviewCat
            '
            Me.grpPreviewCat.Controls.Add(Me.pnlPreviewCat)
            Me.grpPreviewCat.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.grpPreviewCat.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.grpPreviewCat.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.grpPreviewCat.Location = New System.Drawing.Point(497, 420)
            Me.lrSTD.SetLRSable(Me.grpPreviewCat, AlleVia.Common.LRSOption.Enabled)
            Me.grpPreviewCat.Name = "grpPreviewCat"
            Me.grpPreviewCat.Size = New System.Drawing.Size(104, 72)
            Me.grpPreviewCat.TabIndex = 5
            Me.grpPreviewCat.TabStop = False
            Me.grpPreviewCat.Text = "Preview"
            '
            'pnlPreviewCat
            '
            Me.pnlPreviewCat.Controls.Add(Me.ctrPreviewCat)
            Me.pnlPreviewCat.Location = New System.Drawing.Point(2, 14)
            Me.pnlPreviewCat.Name = "pnlPreviewCat"
            Me.pnlPreviewCat.Size = New System.Drawing.Size(100, 56)
            '
            'ctrPreviewCat
            '
            Me.ctrPreviewCat.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                        Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.ctrPreviewCat.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.ctrPreviewCat.Location = New System.Drawing.Point(0, 0)
            Me.lrSTD.SetLRSable(Me.ctrPreviewCat, AlleVia.Common.LRSOption.Disabled)
            Me.ctrPreviewCat.Name = "ctrPreviewCat"
            Me.ctrPreviewCat.Size = New System.Drawing.Size(100, 56)
            '
            'ctrPreviewDoc
            '
            Me.ctrPreviewDoc.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                        Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.ctrPreviewDoc.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.ctrPreviewDoc.Location = New System.Drawing.Point(8, 14)
            Me.lrSTD.SetLRSable(Me.ctrPreviewDoc, AlleVia.Common.LRSOption.Disabled)
            Me.ctrPreviewDoc.Name = "ctrPreviewDoc"
            Me.ctrPreviewDoc.Size = New System.Drawing.Size(90, 52)
            Me.ctrPreviewDoc.BorderStyle = System.Windows.Forms.BorderStyle.None
            '
            'STD
            '
            Me.Controls.Add(Me.pnlListSet)
            Me.Controls.Add(Me.Splitter1)
            Me.Controls.Add(Me.pnlCatInfo)
            Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
            Me.lrSTD.SetLRSable(Me, AlleVia.Common.LRSOption.Enabled)
            Me.Name = "STD"
            Me.Size = New System.Drawing.Size(829, 495)
            Me.pnlPreviewCat.ResumeLayout(False)
            Me.grpCat.ResumeLayout(False)
            Me.mnuTV.ResumeLayout(False)
            Me.mnuFlex.ResumeLayout(False)
            Me.grpSTD.ResumeLayout(False)
            CType(Me.flexSTD, System.ComponentModel.ISupportInitialize).EndInit()
            Me.grpInfo.ResumeLayout(False)
            Me.grpSettings.ResumeLayout(False)
            Me.grpSettings.PerformLayout()
            Me.pnlCatInfo.ResumeLayout(False)
            Me.pnlListSet.ResumeLayout(False)
            CType(Me.lrSTD, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)

        End Sub

    End Class

End Namespace
