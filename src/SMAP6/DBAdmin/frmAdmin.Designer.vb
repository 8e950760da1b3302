Namespace SMAP6.DBAdmin
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdmin
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents tlbMain As System.Windows.Forms.ToolBar
    Friend WithEvents stbMain As System.Windows.Forms.StatusBar
    Friend WithEvents stpTime As System.Windows.Forms.StatusBarPanel
    Friend WithEvents stpCount As System.Windows.Forms.StatusBarPanel
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents imlToolbar As System.Windows.Forms.ImageList
    Friend WithEvents tbDBMan As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbAddParts As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbUpdate As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbLog As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbProps As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuDB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDBDBMan As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDBAddParts As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDBUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDBChangePath As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDBExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOptProps As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOptPriority As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLogLogfile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHlp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHlpHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbsep2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbsep3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbSep4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents spCatCNT As System.Windows.Forms.StatusBarPanel
    Friend WithEvents spStdCnt As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents spCatLab As System.Windows.Forms.StatusBarPanel
    Friend WithEvents spStdLab As System.Windows.Forms.StatusBarPanel
    Friend WithEvents spSep1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents spText As System.Windows.Forms.StatusBarPanel
    Friend WithEvents mnuCompressDatabase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctrSTD As STD
    Friend WithEvents txtBottomPath_XP As System.Windows.Forms.TextBox
    Friend WithEvents tbGenerCat As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbDeleteCat As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbGenerAll As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbEditProps As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbOpenDoc As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbGenerDoc As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbUpdateDoc As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbRemoveDoc As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbSep5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbSelProps As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbEditAllProps As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuCategory As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGenerateCat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeleteCat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGenerateAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditFileProps As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditProps As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGeneratePart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUpdatePart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRemovePart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTCMigrate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lrAdmin As AlleVia.Common.LangRes
    Friend WithEvents mnuExtendParts As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeletePart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPriority As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents MenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItem9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAddCustomProps As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPriorityCat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddCustomCat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRenameVersion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents findManager As SMAP6.Controls.FindManagerControl
    Friend WithEvents mnuOptCatVersions As System.Windows.Forms.ToolStripMenuItem

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAdmin))
        Me.tlbMain = New System.Windows.Forms.ToolBar()
        Me.tbDBMan = New System.Windows.Forms.ToolBarButton()
        Me.tbsep2 = New System.Windows.Forms.ToolBarButton()
        Me.tbAddParts = New System.Windows.Forms.ToolBarButton()
        Me.tbLog = New System.Windows.Forms.ToolBarButton()
        Me.tbsep3 = New System.Windows.Forms.ToolBarButton()
        Me.tbGenerCat = New System.Windows.Forms.ToolBarButton()
        Me.tbDeleteCat = New System.Windows.Forms.ToolBarButton()
        Me.tbGenerAll = New System.Windows.Forms.ToolBarButton()
        Me.tbSep4 = New System.Windows.Forms.ToolBarButton()
        Me.tbEditProps = New System.Windows.Forms.ToolBarButton()
        Me.tbEditAllProps = New System.Windows.Forms.ToolBarButton()
        Me.tbOpenDoc = New System.Windows.Forms.ToolBarButton()
        Me.tbGenerDoc = New System.Windows.Forms.ToolBarButton()
        Me.tbUpdateDoc = New System.Windows.Forms.ToolBarButton()
        Me.tbRemoveDoc = New System.Windows.Forms.ToolBarButton()
        Me.tbSep5 = New System.Windows.Forms.ToolBarButton()
        Me.tbSelProps = New System.Windows.Forms.ToolBarButton()
        Me.imlToolbar = New System.Windows.Forms.ImageList(Me.components)
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.mnuDB = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDBDBMan = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDBAddParts = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDBUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDBChangePath = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCompressDatabase = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuTCMigrate = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem9 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDBExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCategory = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGenerateCat = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGenerateAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDeleteCat = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPriorityCat = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddCustomCat = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRenameVersion = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPart = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditFileProps = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditProps = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExtendParts = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuGeneratePart = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuUpdatePart = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRemovePart = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeletePart = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem7 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPriority = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddCustomProps = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpt = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptProps = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptPriority = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLog = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLogLogfile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHlp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHlpHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.stbMain = New System.Windows.Forms.StatusBar()
        Me.spText = New System.Windows.Forms.StatusBarPanel()
        Me.stpCount = New System.Windows.Forms.StatusBarPanel()
        Me.stpTime = New System.Windows.Forms.StatusBarPanel()
        Me.spCatLab = New System.Windows.Forms.StatusBarPanel()
        Me.spCatCNT = New System.Windows.Forms.StatusBarPanel()
        Me.spStdLab = New System.Windows.Forms.StatusBarPanel()
        Me.spStdCnt = New System.Windows.Forms.StatusBarPanel()
        Me.StatusBar1 = New System.Windows.Forms.StatusBar()
        Me.spSep1 = New System.Windows.Forms.StatusBarPanel()
        Me.ctrSTD = New STD()
        Me.txtBottomPath_XP = New System.Windows.Forms.TextBox()
        Me.lrAdmin = New AlleVia.Common.LangRes(Me.components)
        Me.findManager = New SMAP6.Controls.FindManagerControl()
        Me.mnuOptCatVersions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMain.SuspendLayout()
        CType(Me.spText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.stpCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.stpTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spCatLab, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spCatCNT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spStdLab, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spStdCnt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spSep1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lrAdmin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tlbMain
        '
        Me.tlbMain.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.tlbMain.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbDBMan, Me.tbsep2, Me.tbAddParts, Me.tbLog, Me.tbsep3, Me.tbGenerCat, Me.tbDeleteCat, Me.tbGenerAll, Me.tbSep4, Me.tbEditProps, Me.tbEditAllProps, Me.tbOpenDoc, Me.tbGenerDoc, Me.tbUpdateDoc, Me.tbRemoveDoc, Me.tbSep5, Me.tbSelProps})
        Me.tlbMain.ButtonSize = New System.Drawing.Size(26, 26)
        Me.tlbMain.Divider = False
        Me.tlbMain.DropDownArrows = True
        Me.tlbMain.ImageList = Me.imlToolbar
        Me.tlbMain.Location = New System.Drawing.Point(0, 24)
        Me.lrAdmin.SetLRSable(Me.tlbMain, AlleVia.Common.LRSOption.Normal)
        Me.tlbMain.Name = "tlbMain"
        Me.tlbMain.ShowToolTips = True
        Me.tlbMain.Size = New System.Drawing.Size(870, 34)
        Me.tlbMain.TabIndex = 0
        '
        'tbDBMan
        '
        Me.tbDBMan.ImageIndex = 0
        Me.lrAdmin.SetLRSable(Me.tbDBMan, AlleVia.Common.LRSOption.Normal)
        Me.tbDBMan.Name = "tbDBMan"
        Me.tbDBMan.Tag = "DBMAN"
        Me.tbDBMan.ToolTipText = "Create, delete change database..."
        '
        'tbsep2
        '
        Me.lrAdmin.SetLRSable(Me.tbsep2, AlleVia.Common.LRSOption.Normal)
        Me.tbsep2.Name = "tbsep2"
        Me.tbsep2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbAddParts
        '
        Me.tbAddParts.ImageIndex = 2
        Me.lrAdmin.SetLRSable(Me.tbAddParts, AlleVia.Common.LRSOption.Normal)
        Me.tbAddParts.Name = "tbAddParts"
        Me.tbAddParts.Tag = "ADD"
        '
        'tbLog
        '
        Me.tbLog.ImageIndex = 3
        Me.lrAdmin.SetLRSable(Me.tbLog, AlleVia.Common.LRSOption.Normal)
        Me.tbLog.Name = "tbLog"
        Me.tbLog.Tag = "LOG"
        '
        'tbsep3
        '
        Me.lrAdmin.SetLRSable(Me.tbsep3, AlleVia.Common.LRSOption.Normal)
        Me.tbsep3.Name = "tbsep3"
        Me.tbsep3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbGenerCat
        '
        Me.tbGenerCat.ImageIndex = 5
        Me.lrAdmin.SetLRSable(Me.tbGenerCat, AlleVia.Common.LRSOption.Normal)
        Me.tbGenerCat.Name = "tbGenerCat"
        Me.tbGenerCat.Tag = "GENCAT"
        Me.tbGenerCat.ToolTipText = "Generate category"
        '
        'tbDeleteCat
        '
        Me.tbDeleteCat.ImageIndex = 6
        Me.lrAdmin.SetLRSable(Me.tbDeleteCat, AlleVia.Common.LRSOption.Normal)
        Me.tbDeleteCat.Name = "tbDeleteCat"
        Me.tbDeleteCat.Tag = "DELCAT"
        Me.tbDeleteCat.ToolTipText = "Delete category"
        '
        'tbGenerAll
        '
        Me.tbGenerAll.ImageIndex = 7
        Me.lrAdmin.SetLRSable(Me.tbGenerAll, AlleVia.Common.LRSOption.Normal)
        Me.tbGenerAll.Name = "tbGenerAll"
        Me.tbGenerAll.Tag = "GENALL"
        Me.tbGenerAll.ToolTipText = "Generate all"
        '
        'tbSep4
        '
        Me.lrAdmin.SetLRSable(Me.tbSep4, AlleVia.Common.LRSOption.Normal)
        Me.tbSep4.Name = "tbSep4"
        Me.tbSep4.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbEditProps
        '
        Me.tbEditProps.ImageIndex = 9
        Me.lrAdmin.SetLRSable(Me.tbEditProps, AlleVia.Common.LRSOption.Normal)
        Me.tbEditProps.Name = "tbEditProps"
        Me.tbEditProps.Tag = "EDITPROPS"
        Me.tbEditProps.ToolTipText = "Edit properties"
        '
        'tbEditAllProps
        '
        Me.tbEditAllProps.ImageIndex = 10
        Me.lrAdmin.SetLRSable(Me.tbEditAllProps, AlleVia.Common.LRSOption.Normal)
        Me.tbEditAllProps.Name = "tbEditAllProps"
        Me.tbEditAllProps.Tag = "EDITALLPROPS"
        Me.tbEditAllProps.ToolTipText = "Edit all properties"
        '
        'tbOpenDoc
        '
        Me.tbOpenDoc.ImageIndex = 11
        Me.lrAdmin.SetLRSable(Me.tbOpenDoc, AlleVia.Common.LRSOption.Normal)
        Me.tbOpenDoc.Name = "tbOpenDoc"
        Me.tbOpenDoc.Tag = "OPENDOC"
        Me.tbOpenDoc.ToolTipText = "Open"
        '
        'tbGenerDoc
        '
        Me.tbGenerDoc.ImageIndex = 12
        Me.lrAdmin.SetLRSable(Me.tbGenerDoc, AlleVia.Common.LRSOption.Normal)
        Me.tbGenerDoc.Name = "tbGenerDoc"
        Me.tbGenerDoc.Tag = "GENDOC"
        Me.tbGenerDoc.ToolTipText = "Generate document"
        '
        'tbUpdateDoc
        '
        Me.tbUpdateDoc.ImageIndex = 13
        Me.lrAdmin.SetLRSable(Me.tbUpdateDoc, AlleVia.Common.LRSOption.Normal)
        Me.tbUpdateDoc.Name = "tbUpdateDoc"
        Me.tbUpdateDoc.Tag = "UPDATEDOC"
        Me.tbUpdateDoc.ToolTipText = "Open document"
        '
        'tbRemoveDoc
        '
        Me.tbRemoveDoc.ImageIndex = 14
        Me.lrAdmin.SetLRSable(Me.tbRemoveDoc, AlleVia.Common.LRSOption.Normal)
        Me.tbRemoveDoc.Name = "tbRemoveDoc"
        Me.tbRemoveDoc.Tag = "REMOVEDOC"
        Me.tbRemoveDoc.ToolTipText = "Remove from database"
        '
        'tbSep5
        '
        Me.lrAdmin.SetLRSable(Me.tbSep5, AlleVia.Common.LRSOption.Normal)
        Me.tbSep5.Name = "tbSep5"
        Me.tbSep5.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbSelProps
        '
        Me.tbSelProps.ImageIndex = 16
        Me.lrAdmin.SetLRSable(Me.tbSelProps, AlleVia.Common.LRSOption.Normal)
        Me.tbSelProps.Name = "tbSelProps"
        Me.tbSelProps.Tag = "SELPROP"
        Me.tbSelProps.ToolTipText = "Selected properties"
        '
        'imlToolbar
        '
        Me.imlToolbar.ImageStream = CType(resources.GetObject("imlToolbar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.lrAdmin.SetLRSable(Me.imlToolbar, AlleVia.Common.LRSOption.Normal)
        Me.imlToolbar.TransparentColor = System.Drawing.Color.Transparent
        Me.imlToolbar.Images.SetKeyName(0, "DatabaseManager.ico")
        Me.imlToolbar.Images.SetKeyName(1, "")
        Me.imlToolbar.Images.SetKeyName(2, "AddParts.ico")
        Me.imlToolbar.Images.SetKeyName(3, "Report.ico")
        Me.imlToolbar.Images.SetKeyName(4, "")
        Me.imlToolbar.Images.SetKeyName(5, "GenerateCategory.ico")
        Me.imlToolbar.Images.SetKeyName(6, "DeleteCategory.ico")
        Me.imlToolbar.Images.SetKeyName(7, "GenerateAll.ico")
        Me.imlToolbar.Images.SetKeyName(8, "")
        Me.imlToolbar.Images.SetKeyName(9, "EditFileProps1.ico")
        Me.imlToolbar.Images.SetKeyName(10, "EditAllProps.ico")
        Me.imlToolbar.Images.SetKeyName(11, "OpenPart1.ico")
        Me.imlToolbar.Images.SetKeyName(12, "GeneratePart.ico")
        Me.imlToolbar.Images.SetKeyName(13, "UpdatePart.ico")
        Me.imlToolbar.Images.SetKeyName(14, "DeletePartFromDB.ico")
        Me.imlToolbar.Images.SetKeyName(15, "")
        Me.imlToolbar.Images.SetKeyName(16, "Properties.ico")
        Me.imlToolbar.Images.SetKeyName(17, "DatabaseManager.ico")
        Me.imlToolbar.Images.SetKeyName(18, "")
        Me.imlToolbar.Images.SetKeyName(19, "AddParts.ico")
        Me.imlToolbar.Images.SetKeyName(20, "Report.ico")
        Me.imlToolbar.Images.SetKeyName(21, "")
        Me.imlToolbar.Images.SetKeyName(22, "GenerateCategory.ico")
        Me.imlToolbar.Images.SetKeyName(23, "DeleteCategory.ico")
        Me.imlToolbar.Images.SetKeyName(24, "GenerateAll.ico")
        Me.imlToolbar.Images.SetKeyName(25, "")
        Me.imlToolbar.Images.SetKeyName(26, "EditFileProps1.ico")
        Me.imlToolbar.Images.SetKeyName(27, "EditAllProps.ico")
        Me.imlToolbar.Images.SetKeyName(28, "OpenPart1.ico")
        Me.imlToolbar.Images.SetKeyName(29, "GeneratePart.ico")
        Me.imlToolbar.Images.SetKeyName(30, "UpdatePart.ico")
        Me.imlToolbar.Images.SetKeyName(31, "DeletePartFromDB.ico")
        Me.imlToolbar.Images.SetKeyName(32, "")
        Me.imlToolbar.Images.SetKeyName(33, "Properties.ico")
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDB, Me.mnuCategory, Me.mnuPart, Me.mnuOpt, Me.mnuLog, Me.mnuHlp})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.lrAdmin.SetLRSable(Me.mnuMain, AlleVia.Common.LRSOption.Normal)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.ShowItemToolTips = True
        Me.mnuMain.Size = New System.Drawing.Size(870, 24)
        Me.mnuMain.TabIndex = 8
        '
        'mnuDB
        '
        Me.mnuDB.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDBDBMan, Me.MenuItem2, Me.mnuDBAddParts, Me.mnuDBUpdate, Me.MenuItem6, Me.mnuDBChangePath, Me.mnuCompressDatabase, Me.MenuItem3, Me.mnuTCMigrate, Me.MenuItem9, Me.mnuDBExit})
        Me.lrAdmin.SetLRSable(Me.mnuDB, AlleVia.Common.LRSOption.Normal)
        Me.mnuDB.Name = "mnuDB"
        Me.mnuDB.Size = New System.Drawing.Size(67, 20)
        Me.mnuDB.Text = "Database"
        '
        'mnuDBDBMan
        '
        Me.lrAdmin.SetLRSable(Me.mnuDBDBMan, AlleVia.Common.LRSOption.Normal)
        Me.mnuDBDBMan.Name = "mnuDBDBMan"
        Me.mnuDBDBMan.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.mnuDBDBMan.Size = New System.Drawing.Size(197, 22)
        Me.mnuDBDBMan.Text = "DB Manager"
        '
        'MenuItem2
        '
        Me.lrAdmin.SetLRSable(Me.MenuItem2, AlleVia.Common.LRSOption.None)
        Me.MenuItem2.Name = "MenuItem2"
        Me.MenuItem2.Size = New System.Drawing.Size(194, 6)
        '
        'mnuDBAddParts
        '
        Me.lrAdmin.SetLRSable(Me.mnuDBAddParts, AlleVia.Common.LRSOption.Normal)
        Me.mnuDBAddParts.Name = "mnuDBAddParts"
        Me.mnuDBAddParts.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.mnuDBAddParts.Size = New System.Drawing.Size(197, 22)
        Me.mnuDBAddParts.Text = "Add Parts"
        '
        'mnuDBUpdate
        '
        Me.lrAdmin.SetLRSable(Me.mnuDBUpdate, AlleVia.Common.LRSOption.Normal)
        Me.mnuDBUpdate.Name = "mnuDBUpdate"
        Me.mnuDBUpdate.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.mnuDBUpdate.Size = New System.Drawing.Size(197, 22)
        Me.mnuDBUpdate.Text = "Update"
        '
        'MenuItem6
        '
        Me.lrAdmin.SetLRSable(Me.MenuItem6, AlleVia.Common.LRSOption.None)
        Me.MenuItem6.Name = "MenuItem6"
        Me.MenuItem6.Size = New System.Drawing.Size(194, 6)
        '
        'mnuDBChangePath
        '
        Me.lrAdmin.SetLRSable(Me.mnuDBChangePath, AlleVia.Common.LRSOption.Normal)
        Me.mnuDBChangePath.Name = "mnuDBChangePath"
        Me.mnuDBChangePath.Size = New System.Drawing.Size(197, 22)
        Me.mnuDBChangePath.Text = "Change Paths"
        '
        'mnuCompressDatabase
        '
        Me.lrAdmin.SetLRSable(Me.mnuCompressDatabase, AlleVia.Common.LRSOption.Normal)
        Me.mnuCompressDatabase.Name = "mnuCompressDatabase"
        Me.mnuCompressDatabase.Size = New System.Drawing.Size(197, 22)
        Me.mnuCompressDatabase.Text = "Compress the database"
        '
        'MenuItem3
        '
        Me.lrAdmin.SetLRSable(Me.MenuItem3, AlleVia.Common.LRSOption.None)
        Me.MenuItem3.Name = "MenuItem3"
        Me.MenuItem3.Size = New System.Drawing.Size(194, 6)
        '
        'mnuTCMigrate
        '
        Me.lrAdmin.SetLRSable(Me.mnuTCMigrate, AlleVia.Common.LRSOption.Normal)
        Me.mnuTCMigrate.Name = "mnuTCMigrate"
        Me.mnuTCMigrate.Size = New System.Drawing.Size(197, 22)
        Me.mnuTCMigrate.Text = "Teamcenter migration"
        '
        'MenuItem9
        '
        Me.lrAdmin.SetLRSable(Me.MenuItem9, AlleVia.Common.LRSOption.None)
        Me.MenuItem9.Name = "MenuItem9"
        Me.MenuItem9.Size = New System.Drawing.Size(194, 6)
        '
        'mnuDBExit
        '
        Me.lrAdmin.SetLRSable(Me.mnuDBExit, AlleVia.Common.LRSOption.Normal)
        Me.mnuDBExit.Name = "mnuDBExit"
        Me.mnuDBExit.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.mnuDBExit.Size = New System.Drawing.Size(197, 22)
        Me.mnuDBExit.Text = "Exit"
        '
        'mnuCategory
        '
        Me.mnuCategory.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuGenerateCat, Me.mnuGenerateAll, Me.ToolStripSeparator1, Me.mnuDeleteCat, Me.mnuPriorityCat, Me.mnuAddCustomCat, Me.mnuRenameVersion})
        Me.lrAdmin.SetLRSable(Me.mnuCategory, AlleVia.Common.LRSOption.Normal)
        Me.mnuCategory.Name = "mnuCategory"
        Me.mnuCategory.Size = New System.Drawing.Size(74, 20)
        Me.mnuCategory.Text = "#Category"
        '
        'mnuGenerateCat
        '
        Me.lrAdmin.SetLRSable(Me.mnuGenerateCat, AlleVia.Common.LRSOption.Normal)
        Me.mnuGenerateCat.Name = "mnuGenerateCat"
        Me.mnuGenerateCat.Size = New System.Drawing.Size(202, 22)
        Me.mnuGenerateCat.Text = "#Generate"
        '
        'mnuGenerateAll
        '
        Me.lrAdmin.SetLRSable(Me.mnuGenerateAll, AlleVia.Common.LRSOption.Normal)
        Me.mnuGenerateAll.Name = "mnuGenerateAll"
        Me.mnuGenerateAll.Size = New System.Drawing.Size(202, 22)
        Me.mnuGenerateAll.Text = "#Generate all"
        '
        'ToolStripSeparator1
        '
        Me.lrAdmin.SetLRSable(Me.ToolStripSeparator1, AlleVia.Common.LRSOption.None)
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(199, 6)
        '
        'mnuDeleteCat
        '
        Me.lrAdmin.SetLRSable(Me.mnuDeleteCat, AlleVia.Common.LRSOption.Normal)
        Me.mnuDeleteCat.Name = "mnuDeleteCat"
        Me.mnuDeleteCat.Size = New System.Drawing.Size(202, 22)
        Me.mnuDeleteCat.Text = "#Delete"
        '
        'mnuPriorityCat
        '
        Me.lrAdmin.SetLRSable(Me.mnuPriorityCat, AlleVia.Common.LRSOption.Normal)
        Me.mnuPriorityCat.Name = "mnuPriorityCat"
        Me.mnuPriorityCat.Size = New System.Drawing.Size(202, 22)
        Me.mnuPriorityCat.Text = "#Set Priority"
        '
        'mnuAddCustomCat
        '
        Me.lrAdmin.SetLRSable(Me.mnuAddCustomCat, AlleVia.Common.LRSOption.Normal)
        Me.mnuAddCustomCat.Name = "mnuAddCustomCat"
        Me.mnuAddCustomCat.Size = New System.Drawing.Size(202, 22)
        Me.mnuAddCustomCat.Text = "#Add custom properties"
        '
        'mnuRenameVersion
        '
        Me.lrAdmin.SetLRSable(Me.mnuRenameVersion, AlleVia.Common.LRSOption.Normal)
        Me.mnuRenameVersion.Name = "mnuRenameVersion"
        Me.mnuRenameVersion.Size = New System.Drawing.Size(202, 22)
        Me.mnuRenameVersion.Text = "#Rename version"
        '
        'mnuPart
        '
        Me.mnuPart.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditFileProps, Me.mnuEditProps, Me.mnuExtendParts, Me.mnuOpen, Me.MenuItem4, Me.mnuGeneratePart, Me.MenuItem5, Me.mnuUpdatePart, Me.mnuRemovePart, Me.mnuDeletePart, Me.MenuItem7, Me.mnuPriority, Me.mnuAddCustomProps})
        Me.lrAdmin.SetLRSable(Me.mnuPart, AlleVia.Common.LRSOption.Normal)
        Me.mnuPart.Name = "mnuPart"
        Me.mnuPart.Size = New System.Drawing.Size(47, 20)
        Me.mnuPart.Text = "#Part"
        '
        'mnuEditFileProps
        '
        Me.lrAdmin.SetLRSable(Me.mnuEditFileProps, AlleVia.Common.LRSOption.Normal)
        Me.mnuEditFileProps.Name = "mnuEditFileProps"
        Me.mnuEditFileProps.Size = New System.Drawing.Size(202, 22)
        Me.mnuEditFileProps.Text = "#Edit file properties"
        '
        'mnuEditProps
        '
        Me.lrAdmin.SetLRSable(Me.mnuEditProps, AlleVia.Common.LRSOption.Normal)
        Me.mnuEditProps.Name = "mnuEditProps"
        Me.mnuEditProps.Size = New System.Drawing.Size(202, 22)
        Me.mnuEditProps.Text = "#Edit properties"
        '
        'mnuExtendParts
        '
        Me.mnuExtendParts.Enabled = False
        Me.lrAdmin.SetLRSable(Me.mnuExtendParts, AlleVia.Common.LRSOption.Normal)
        Me.mnuExtendParts.Name = "mnuExtendParts"
        Me.mnuExtendParts.Size = New System.Drawing.Size(202, 22)
        Me.mnuExtendParts.Text = "#Extend"
        '
        'mnuOpen
        '
        Me.lrAdmin.SetLRSable(Me.mnuOpen, AlleVia.Common.LRSOption.Normal)
        Me.mnuOpen.Name = "mnuOpen"
        Me.mnuOpen.Size = New System.Drawing.Size(202, 22)
        Me.mnuOpen.Text = "#Open"
        '
        'MenuItem4
        '
        Me.lrAdmin.SetLRSable(Me.MenuItem4, AlleVia.Common.LRSOption.None)
        Me.MenuItem4.Name = "MenuItem4"
        Me.MenuItem4.Size = New System.Drawing.Size(199, 6)
        '
        'mnuGeneratePart
        '
        Me.lrAdmin.SetLRSable(Me.mnuGeneratePart, AlleVia.Common.LRSOption.Normal)
        Me.mnuGeneratePart.Name = "mnuGeneratePart"
        Me.mnuGeneratePart.Size = New System.Drawing.Size(202, 22)
        Me.mnuGeneratePart.Text = "#Generate"
        '
        'MenuItem5
        '
        Me.lrAdmin.SetLRSable(Me.MenuItem5, AlleVia.Common.LRSOption.None)
        Me.MenuItem5.Name = "MenuItem5"
        Me.MenuItem5.Size = New System.Drawing.Size(199, 6)
        '
        'mnuUpdatePart
        '
        Me.lrAdmin.SetLRSable(Me.mnuUpdatePart, AlleVia.Common.LRSOption.Normal)
        Me.mnuUpdatePart.Name = "mnuUpdatePart"
        Me.mnuUpdatePart.Size = New System.Drawing.Size(202, 22)
        Me.mnuUpdatePart.Text = "#Update"
        '
        'mnuRemovePart
        '
        Me.lrAdmin.SetLRSable(Me.mnuRemovePart, AlleVia.Common.LRSOption.Normal)
        Me.mnuRemovePart.Name = "mnuRemovePart"
        Me.mnuRemovePart.Size = New System.Drawing.Size(202, 22)
        Me.mnuRemovePart.Text = "#Remove"
        '
        'mnuDeletePart
        '
        Me.mnuDeletePart.Enabled = False
        Me.lrAdmin.SetLRSable(Me.mnuDeletePart, AlleVia.Common.LRSOption.Normal)
        Me.mnuDeletePart.Name = "mnuDeletePart"
        Me.mnuDeletePart.Size = New System.Drawing.Size(202, 22)
        Me.mnuDeletePart.Text = "#Delete"
        '
        'MenuItem7
        '
        Me.lrAdmin.SetLRSable(Me.MenuItem7, AlleVia.Common.LRSOption.None)
        Me.MenuItem7.Name = "MenuItem7"
        Me.MenuItem7.Size = New System.Drawing.Size(199, 6)
        '
        'mnuPriority
        '
        Me.mnuPriority.Enabled = False
        Me.lrAdmin.SetLRSable(Me.mnuPriority, AlleVia.Common.LRSOption.Normal)
        Me.mnuPriority.Name = "mnuPriority"
        Me.mnuPriority.Size = New System.Drawing.Size(202, 22)
        Me.mnuPriority.Text = "#Priority"
        '
        'mnuAddCustomProps
        '
        Me.mnuAddCustomProps.Enabled = False
        Me.lrAdmin.SetLRSable(Me.mnuAddCustomProps, AlleVia.Common.LRSOption.Normal)
        Me.mnuAddCustomProps.Name = "mnuAddCustomProps"
        Me.mnuAddCustomProps.Size = New System.Drawing.Size(202, 22)
        Me.mnuAddCustomProps.Text = "#Add custom properties"
        '
        'mnuOpt
        '
        Me.mnuOpt.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOptProps, Me.mnuOptPriority, Me.mnuOptCatVersions})
        Me.lrAdmin.SetLRSable(Me.mnuOpt, AlleVia.Common.LRSOption.Normal)
        Me.mnuOpt.Name = "mnuOpt"
        Me.mnuOpt.Size = New System.Drawing.Size(61, 20)
        Me.mnuOpt.Text = "Options"
        '
        'mnuOptProps
        '
        Me.lrAdmin.SetLRSable(Me.mnuOptProps, AlleVia.Common.LRSOption.Normal)
        Me.mnuOptProps.Name = "mnuOptProps"
        Me.mnuOptProps.Size = New System.Drawing.Size(180, 22)
        Me.mnuOptProps.Text = "Selected Properties"
        '
        'mnuOptPriority
        '
        Me.lrAdmin.SetLRSable(Me.mnuOptPriority, AlleVia.Common.LRSOption.Normal)
        Me.mnuOptPriority.Name = "mnuOptPriority"
        Me.mnuOptPriority.Size = New System.Drawing.Size(180, 22)
        Me.mnuOptPriority.Text = "Priorities"
        '
        'mnuLog
        '
        Me.mnuLog.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuLogLogfile})
        Me.lrAdmin.SetLRSable(Me.mnuLog, AlleVia.Common.LRSOption.Normal)
        Me.mnuLog.Name = "mnuLog"
        Me.mnuLog.Size = New System.Drawing.Size(39, 20)
        Me.mnuLog.Text = "Log"
        '
        'mnuLogLogfile
        '
        Me.lrAdmin.SetLRSable(Me.mnuLogLogfile, AlleVia.Common.LRSOption.Normal)
        Me.mnuLogLogfile.Name = "mnuLogLogfile"
        Me.mnuLogLogfile.Size = New System.Drawing.Size(115, 22)
        Me.mnuLogLogfile.Text = "Log File"
        '
        'mnuHlp
        '
        Me.mnuHlp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHlpHelp})
        Me.lrAdmin.SetLRSable(Me.mnuHlp, AlleVia.Common.LRSOption.Normal)
        Me.mnuHlp.Name = "mnuHlp"
        Me.mnuHlp.Size = New System.Drawing.Size(44, 20)
        Me.mnuHlp.Text = "Help"
        '
        'mnuHlpHelp
        '
        Me.lrAdmin.SetLRSable(Me.mnuHlpHelp, AlleVia.Common.LRSOption.Normal)
        Me.mnuHlpHelp.Name = "mnuHlpHelp"
        Me.mnuHlpHelp.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.mnuHlpHelp.Size = New System.Drawing.Size(118, 22)
        Me.mnuHlpHelp.Text = "Help"
        '
        'stbMain
        '
        Me.stbMain.Location = New System.Drawing.Point(0, 491)
        Me.lrAdmin.SetLRSable(Me.stbMain, AlleVia.Common.LRSOption.Normal)
        Me.stbMain.Name = "stbMain"
        Me.stbMain.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.spText, Me.stpCount, Me.stpTime})
        Me.stbMain.ShowPanels = True
        Me.stbMain.Size = New System.Drawing.Size(870, 22)
        Me.stbMain.SizingGrip = False
        Me.stbMain.TabIndex = 2
        '
        'spText
        '
        Me.spText.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.spText.Icon = CType(resources.GetObject("spText.Icon"), System.Drawing.Icon)
        Me.lrAdmin.SetLRSable(Me.spText, AlleVia.Common.LRSOption.Normal)
        Me.spText.Name = "spText"
        Me.spText.Width = 710
        '
        'stpCount
        '
        Me.lrAdmin.SetLRSable(Me.stpCount, AlleVia.Common.LRSOption.Normal)
        Me.stpCount.Name = "stpCount"
        '
        'stpTime
        '
        Me.lrAdmin.SetLRSable(Me.stpTime, AlleVia.Common.LRSOption.Normal)
        Me.stpTime.Name = "stpTime"
        Me.stpTime.Width = 60
        '
        'spCatLab
        '
        Me.spCatLab.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.spCatLab.BorderStyle = System.Windows.Forms.StatusBarPanelBorderStyle.None
        Me.spCatLab.Icon = CType(resources.GetObject("spCatLab.Icon"), System.Drawing.Icon)
        Me.lrAdmin.SetLRSable(Me.spCatLab, AlleVia.Common.LRSOption.Normal)
        Me.spCatLab.Name = "spCatLab"
        Me.spCatLab.Text = "Categories"
        Me.spCatLab.Width = 90
        '
        'spCatCNT
        '
        Me.spCatCNT.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.spCatCNT.BorderStyle = System.Windows.Forms.StatusBarPanelBorderStyle.None
        Me.lrAdmin.SetLRSable(Me.spCatCNT, AlleVia.Common.LRSOption.Normal)
        Me.spCatCNT.Name = "spCatCNT"
        Me.spCatCNT.Text = "1250"
        Me.spCatCNT.Width = 39
        '
        'spStdLab
        '
        Me.spStdLab.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.spStdLab.BorderStyle = System.Windows.Forms.StatusBarPanelBorderStyle.None
        Me.spStdLab.Icon = CType(resources.GetObject("spStdLab.Icon"), System.Drawing.Icon)
        Me.lrAdmin.SetLRSable(Me.spStdLab, AlleVia.Common.LRSOption.Normal)
        Me.spStdLab.Name = "spStdLab"
        Me.spStdLab.Text = "Standard documents"
        Me.spStdLab.Width = 140
        '
        'spStdCnt
        '
        Me.spStdCnt.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.spStdCnt.BorderStyle = System.Windows.Forms.StatusBarPanelBorderStyle.None
        Me.lrAdmin.SetLRSable(Me.spStdCnt, AlleVia.Common.LRSOption.Normal)
        Me.spStdCnt.Name = "spStdCnt"
        Me.spStdCnt.Text = "30250"
        Me.spStdCnt.Width = 46
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 467)
        Me.lrAdmin.SetLRSable(Me.StatusBar1, AlleVia.Common.LRSOption.Normal)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.spCatLab, Me.spCatCNT, Me.spSep1, Me.spStdLab, Me.spStdCnt})
        Me.StatusBar1.ShowPanels = True
        Me.StatusBar1.Size = New System.Drawing.Size(870, 24)
        Me.StatusBar1.SizingGrip = False
        Me.StatusBar1.TabIndex = 3
        '
        'spSep1
        '
        Me.spSep1.BorderStyle = System.Windows.Forms.StatusBarPanelBorderStyle.None
        Me.lrAdmin.SetLRSable(Me.spSep1, AlleVia.Common.LRSOption.Normal)
        Me.spSep1.Name = "spSep1"
        Me.spSep1.Width = 30
        '
        'ctrSTD
        '
        Me.ctrSTD.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.ctrSTD.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.ctrSTD.Location = New System.Drawing.Point(0, 48)
        Me.lrAdmin.SetLRSable(Me.ctrSTD, AlleVia.Common.LRSOption.Normal)
        Me.ctrSTD.Name = "ctrSTD"
        Me.ctrSTD.ShowFullPath = False
        Me.ctrSTD.Size = New System.Drawing.Size(870, 418)
        Me.ctrSTD.TabIndex = 0
        '
        'txtBottomPath_XP
        '
        Me.txtBottomPath_XP.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtBottomPath_XP.BackColor = System.Drawing.SystemColors.Control
        Me.txtBottomPath_XP.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtBottomPath_XP.Location = New System.Drawing.Point(24, 496)
        Me.lrAdmin.SetLRSable(Me.txtBottomPath_XP, AlleVia.Common.LRSOption.NoText)
        Me.txtBottomPath_XP.Name = "txtBottomPath_XP"
        Me.txtBottomPath_XP.ReadOnly = True
        Me.txtBottomPath_XP.Size = New System.Drawing.Size(648, 14)
        Me.txtBottomPath_XP.TabIndex = 7
        Me.txtBottomPath_XP.Text = "TextBox1"
        '
        'lrAdmin
        '
        Me.lrAdmin.ControlClass = "frmAdmin"
        Me.lrAdmin.Namespace = "SMAP6.DBAdmin"
        Me.lrAdmin.Parent = Me
        '
        'findManager
        '
        Me.findManager.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.findManager.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.findManager.Location = New System.Drawing.Point(608, 28)
        Me.lrAdmin.SetLRSable(Me.findManager, AlleVia.Common.LRSOption.Normal)
        Me.findManager.Name = "findManager"
        Me.findManager.Size = New System.Drawing.Size(252, 24)
        Me.findManager.TabIndex = 9
        '
        'mnuOptCatVersions
        '
        Me.lrAdmin.SetLRSable(Me.mnuOptCatVersions, AlleVia.Common.LRSOption.Normal)
        Me.mnuOptCatVersions.Name = "mnuOptCatVersions"
        Me.mnuOptCatVersions.Size = New System.Drawing.Size(180, 22)
        Me.mnuOptCatVersions.Text = "Categories"
        '
        'frmAdmin
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(870, 513)
        Me.Controls.Add(Me.findManager)
        Me.Controls.Add(Me.txtBottomPath_XP)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.stbMain)
        Me.Controls.Add(Me.tlbMain)
        Me.Controls.Add(Me.ctrSTD)
        Me.Controls.Add(Me.mnuMain)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.lrAdmin.SetLRSable(Me, AlleVia.Common.LRSOption.Normal)
        Me.MainMenuStrip = Me.mnuMain
        Me.MinimumSize = New System.Drawing.Size(870, 400)
        Me.Name = "frmAdmin"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "DB Admin"
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        CType(Me.spText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.stpCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.stpTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spCatLab, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spCatCNT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spStdLab, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spStdCnt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spSep1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lrAdmin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
