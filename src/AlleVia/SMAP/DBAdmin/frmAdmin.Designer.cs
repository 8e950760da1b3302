using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;
using AlleVia.Common.UserInterfaces.Controls;
using AlleVia.SMAP.Base.Controls;

namespace AlleVia.SMAP.DBAdmin
{
	public partial class frmAdmin : FormC, IHelpProvider
	{
		[DebuggerStepThrough()]
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmAdmin));
			this.langRes1 = new AlleVia.Common.LangRes(this.components);
			this.pnlMain = new AlleVia.Common.UserInterfaces.Controls.AbsolutePanelC();
			this.ContextMenuContainerC1 = new AlleVia.Common.UserInterfaces.Controls.ContextMenuContainerC();
			this.cmCats = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.mitCategoryGenerate = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.cmdCategoryGenerate = new AlleVia.Common.UserInterfaces.Controls.CommandC(this.components);
			this.mitCategoryGenerateAll = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.cmdCategoryGenerateAll = new AlleVia.Common.UserInterfaces.Controls.CommandC(this.components);
			this.mitUpgradeCategory = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.cmdUpgradeDatabase = new AlleVia.Common.UserInterfaces.Controls.CommandC(this.components);
			this.mitCategoryDelete = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.cmdCategoryDelete = new AlleVia.Common.UserInterfaces.Controls.CommandC(this.components);
			this.mitSetCatPriority = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.cmdCategorySetPriority = new AlleVia.Common.UserInterfaces.Controls.CommandC(this.components);
			this.mitCatAddCustomProp = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.cmdCategoryAddCutomProp = new AlleVia.Common.UserInterfaces.Controls.CommandC(this.components);
			this.mitCatRenameVersion = new DevComponents.DotNetBar.ButtonItem();
			this.cmdRenameVersion = new AlleVia.Common.UserInterfaces.Controls.CommandC(this.components);
			this.mitCatExpand = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.cmdCategoryExpand = new AlleVia.Common.UserInterfaces.Controls.CommandC(this.components);
			this.mitCatCollapse = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.cmdCategoryCollapse = new AlleVia.Common.UserInterfaces.Controls.CommandC(this.components);
			this.cmParts = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.mitEditFileProperties = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.cmdEditFileProperties = new AlleVia.Common.UserInterfaces.Controls.CommandC(this.components);
			this.mitLaunchPartEditor = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.cmdLaunchPartEditor = new AlleVia.Common.UserInterfaces.Controls.CommandC(this.components);
			this.mitExtendParts = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.cmdExtendParts = new AlleVia.Common.UserInterfaces.Controls.CommandC(this.components);
			this.mitOpenPart = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.cmdOpenPart = new AlleVia.Common.UserInterfaces.Controls.CommandC(this.components);
			this.mitGeneratePart = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.cmdGeneratePart = new AlleVia.Common.UserInterfaces.Controls.CommandC(this.components);
			this.mitUpdate = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.cmdUpdate = new AlleVia.Common.UserInterfaces.Controls.CommandC(this.components);
			this.mitRemoveFromDB = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.cmdRemoveFromDB = new AlleVia.Common.UserInterfaces.Controls.CommandC(this.components);
			this.mitRemoveFromDBDelete = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.cmdRemoveFromDBDelete = new AlleVia.Common.UserInterfaces.Controls.CommandC(this.components);
			this.mitSetPartPriority = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.cmdSetPartPriority = new AlleVia.Common.UserInterfaces.Controls.CommandC(this.components);
			this.mitPartAddCustomProp = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.cmdPartAddCustomProp = new AlleVia.Common.UserInterfaces.Controls.CommandC(this.components);
			this.ctrSTD = new AlleVia.SMAP.DBAdmin.STD();
			this.cmdPriorities = new AlleVia.Common.UserInterfaces.Controls.CommandC(this.components);
			this.ribbonMain = new AlleVia.Common.UserInterfaces.Controls.RibbonMainC();
			this.rbpHome = new DevComponents.DotNetBar.RibbonPanel();
			this.rbbSearch = new DevComponents.DotNetBar.RibbonBar();
			this.findManager = new AlleVia.SMAP.Controls.FindManagerItem();
			this.lblSerach = new DevComponents.DotNetBar.LabelItem();
			this.rbbView = new DevComponents.DotNetBar.RibbonBar();
			this.lblShowItems = new DevComponents.DotNetBar.LabelItem();
			this.cmbShowItems = new DevComponents.DotNetBar.ComboBoxItem();
			this.rbbAddParts = new DevComponents.DotNetBar.RibbonBar();
			this.btnAddPart = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.cmdAddPart = new AlleVia.Common.UserInterfaces.Controls.CommandC(this.components);
			this.btnAddParts = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.cmdAddParts = new AlleVia.Common.UserInterfaces.Controls.CommandC(this.components);
			this.itemContainer3 = new DevComponents.DotNetBar.ItemContainer();
			this.btnAddFromLibs = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.cmdAddFromLibs = new AlleVia.Common.UserInterfaces.Controls.CommandC(this.components);
			this.btnSPAssistant = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.cmdSPAssistant = new AlleVia.Common.UserInterfaces.Controls.CommandC(this.components);
			this.btnSmartInstaller = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.cmdSmartInstaller = new AlleVia.Common.UserInterfaces.Controls.CommandC(this.components);
			this.rbbDatabase = new DevComponents.DotNetBar.RibbonBar();
			this.btnDBManager = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.cmdDBManager = new AlleVia.Common.UserInterfaces.Controls.CommandC(this.components);
			this.btnUpdateDB = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.cmdUpdateDB = new AlleVia.Common.UserInterfaces.Controls.CommandC(this.components);
			this.btnUpgradeDatabase = new DevComponents.DotNetBar.ButtonItem();
			this.btnCompactDB = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.cmdCompactDB = new AlleVia.Common.UserInterfaces.Controls.CommandC(this.components);
			this.btnMigrateDB = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.cmdMigrateDB = new AlleVia.Common.UserInterfaces.Controls.CommandC(this.components);
			this.btnChangePaths = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.cmdChangePaths = new AlleVia.Common.UserInterfaces.Controls.CommandC(this.components);
			this.btnMigrateToTC = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.cmdMigrateToTC = new AlleVia.Common.UserInterfaces.Controls.CommandC(this.components);
			this.rbpSettings = new DevComponents.DotNetBar.RibbonPanel();
			this.rbbCategoryView = new DevComponents.DotNetBar.RibbonBar();
			this.catViewerSettings = new AlleVia.SMAP.Controls.CatViewerSettingsItem();
			this.rbbSettings = new DevComponents.DotNetBar.RibbonBar();
			this.btnSelectedProperties = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.cmdSelectedProperties = new AlleVia.Common.UserInterfaces.Controls.CommandC(this.components);
			this.btnPriorities = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.itemContainer5 = new DevComponents.DotNetBar.ItemContainer();
			this.btnLogFile = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.cmdLogFile = new AlleVia.Common.UserInterfaces.Controls.CommandC(this.components);
			this.chkReadSEInfo = new AlleVia.Common.UserInterfaces.Controls.CheckBoxItemC();
			this.rbpTools = new DevComponents.DotNetBar.RibbonPanel();
			this.rbbPart = new DevComponents.DotNetBar.RibbonBar();
			this.btnEditFileProperties = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.btnLaunchPartEditor = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.btnExtendParts = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.btnOpenPart = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.btnGeneratePart = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.btnUpdate = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.btnRemoveFromDB = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.btnRemoveFromDBDelete = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.btnPartAddCustomProp = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.btnSetPartPriority = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.rbbCategory = new DevComponents.DotNetBar.RibbonBar();
			this.btnCategoryGenerate = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.btnCategoryGenerateAll = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.btnCategoryDelete = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.btnCategoryAddCutomProp = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.btnRenameVersion = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.btnCategorySetPriority = new AlleVia.Common.UserInterfaces.Controls.ButtonItemC();
			this.rtabHome = new DevComponents.DotNetBar.RibbonTabItem();
			this.rtabTools = new DevComponents.DotNetBar.RibbonTabItem();
			this.rtabSetting = new DevComponents.DotNetBar.RibbonTabItem();
			this.mnuAppearance = new AlleVia.Common.UserInterfaces.Controls.ToolStripMenuItemC();
			this.btnAppearance = new AlleVia.Common.UserInterfaces.Controls.StyleOptionButton();
			this.btnHelpSwitch = new AlleVia.Common.UserInterfaces.Controls.HelpButtonC();
			this.btnAbout = new AlleVia.Common.UserInterfaces.Controls.ToolStripMenuItemC();
			this.btnHelp = new AlleVia.Common.UserInterfaces.Controls.ToolStripMenuItemC();
			this.barCounters = new AlleVia.Common.UserInterfaces.Controls.BarC();
			this.lblSelCats = new DevComponents.DotNetBar.LabelItem();
			this.lblSelCatsCount = new DevComponents.DotNetBar.LabelItem();
			this.lblSelParts = new DevComponents.DotNetBar.LabelItem();
			this.lblSelPartsCount = new DevComponents.DotNetBar.LabelItem();
			this.lblTotalCats = new DevComponents.DotNetBar.LabelItem();
			this.lblTotalCatsCount = new DevComponents.DotNetBar.LabelItem();
			this.lblTotalParts = new DevComponents.DotNetBar.LabelItem();
			this.lblTotalPartsCount = new DevComponents.DotNetBar.LabelItem();
			this.lblWatch = new DevComponents.DotNetBar.LabelItem();
			this.barFilePath = new AlleVia.Common.UserInterfaces.Controls.BarC();
			this.lblFilePath = new DevComponents.DotNetBar.LabelItem();
			((System.ComponentModel.ISupportInitialize)(this.langRes1)).BeginInit();
			this.pnlMain.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.ContextMenuContainerC1)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdCategoryGenerate)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdCategoryGenerateAll)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdUpgradeDatabase)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdCategoryDelete)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdCategorySetPriority)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdCategoryAddCutomProp)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdRenameVersion)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdCategoryExpand)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdCategoryCollapse)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdEditFileProperties)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdLaunchPartEditor)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdExtendParts)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdOpenPart)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdGeneratePart)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdUpdate)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdRemoveFromDB)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdRemoveFromDBDelete)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdSetPartPriority)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdPartAddCustomProp)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdPriorities)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.ribbonMain)).BeginInit();
			this.ribbonMain.SuspendLayout();
			this.rbpHome.SuspendLayout();
			this.rbbSearch.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.cmdAddPart)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdAddParts)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdAddFromLibs)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdSPAssistant)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdSmartInstaller)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdDBManager)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdUpdateDB)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdCompactDB)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdMigrateDB)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdChangePaths)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdMigrateToTC)).BeginInit();
			this.rbpSettings.SuspendLayout();
			this.rbbCategoryView.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.cmdSelectedProperties)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdLogFile)).BeginInit();
			this.rbpTools.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.barCounters)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.barFilePath)).BeginInit();
			this.SuspendLayout();
			// 
			// langRes1
			// 
			this.langRes1.SetLRSable(this.vlValidator, AlleVia.Common.LRSOption.Necessary);
			this.langRes1.ControlClass = "frmAdmin";
			this.langRes1.Namespace = "DbAdministrator";
			this.langRes1.Parent = this;
			// 
			// pnlMain
			// 
			this.pnlMain.Controls.Add(this.ContextMenuContainerC1);
			this.pnlMain.Controls.Add(this.ctrSTD);
			this.pnlMain.DisabledBackColor = System.Drawing.Color.Empty;
			this.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill;
			this.pnlMain.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
			this.pnlMain.Location = new System.Drawing.Point(5, 149);
			this.langRes1.SetLRSable(this.pnlMain, AlleVia.Common.LRSOption.UseParentControl);
			this.pnlMain.Margin = new System.Windows.Forms.Padding(4);
			this.pnlMain.Name = "pnlMain";
			this.pnlMain.Size = new System.Drawing.Size(1339, 570);
			this.pnlMain.TabIndex = 10;
			// 
			// ContextMenuContainerC1
			// 
			this.ContextMenuContainerC1.AntiAlias = true;
			this.ContextMenuContainerC1.DockSide = DevComponents.DotNetBar.eDockSide.Document;
			this.ContextMenuContainerC1.Font = new System.Drawing.Font("Tahoma", 9F);
			this.ContextMenuContainerC1.IsMaximized = false;
			this.ContextMenuContainerC1.Items.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.cmCats,
            this.cmParts});
			this.ContextMenuContainerC1.Location = new System.Drawing.Point(525, 116);
			this.langRes1.SetLRSable(this.ContextMenuContainerC1, AlleVia.Common.LRSOption.Necessary);
			this.ContextMenuContainerC1.Margin = new System.Windows.Forms.Padding(4);
			this.ContextMenuContainerC1.Name = "ContextMenuContainerC1";
			this.ContextMenuContainerC1.Size = new System.Drawing.Size(306, 27);
			this.ContextMenuContainerC1.Stretch = true;
			this.ContextMenuContainerC1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
			this.ContextMenuContainerC1.TabIndex = 1;
			this.ContextMenuContainerC1.TabStop = false;
			this.ContextMenuContainerC1.Text = "ContextMenuContainerC1";
			// 
			// cmCats
			// 
			this.cmCats.AutoExpandOnClick = true;
			this.langRes1.SetLRSable(this.cmCats, AlleVia.Common.LRSOption.UseParentControl);
			this.cmCats.Name = "cmCats";
			this.cmCats.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.mitCategoryGenerate,
            this.mitCategoryGenerateAll,
            this.mitUpgradeCategory,
            this.mitCategoryDelete,
            this.mitSetCatPriority,
            this.mitCatAddCustomProp,
            this.mitCatRenameVersion,
            this.mitCatExpand,
            this.mitCatCollapse});
			// 
			// mitCategoryGenerate
			// 
			this.mitCategoryGenerate.Command = this.cmdCategoryGenerate;
			this.mitCategoryGenerate.ImageFixedSize = new System.Drawing.Size(16, 16);
			this.mitCategoryGenerate.ImageSmall = ((System.Drawing.Image)(resources.GetObject("mitCategoryGenerate.ImageSmall")));
			this.langRes1.SetLRSable(this.mitCategoryGenerate, AlleVia.Common.LRSOption.Necessary);
			this.mitCategoryGenerate.Name = "mitCategoryGenerate";
			this.mitCategoryGenerate.Text = "#Generate";
			// 
			// cmdCategoryGenerate
			// 
			this.langRes1.SetLRSable(this.cmdCategoryGenerate, AlleVia.Common.LRSOption.Necessary);
			this.cmdCategoryGenerate.Name = "cmdCategoryGenerate";
			this.cmdCategoryGenerate.Text = "#Generate";
			// 
			// mitCategoryGenerateAll
			// 
			this.mitCategoryGenerateAll.Command = this.cmdCategoryGenerateAll;
			this.mitCategoryGenerateAll.ImageFixedSize = new System.Drawing.Size(16, 16);
			this.mitCategoryGenerateAll.ImageSmall = ((System.Drawing.Image)(resources.GetObject("mitCategoryGenerateAll.ImageSmall")));
			this.langRes1.SetLRSable(this.mitCategoryGenerateAll, AlleVia.Common.LRSOption.Necessary);
			this.mitCategoryGenerateAll.Name = "mitCategoryGenerateAll";
			this.mitCategoryGenerateAll.Text = "#Generate All";
			// 
			// cmdCategoryGenerateAll
			// 
			this.langRes1.SetLRSable(this.cmdCategoryGenerateAll, AlleVia.Common.LRSOption.Necessary);
			this.cmdCategoryGenerateAll.Name = "cmdCategoryGenerateAll";
			this.cmdCategoryGenerateAll.Text = "#Generate All";
			// 
			// mitUpgradeCategory
			// 
			this.mitUpgradeCategory.BeginGroup = true;
			this.mitUpgradeCategory.Command = this.cmdUpgradeDatabase;
			this.mitUpgradeCategory.Icon = ((System.Drawing.Icon)(resources.GetObject("mitUpgradeCategory.Icon")));
			this.langRes1.SetLRSable(this.mitUpgradeCategory, AlleVia.Common.LRSOption.Necessary);
			this.mitUpgradeCategory.Name = "mitUpgradeCategory";
			this.mitUpgradeCategory.Text = "#Upgrade";
			// 
			// cmdUpgradeDatabase
			// 
			this.cmdUpgradeDatabase.Image = null;
			this.cmdUpgradeDatabase.ImageSmall = null;
			this.langRes1.SetLRSable(this.cmdUpgradeDatabase, AlleVia.Common.LRSOption.Necessary);
			this.cmdUpgradeDatabase.Name = "cmdUpgradeDatabase";
			this.cmdUpgradeDatabase.Text = "#Upgrade";
			// 
			// mitCategoryDelete
			// 
			this.mitCategoryDelete.Command = this.cmdCategoryDelete;
			this.mitCategoryDelete.ImageFixedSize = new System.Drawing.Size(16, 16);
			this.mitCategoryDelete.ImageSmall = ((System.Drawing.Image)(resources.GetObject("mitCategoryDelete.ImageSmall")));
			this.langRes1.SetLRSable(this.mitCategoryDelete, AlleVia.Common.LRSOption.Necessary);
			this.mitCategoryDelete.Name = "mitCategoryDelete";
			this.mitCategoryDelete.Text = "#Delete";
			// 
			// cmdCategoryDelete
			// 
			this.langRes1.SetLRSable(this.cmdCategoryDelete, AlleVia.Common.LRSOption.Necessary);
			this.cmdCategoryDelete.Name = "cmdCategoryDelete";
			this.cmdCategoryDelete.Text = "#Delete";
			// 
			// mitSetCatPriority
			// 
			this.mitSetCatPriority.BeginGroup = true;
			this.mitSetCatPriority.Command = this.cmdCategorySetPriority;
			this.mitSetCatPriority.ImageFixedSize = new System.Drawing.Size(16, 16);
			this.mitSetCatPriority.ImageSmall = ((System.Drawing.Image)(resources.GetObject("mitSetCatPriority.ImageSmall")));
			this.langRes1.SetLRSable(this.mitSetCatPriority, AlleVia.Common.LRSOption.Necessary);
			this.mitSetCatPriority.Name = "mitSetCatPriority";
			this.mitSetCatPriority.Text = "#Set Priority";
			// 
			// cmdCategorySetPriority
			// 
			this.langRes1.SetLRSable(this.cmdCategorySetPriority, AlleVia.Common.LRSOption.Necessary);
			this.cmdCategorySetPriority.Name = "cmdCategorySetPriority";
			this.cmdCategorySetPriority.Text = "#Set Priority";
			// 
			// mitCatAddCustomProp
			// 
			this.mitCatAddCustomProp.Command = this.cmdCategoryAddCutomProp;
			this.mitCatAddCustomProp.ImageFixedSize = new System.Drawing.Size(16, 16);
			this.mitCatAddCustomProp.ImageSmall = ((System.Drawing.Image)(resources.GetObject("mitCatAddCustomProp.ImageSmall")));
			this.langRes1.SetLRSable(this.mitCatAddCustomProp, AlleVia.Common.LRSOption.Necessary);
			this.mitCatAddCustomProp.Name = "mitCatAddCustomProp";
			this.mitCatAddCustomProp.Text = "#Add Custom Property";
			// 
			// cmdCategoryAddCutomProp
			// 
			this.langRes1.SetLRSable(this.cmdCategoryAddCutomProp, AlleVia.Common.LRSOption.Necessary);
			this.cmdCategoryAddCutomProp.Name = "cmdCategoryAddCutomProp";
			this.cmdCategoryAddCutomProp.Text = "#Add Custom Property";
			// 
			// mitCatRenameVersion
			// 
			this.mitCatRenameVersion.Command = this.cmdRenameVersion;
			this.mitCatRenameVersion.ImageFixedSize = new System.Drawing.Size(16, 16);
			this.mitCatRenameVersion.ImageSmall = ((System.Drawing.Image)(resources.GetObject("mitCatRenameVersion.ImageSmall")));
			this.langRes1.SetLRSable(this.mitCatRenameVersion, AlleVia.Common.LRSOption.Necessary);
			this.mitCatRenameVersion.Name = "mitCatRenameVersion";
			this.mitCatRenameVersion.Text = "#Rename version";
			// 
			// cmdRenameVersion
			// 
			this.langRes1.SetLRSable(this.cmdRenameVersion, AlleVia.Common.LRSOption.Necessary);
			this.cmdRenameVersion.Name = "cmdRenameVersion";
			this.cmdRenameVersion.Text = "#Rename version";
			// 
			// mitCatExpand
			// 
			this.mitCatExpand.BeginGroup = true;
			this.mitCatExpand.Command = this.cmdCategoryExpand;
			this.mitCatExpand.Image = global::AlleVia.SMAP.DBAdmin.Resources.ExpandAll;
			this.mitCatExpand.ImageFixedSize = new System.Drawing.Size(16, 16);
			this.mitCatExpand.ImageSmall = global::AlleVia.SMAP.DBAdmin.Resources._16_ExpandAll;
			this.langRes1.SetLRSable(this.mitCatExpand, AlleVia.Common.LRSOption.Necessary);
			this.mitCatExpand.Name = "mitCatExpand";
			this.mitCatExpand.Text = "# Expand";
			// 
			// cmdCategoryExpand
			// 
			this.cmdCategoryExpand.Image = global::AlleVia.SMAP.DBAdmin.Resources.ExpandAll;
			this.cmdCategoryExpand.ImageSmall = global::AlleVia.SMAP.DBAdmin.Resources._16_ExpandAll;
			this.langRes1.SetLRSable(this.cmdCategoryExpand, AlleVia.Common.LRSOption.Necessary);
			this.cmdCategoryExpand.Name = "cmdCategoryExpand";
			// 
			// mitCatCollapse
			// 
			this.mitCatCollapse.Command = this.cmdCategoryCollapse;
			this.mitCatCollapse.Image = global::AlleVia.SMAP.DBAdmin.Resources.CollapseAll;
			this.mitCatCollapse.ImageFixedSize = new System.Drawing.Size(16, 16);
			this.mitCatCollapse.ImageSmall = global::AlleVia.SMAP.DBAdmin.Resources._16_CollapseAll;
			this.langRes1.SetLRSable(this.mitCatCollapse, AlleVia.Common.LRSOption.Necessary);
			this.mitCatCollapse.Name = "mitCatCollapse";
			this.mitCatCollapse.Text = "# Collapse";
			// 
			// cmdCategoryCollapse
			// 
			this.cmdCategoryCollapse.Image = global::AlleVia.SMAP.DBAdmin.Resources.CollapseAll;
			this.cmdCategoryCollapse.ImageSmall = global::AlleVia.SMAP.DBAdmin.Resources._16_CollapseAll;
			this.langRes1.SetLRSable(this.cmdCategoryCollapse, AlleVia.Common.LRSOption.Necessary);
			this.cmdCategoryCollapse.Name = "cmdCategoryCollapse";
			// 
			// cmParts
			// 
			this.cmParts.AutoExpandOnClick = true;
			this.langRes1.SetLRSable(this.cmParts, AlleVia.Common.LRSOption.UseParentControl);
			this.cmParts.Name = "cmParts";
			this.cmParts.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.mitEditFileProperties,
            this.mitLaunchPartEditor,
            this.mitExtendParts,
            this.mitOpenPart,
            this.mitGeneratePart,
            this.mitUpdate,
            this.mitRemoveFromDB,
            this.mitRemoveFromDBDelete,
            this.mitSetPartPriority,
            this.mitPartAddCustomProp});
			// 
			// mitEditFileProperties
			// 
			this.mitEditFileProperties.Command = this.cmdEditFileProperties;
			this.mitEditFileProperties.ImageFixedSize = new System.Drawing.Size(16, 16);
			this.mitEditFileProperties.ImageSmall = ((System.Drawing.Image)(resources.GetObject("mitEditFileProperties.ImageSmall")));
			this.langRes1.SetLRSable(this.mitEditFileProperties, AlleVia.Common.LRSOption.Necessary);
			this.mitEditFileProperties.Name = "mitEditFileProperties";
			this.mitEditFileProperties.Text = "#Edit file properties";
			// 
			// cmdEditFileProperties
			// 
			this.langRes1.SetLRSable(this.cmdEditFileProperties, AlleVia.Common.LRSOption.Necessary);
			this.cmdEditFileProperties.Name = "cmdEditFileProperties";
			this.cmdEditFileProperties.Text = "#Edit file properties";
			// 
			// mitLaunchPartEditor
			// 
			this.mitLaunchPartEditor.Command = this.cmdLaunchPartEditor;
			this.mitLaunchPartEditor.ImageFixedSize = new System.Drawing.Size(16, 16);
			this.mitLaunchPartEditor.ImageSmall = ((System.Drawing.Image)(resources.GetObject("mitLaunchPartEditor.ImageSmall")));
			this.langRes1.SetLRSable(this.mitLaunchPartEditor, AlleVia.Common.LRSOption.Necessary);
			this.mitLaunchPartEditor.Name = "mitLaunchPartEditor";
			this.mitLaunchPartEditor.Text = "#Launch PartEditor";
			// 
			// cmdLaunchPartEditor
			// 
			this.langRes1.SetLRSable(this.cmdLaunchPartEditor, AlleVia.Common.LRSOption.Necessary);
			this.cmdLaunchPartEditor.Name = "cmdLaunchPartEditor";
			this.cmdLaunchPartEditor.Text = "#Launch PartEditor";
			// 
			// mitExtendParts
			// 
			this.mitExtendParts.Command = this.cmdExtendParts;
			this.mitExtendParts.ImageFixedSize = new System.Drawing.Size(16, 16);
			this.mitExtendParts.ImageSmall = ((System.Drawing.Image)(resources.GetObject("mitExtendParts.ImageSmall")));
			this.langRes1.SetLRSable(this.mitExtendParts, AlleVia.Common.LRSOption.Necessary);
			this.mitExtendParts.Name = "mitExtendParts";
			this.mitExtendParts.Text = "#Extend parts";
			// 
			// cmdExtendParts
			// 
			this.langRes1.SetLRSable(this.cmdExtendParts, AlleVia.Common.LRSOption.Necessary);
			this.cmdExtendParts.Name = "cmdExtendParts";
			this.cmdExtendParts.Text = "#Extend parts";
			// 
			// mitOpenPart
			// 
			this.mitOpenPart.Command = this.cmdOpenPart;
			this.mitOpenPart.ImageFixedSize = new System.Drawing.Size(16, 16);
			this.mitOpenPart.ImageSmall = ((System.Drawing.Image)(resources.GetObject("mitOpenPart.ImageSmall")));
			this.langRes1.SetLRSable(this.mitOpenPart, AlleVia.Common.LRSOption.Necessary);
			this.mitOpenPart.Name = "mitOpenPart";
			this.mitOpenPart.Shortcuts.AddRange(new DevComponents.DotNetBar.eShortcut[] {
            DevComponents.DotNetBar.eShortcut.F3});
			this.mitOpenPart.Text = "#Open part";
			// 
			// cmdOpenPart
			// 
			this.langRes1.SetLRSable(this.cmdOpenPart, AlleVia.Common.LRSOption.Necessary);
			this.cmdOpenPart.Name = "cmdOpenPart";
			this.cmdOpenPart.Shortcut = DevComponents.DotNetBar.eShortcut.F3;
			this.cmdOpenPart.Text = "#Open part";
			// 
			// mitGeneratePart
			// 
			this.mitGeneratePart.BeginGroup = true;
			this.mitGeneratePart.Command = this.cmdGeneratePart;
			this.mitGeneratePart.ImageFixedSize = new System.Drawing.Size(16, 16);
			this.mitGeneratePart.ImageSmall = ((System.Drawing.Image)(resources.GetObject("mitGeneratePart.ImageSmall")));
			this.langRes1.SetLRSable(this.mitGeneratePart, AlleVia.Common.LRSOption.Necessary);
			this.mitGeneratePart.Name = "mitGeneratePart";
			this.mitGeneratePart.Text = "#Generate";
			// 
			// cmdGeneratePart
			// 
			this.langRes1.SetLRSable(this.cmdGeneratePart, AlleVia.Common.LRSOption.Necessary);
			this.cmdGeneratePart.Name = "cmdGeneratePart";
			this.cmdGeneratePart.Text = "#Generate";
			// 
			// mitUpdate
			// 
			this.mitUpdate.BeginGroup = true;
			this.mitUpdate.Command = this.cmdUpdate;
			this.mitUpdate.ImageFixedSize = new System.Drawing.Size(16, 16);
			this.mitUpdate.ImageSmall = ((System.Drawing.Image)(resources.GetObject("mitUpdate.ImageSmall")));
			this.langRes1.SetLRSable(this.mitUpdate, AlleVia.Common.LRSOption.Necessary);
			this.mitUpdate.Name = "mitUpdate";
			this.mitUpdate.Text = "#Update";
			// 
			// cmdUpdate
			// 
			this.langRes1.SetLRSable(this.cmdUpdate, AlleVia.Common.LRSOption.Necessary);
			this.cmdUpdate.Name = "cmdUpdate";
			this.cmdUpdate.Text = "#Update";
			// 
			// mitRemoveFromDB
			// 
			this.mitRemoveFromDB.Command = this.cmdRemoveFromDB;
			this.mitRemoveFromDB.ImageFixedSize = new System.Drawing.Size(16, 16);
			this.mitRemoveFromDB.ImageSmall = ((System.Drawing.Image)(resources.GetObject("mitRemoveFromDB.ImageSmall")));
			this.langRes1.SetLRSable(this.mitRemoveFromDB, AlleVia.Common.LRSOption.Necessary);
			this.mitRemoveFromDB.Name = "mitRemoveFromDB";
			this.mitRemoveFromDB.Shortcuts.AddRange(new DevComponents.DotNetBar.eShortcut[] {
            DevComponents.DotNetBar.eShortcut.Del});
			this.mitRemoveFromDB.Text = "#Remove from DB";
			// 
			// cmdRemoveFromDB
			// 
			this.langRes1.SetLRSable(this.cmdRemoveFromDB, AlleVia.Common.LRSOption.Necessary);
			this.cmdRemoveFromDB.Name = "cmdRemoveFromDB";
			this.cmdRemoveFromDB.Shortcut = DevComponents.DotNetBar.eShortcut.Del;
			this.cmdRemoveFromDB.Text = "#Remove from DB";
			// 
			// mitRemoveFromDBDelete
			// 
			this.mitRemoveFromDBDelete.Command = this.cmdRemoveFromDBDelete;
			this.mitRemoveFromDBDelete.ImageFixedSize = new System.Drawing.Size(16, 16);
			this.mitRemoveFromDBDelete.ImageSmall = ((System.Drawing.Image)(resources.GetObject("mitRemoveFromDBDelete.ImageSmall")));
			this.langRes1.SetLRSable(this.mitRemoveFromDBDelete, AlleVia.Common.LRSOption.Necessary);
			this.mitRemoveFromDBDelete.Name = "mitRemoveFromDBDelete";
			this.mitRemoveFromDBDelete.Shortcuts.AddRange(new DevComponents.DotNetBar.eShortcut[] {
            DevComponents.DotNetBar.eShortcut.ShiftDel});
			this.mitRemoveFromDBDelete.Text = "#Remove from DB and delete";
			this.mitRemoveFromDBDelete.Tooltip = "#Remove from DB and delete";
			// 
			// cmdRemoveFromDBDelete
			// 
			this.langRes1.SetLRSable(this.cmdRemoveFromDBDelete, AlleVia.Common.LRSOption.Necessary);
			this.cmdRemoveFromDBDelete.Name = "cmdRemoveFromDBDelete";
			this.cmdRemoveFromDBDelete.Shortcut = DevComponents.DotNetBar.eShortcut.ShiftDel;
			this.cmdRemoveFromDBDelete.Text = "#Remove from DB and delete";
			this.cmdRemoveFromDBDelete.ToolBarText = "#Delete";
			this.cmdRemoveFromDBDelete.ToolTipC = "#Remove from DB and delete";
			// 
			// mitSetPartPriority
			// 
			this.mitSetPartPriority.BeginGroup = true;
			this.mitSetPartPriority.Command = this.cmdSetPartPriority;
			this.mitSetPartPriority.ImageFixedSize = new System.Drawing.Size(16, 16);
			this.mitSetPartPriority.ImageSmall = ((System.Drawing.Image)(resources.GetObject("mitSetPartPriority.ImageSmall")));
			this.langRes1.SetLRSable(this.mitSetPartPriority, AlleVia.Common.LRSOption.Necessary);
			this.mitSetPartPriority.Name = "mitSetPartPriority";
			this.mitSetPartPriority.Text = "#Set priority";
			// 
			// cmdSetPartPriority
			// 
			this.langRes1.SetLRSable(this.cmdSetPartPriority, AlleVia.Common.LRSOption.Necessary);
			this.cmdSetPartPriority.Name = "cmdSetPartPriority";
			this.cmdSetPartPriority.Text = "#Set priority";
			// 
			// mitPartAddCustomProp
			// 
			this.mitPartAddCustomProp.Command = this.cmdPartAddCustomProp;
			this.mitPartAddCustomProp.ImageFixedSize = new System.Drawing.Size(16, 16);
			this.mitPartAddCustomProp.ImageSmall = ((System.Drawing.Image)(resources.GetObject("mitPartAddCustomProp.ImageSmall")));
			this.langRes1.SetLRSable(this.mitPartAddCustomProp, AlleVia.Common.LRSOption.Necessary);
			this.mitPartAddCustomProp.Name = "mitPartAddCustomProp";
			this.mitPartAddCustomProp.Text = "#Add custom property";
			// 
			// cmdPartAddCustomProp
			// 
			this.langRes1.SetLRSable(this.cmdPartAddCustomProp, AlleVia.Common.LRSOption.Necessary);
			this.cmdPartAddCustomProp.Name = "cmdPartAddCustomProp";
			this.cmdPartAddCustomProp.Text = "#Add custom property";
			// 
			// ctrSTD
			// 
			this.ctrSTD.BackColor = System.Drawing.Color.Transparent;
			this.ctrSTD.Dock = System.Windows.Forms.DockStyle.Fill;
			this.ctrSTD.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
			this.ctrSTD.Location = new System.Drawing.Point(0, 0);
			this.langRes1.SetLRSable(this.ctrSTD, AlleVia.Common.LRSOption.Necessary);
			this.ctrSTD.Margin = new System.Windows.Forms.Padding(6);
			this.ctrSTD.Name = "ctrSTD";
			this.ctrSTD.Padding = new System.Windows.Forms.Padding(0, 2, 0, 0);
			this.ctrSTD.ShowFullPath = false;
			this.ctrSTD.Size = new System.Drawing.Size(1339, 570);
			this.ctrSTD.TabIndex = 0;
			this.ctrSTD.VersionBranchesMode = AlleVia.SMAP.Controls.CatViewer.VersionBranchesModeEnum.Standard;
			// 
			// cmdPriorities
			// 
			this.langRes1.SetLRSable(this.cmdPriorities, AlleVia.Common.LRSOption.Necessary);
			this.cmdPriorities.Name = "cmdPriorities";
			this.cmdPriorities.Text = "#Priorities";
			// 
			// ribbonMain
			// 
			this.ribbonMain.AutoExpand = false;
			this.ribbonMain.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))));
			this.ribbonMain.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.ribbonMain.CanCustomize = false;
			this.ribbonMain.CaptionVisible = true;
			this.ribbonMain.Controls.Add(this.rbpHome);
			this.ribbonMain.Controls.Add(this.rbpTools);
			this.ribbonMain.Controls.Add(this.rbpSettings);
			this.ribbonMain.Dock = System.Windows.Forms.DockStyle.Top;
			this.ribbonMain.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
			this.ribbonMain.ForeColor = System.Drawing.Color.Black;
			this.ribbonMain.Items.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.rtabHome,
            this.rtabTools,
            this.rtabSetting,
            this.mnuAppearance,
            this.btnAbout,
            this.btnHelp});
			this.ribbonMain.KeyTipsFont = new System.Drawing.Font("Tahoma", 7F);
			this.ribbonMain.Location = new System.Drawing.Point(5, 1);
			this.langRes1.SetLRSable(this.ribbonMain, AlleVia.Common.LRSOption.UseParentControl);
			this.ribbonMain.Margin = new System.Windows.Forms.Padding(4);
			this.ribbonMain.MinimumSize = new System.Drawing.Size(0, 148);
			this.ribbonMain.Name = "ribbonMain";
			this.ribbonMain.Size = new System.Drawing.Size(1339, 148);
			this.ribbonMain.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
			this.ribbonMain.SystemText.MaximizeRibbonText = "&Maximize the Ribbon";
			this.ribbonMain.SystemText.MinimizeRibbonText = "Mi&nimize the Ribbon";
			this.ribbonMain.SystemText.QatAddItemText = "&Add to Quick Access Toolbar";
			this.ribbonMain.SystemText.QatCustomizeMenuLabel = "<b>Customize Quick Access Toolbar</b>";
			this.ribbonMain.SystemText.QatCustomizeText = "&Customize Quick Access Toolbar...";
			this.ribbonMain.SystemText.QatDialogAddButton = "&Add >>";
			this.ribbonMain.SystemText.QatDialogCancelButton = "Cancel";
			this.ribbonMain.SystemText.QatDialogCaption = "Customize Quick Access Toolbar";
			this.ribbonMain.SystemText.QatDialogCategoriesLabel = "&Choose commands from:";
			this.ribbonMain.SystemText.QatDialogOkButton = "OK";
			this.ribbonMain.SystemText.QatDialogPlacementCheckbox = "&Place Quick Access Toolbar below the Ribbon";
			this.ribbonMain.SystemText.QatDialogRemoveButton = "&Remove";
			this.ribbonMain.SystemText.QatPlaceAboveRibbonText = "&Place Quick Access Toolbar above the Ribbon";
			this.ribbonMain.SystemText.QatPlaceBelowRibbonText = "&Place Quick Access Toolbar below the Ribbon";
			this.ribbonMain.SystemText.QatRemoveItemText = "&Remove from Quick Access Toolbar";
			this.ribbonMain.TabGroupHeight = 14;
			this.ribbonMain.TabIndex = 11;
			// 
			// rbpHome
			// 
			this.rbpHome.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
			this.rbpHome.Controls.Add(this.rbbSearch);
			this.rbpHome.Controls.Add(this.rbbView);
			this.rbpHome.Controls.Add(this.rbbAddParts);
			this.rbpHome.Controls.Add(this.rbbDatabase);
			this.rbpHome.Dock = System.Windows.Forms.DockStyle.Fill;
			this.rbpHome.Location = new System.Drawing.Point(0, 55);
			this.langRes1.SetLRSable(this.rbpHome, AlleVia.Common.LRSOption.Necessary);
			this.rbpHome.Margin = new System.Windows.Forms.Padding(4);
			this.rbpHome.Name = "rbpHome";
			this.rbpHome.Padding = new System.Windows.Forms.Padding(4, 0, 4, 2);
			this.rbpHome.Size = new System.Drawing.Size(1339, 93);
			this.rbpHome.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.rbpHome.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.rbpHome.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.rbpHome.TabIndex = 1;
			// 
			// rbbSearch
			// 
			this.rbbSearch.AutoOverflowEnabled = true;
			this.rbbSearch.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.rbbSearch.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.rbbSearch.ContainerControlProcessDialogKey = true;
			this.rbbSearch.Dock = System.Windows.Forms.DockStyle.Left;
			this.rbbSearch.DragDropSupport = true;
			this.rbbSearch.Items.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.lblSerach,
            this.findManager});
			this.rbbSearch.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical;
			this.rbbSearch.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F";
			this.rbbSearch.Location = new System.Drawing.Point(1010, 0);
			this.langRes1.SetLRSable(this.rbbSearch, AlleVia.Common.LRSOption.Necessary);
			this.rbbSearch.Margin = new System.Windows.Forms.Padding(4);
			this.rbbSearch.Name = "rbbSearch";
			this.rbbSearch.Size = new System.Drawing.Size(198, 91);
			this.rbbSearch.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
			this.rbbSearch.TabIndex = 8;
			this.rbbSearch.Text = "#Search";
			this.rbbSearch.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.rbbSearch.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			// 
			// findManager
			// 
			this.findManager.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.langRes1.SetLRSable(this.findManager, AlleVia.Common.LRSOption.Same);
			this.findManager.Name = "findManager";
			// 
			// lblSerach
			// 
			this.langRes1.SetLRSable(this.lblSerach, AlleVia.Common.LRSOption.Necessary);
			this.lblSerach.Name = "lblSerach";
			this.lblSerach.PaddingBottom = 8;
			this.lblSerach.PaddingLeft = 4;
			this.lblSerach.PaddingTop = 6;
			this.lblSerach.Text = "#Search for:";
			// 
			// rbbView
			// 
			this.rbbView.AutoOverflowEnabled = true;
			this.rbbView.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.rbbView.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.rbbView.ContainerControlProcessDialogKey = true;
			this.rbbView.Dock = System.Windows.Forms.DockStyle.Left;
			this.rbbView.DragDropSupport = true;
			this.rbbView.Items.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.lblShowItems,
            this.cmbShowItems});
			this.rbbView.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical;
			this.rbbView.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F";
			this.rbbView.Location = new System.Drawing.Point(850, 0);
			this.langRes1.SetLRSable(this.rbbView, AlleVia.Common.LRSOption.Necessary);
			this.rbbView.Margin = new System.Windows.Forms.Padding(4);
			this.rbbView.Name = "rbbView";
			this.rbbView.Size = new System.Drawing.Size(160, 91);
			this.rbbView.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
			this.rbbView.TabIndex = 7;
			this.rbbView.Text = "View";
			this.rbbView.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.rbbView.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			// 
			// lblShowItems
			// 
			this.langRes1.SetLRSable(this.lblShowItems, AlleVia.Common.LRSOption.Necessary);
			this.lblShowItems.Name = "lblShowItems";
			this.lblShowItems.PaddingBottom = 8;
			this.lblShowItems.PaddingLeft = 4;
			this.lblShowItems.PaddingTop = 6;
			this.lblShowItems.Text = "Show items:";
			// 
			// cmbShowItems
			// 
			this.cmbShowItems.ComboWidth = 150;
			this.cmbShowItems.DropDownHeight = 106;
			this.cmbShowItems.ItemHeight = 19;
			this.cmbShowItems.KeyTips = "E";
			this.langRes1.SetLRSable(this.cmbShowItems, AlleVia.Common.LRSOption.UseParentControl);
			this.cmbShowItems.Name = "cmbShowItems";
			// 
			// rbbAddParts
			// 
			this.rbbAddParts.AutoOverflowEnabled = true;
			this.rbbAddParts.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.rbbAddParts.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.rbbAddParts.ContainerControlProcessDialogKey = true;
			this.rbbAddParts.Dock = System.Windows.Forms.DockStyle.Left;
			this.rbbAddParts.DragDropSupport = true;
			this.rbbAddParts.ImageSize = DevComponents.DotNetBar.eBarImageSize.Medium;
			this.rbbAddParts.Items.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.btnAddPart,
            this.btnAddParts,
            this.itemContainer3,
            this.btnSmartInstaller});
			this.rbbAddParts.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F";
			this.rbbAddParts.Location = new System.Drawing.Point(513, 0);
			this.langRes1.SetLRSable(this.rbbAddParts, AlleVia.Common.LRSOption.Necessary);
			this.rbbAddParts.Margin = new System.Windows.Forms.Padding(4);
			this.rbbAddParts.Name = "rbbAddParts";
			this.rbbAddParts.Size = new System.Drawing.Size(337, 91);
			this.rbbAddParts.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
			this.rbbAddParts.TabIndex = 3;
			this.rbbAddParts.Text = "#Add Parts";
			this.rbbAddParts.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.rbbAddParts.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			// 
			// btnAddPart
			// 
			this.btnAddPart.Command = this.cmdAddPart;
			this.btnAddPart.Icon = ((System.Drawing.Icon)(resources.GetObject("btnAddPart.Icon")));
			this.btnAddPart.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.Medium;
			this.btnAddPart.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
			this.langRes1.SetLRSable(this.btnAddPart, AlleVia.Common.LRSOption.Necessary);
			this.btnAddPart.Name = "btnAddPart";
			this.btnAddPart.SubItemsExpandWidth = 14;
			this.btnAddPart.Text = "#Add Part";
			// 
			// cmdAddPart
			// 
			this.langRes1.SetLRSable(this.cmdAddPart, AlleVia.Common.LRSOption.Necessary);
			this.cmdAddPart.Name = "cmdAddPart";
			this.cmdAddPart.Shortcut = DevComponents.DotNetBar.eShortcut.CtrlA;
			this.cmdAddPart.Text = "#Add Part";
			// 
			// btnAddParts
			// 
			this.btnAddParts.Command = this.cmdAddParts;
			this.btnAddParts.Icon = ((System.Drawing.Icon)(resources.GetObject("btnAddParts.Icon")));
			this.btnAddParts.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.Medium;
			this.btnAddParts.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
			this.langRes1.SetLRSable(this.btnAddParts, AlleVia.Common.LRSOption.Necessary);
			this.btnAddParts.Name = "btnAddParts";
			this.btnAddParts.SubItemsExpandWidth = 14;
			this.btnAddParts.Text = "#Add Parts";
			// 
			// cmdAddParts
			// 
			this.langRes1.SetLRSable(this.cmdAddParts, AlleVia.Common.LRSOption.Necessary);
			this.cmdAddParts.Name = "cmdAddParts";
			this.cmdAddParts.Shortcut = DevComponents.DotNetBar.eShortcut.CtrlP;
			this.cmdAddParts.Text = "#Add Parts";
			// 
			// itemContainer3
			// 
			this.itemContainer3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.itemContainer3.EqualItemSize = true;
			this.itemContainer3.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical;
			this.langRes1.SetLRSable(this.itemContainer3, AlleVia.Common.LRSOption.Necessary);
			this.itemContainer3.Name = "itemContainer3";
			this.itemContainer3.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.btnAddFromLibs,
            this.btnSPAssistant});
			this.itemContainer3.TitleMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.itemContainer3.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			// 
			// btnAddFromLibs
			// 
			this.btnAddFromLibs.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
			this.btnAddFromLibs.CanCustomize = false;
			this.btnAddFromLibs.Command = this.cmdAddFromLibs;
			this.btnAddFromLibs.Icon = ((System.Drawing.Icon)(resources.GetObject("btnAddFromLibs.Icon")));
			this.btnAddFromLibs.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.Default;
			this.langRes1.SetLRSable(this.btnAddFromLibs, AlleVia.Common.LRSOption.Necessary);
			this.btnAddFromLibs.Name = "btnAddFromLibs";
			this.btnAddFromLibs.SubItemsExpandWidth = 14;
			this.btnAddFromLibs.Text = "#Add Parts from Libraries";
			// 
			// cmdAddFromLibs
			// 
			this.langRes1.SetLRSable(this.cmdAddFromLibs, AlleVia.Common.LRSOption.Necessary);
			this.cmdAddFromLibs.Name = "cmdAddFromLibs";
			this.cmdAddFromLibs.Text = "#Add Parts from Libraries";
			// 
			// btnSPAssistant
			// 
			this.btnSPAssistant.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
			this.btnSPAssistant.CanCustomize = false;
			this.btnSPAssistant.Command = this.cmdSPAssistant;
			this.btnSPAssistant.Icon = ((System.Drawing.Icon)(resources.GetObject("btnSPAssistant.Icon")));
			this.btnSPAssistant.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.Default;
			this.langRes1.SetLRSable(this.btnSPAssistant, AlleVia.Common.LRSOption.Necessary);
			this.btnSPAssistant.Name = "btnSPAssistant";
			this.btnSPAssistant.SubItemsExpandWidth = 14;
			this.btnSPAssistant.Text = "#StdParts Assistant";
			// 
			// cmdSPAssistant
			// 
			this.langRes1.SetLRSable(this.cmdSPAssistant, AlleVia.Common.LRSOption.Necessary);
			this.cmdSPAssistant.Name = "cmdSPAssistant";
			this.cmdSPAssistant.Text = "#StdParts Assistant";
			// 
			// btnSmartInstaller
			// 
			this.btnSmartInstaller.Command = this.cmdSmartInstaller;
			this.btnSmartInstaller.Icon = ((System.Drawing.Icon)(resources.GetObject("btnSmartInstaller.Icon")));
			this.btnSmartInstaller.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.Medium;
			this.btnSmartInstaller.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
			this.langRes1.SetLRSable(this.btnSmartInstaller, AlleVia.Common.LRSOption.Necessary);
			this.btnSmartInstaller.Name = "btnSmartInstaller";
			this.btnSmartInstaller.SubItemsExpandWidth = 14;
			this.btnSmartInstaller.Text = "#Smart Installer";
			this.btnSmartInstaller.Visible = false;
			// 
			// cmdSmartInstaller
			// 
			this.langRes1.SetLRSable(this.cmdSmartInstaller, AlleVia.Common.LRSOption.Necessary);
			this.cmdSmartInstaller.Name = "cmdSmartInstaller";
			this.cmdSmartInstaller.Text = "#Smart Installer";
			// 
			// rbbDatabase
			// 
			this.rbbDatabase.AutoOverflowEnabled = true;
			this.rbbDatabase.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.rbbDatabase.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.rbbDatabase.ContainerControlProcessDialogKey = true;
			this.rbbDatabase.Dock = System.Windows.Forms.DockStyle.Left;
			this.rbbDatabase.DragDropSupport = true;
			this.rbbDatabase.Items.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.btnDBManager,
            this.btnUpdateDB,
            this.btnUpgradeDatabase,
            this.btnCompactDB,
            this.btnMigrateDB,
            this.btnChangePaths,
            this.btnMigrateToTC});
			this.rbbDatabase.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F";
			this.rbbDatabase.Location = new System.Drawing.Point(4, 0);
			this.langRes1.SetLRSable(this.rbbDatabase, AlleVia.Common.LRSOption.Necessary);
			this.rbbDatabase.Margin = new System.Windows.Forms.Padding(4);
			this.rbbDatabase.Name = "rbbDatabase";
			this.rbbDatabase.Size = new System.Drawing.Size(509, 91);
			this.rbbDatabase.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
			this.rbbDatabase.TabIndex = 0;
			this.rbbDatabase.Text = "#Database";
			this.rbbDatabase.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.rbbDatabase.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			// 
			// btnDBManager
			// 
			this.btnDBManager.Command = this.cmdDBManager;
			this.btnDBManager.Icon = ((System.Drawing.Icon)(resources.GetObject("btnDBManager.Icon")));
			this.btnDBManager.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.Medium;
			this.btnDBManager.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
			this.langRes1.SetLRSable(this.btnDBManager, AlleVia.Common.LRSOption.Necessary);
			this.btnDBManager.Name = "btnDBManager";
			this.btnDBManager.SubItemsExpandWidth = 14;
			this.btnDBManager.Text = "#DB Manager";
			// 
			// cmdDBManager
			// 
			this.langRes1.SetLRSable(this.cmdDBManager, AlleVia.Common.LRSOption.Necessary);
			this.cmdDBManager.Name = "cmdDBManager";
			this.cmdDBManager.Shortcut = DevComponents.DotNetBar.eShortcut.CtrlD;
			this.cmdDBManager.Text = "#DB Manager";
			// 
			// btnUpdateDB
			// 
			this.btnUpdateDB.Command = this.cmdUpdateDB;
			this.btnUpdateDB.Icon = ((System.Drawing.Icon)(resources.GetObject("btnUpdateDB.Icon")));
			this.btnUpdateDB.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.Medium;
			this.btnUpdateDB.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
			this.langRes1.SetLRSable(this.btnUpdateDB, AlleVia.Common.LRSOption.Necessary);
			this.btnUpdateDB.Name = "btnUpdateDB";
			this.btnUpdateDB.RibbonWordWrap = false;
			this.btnUpdateDB.SubItemsExpandWidth = 14;
			this.btnUpdateDB.Text = "#Update DB";
			// 
			// cmdUpdateDB
			// 
			this.langRes1.SetLRSable(this.cmdUpdateDB, AlleVia.Common.LRSOption.Necessary);
			this.cmdUpdateDB.Name = "cmdUpdateDB";
			this.cmdUpdateDB.Shortcut = DevComponents.DotNetBar.eShortcut.F5;
			this.cmdUpdateDB.Text = "#Update DB";
			// 
			// btnUpgradeDatabase
			// 
			this.btnUpgradeDatabase.Command = this.cmdUpgradeDatabase;
			this.btnUpgradeDatabase.Icon = ((System.Drawing.Icon)(resources.GetObject("btnUpgradeDatabase.Icon")));
			this.btnUpgradeDatabase.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.Medium;
			this.btnUpgradeDatabase.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
			this.langRes1.SetLRSable(this.btnUpgradeDatabase, AlleVia.Common.LRSOption.Necessary);
			this.btnUpgradeDatabase.Name = "btnUpgradeDatabase";
			this.btnUpgradeDatabase.SubItemsExpandWidth = 14;
			this.btnUpgradeDatabase.Text = "#Upgrade";
			// 
			// btnCompactDB
			// 
			this.btnCompactDB.Command = this.cmdCompactDB;
			this.btnCompactDB.Icon = ((System.Drawing.Icon)(resources.GetObject("btnCompactDB.Icon")));
			this.btnCompactDB.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.Medium;
			this.btnCompactDB.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
			this.langRes1.SetLRSable(this.btnCompactDB, AlleVia.Common.LRSOption.Necessary);
			this.btnCompactDB.Name = "btnCompactDB";
			this.btnCompactDB.SubItemsExpandWidth = 14;
			this.btnCompactDB.Text = "#Compact DB";
			// 
			// cmdCompactDB
			// 
			this.langRes1.SetLRSable(this.cmdCompactDB, AlleVia.Common.LRSOption.Necessary);
			this.cmdCompactDB.Name = "cmdCompactDB";
			this.cmdCompactDB.Text = "#Compact DB";
			// 
			// btnMigrateDB
			// 
			this.btnMigrateDB.Command = this.cmdMigrateDB;
			this.btnMigrateDB.Icon = ((System.Drawing.Icon)(resources.GetObject("btnMigrateDB.Icon")));
			this.btnMigrateDB.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.Medium;
			this.btnMigrateDB.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
			this.langRes1.SetLRSable(this.btnMigrateDB, AlleVia.Common.LRSOption.Necessary);
			this.btnMigrateDB.Name = "btnMigrateDB";
			this.btnMigrateDB.SubItemsExpandWidth = 14;
			this.btnMigrateDB.Text = "#Migrate DB";
			this.btnMigrateDB.Visible = false;
			// 
			// cmdMigrateDB
			// 
			this.langRes1.SetLRSable(this.cmdMigrateDB, AlleVia.Common.LRSOption.Necessary);
			this.cmdMigrateDB.Name = "cmdMigrateDB";
			this.cmdMigrateDB.Text = "#Migrate DB";
			// 
			// btnChangePaths
			// 
			this.btnChangePaths.Command = this.cmdChangePaths;
			this.btnChangePaths.Icon = ((System.Drawing.Icon)(resources.GetObject("btnChangePaths.Icon")));
			this.btnChangePaths.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.Medium;
			this.btnChangePaths.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
			this.langRes1.SetLRSable(this.btnChangePaths, AlleVia.Common.LRSOption.Necessary);
			this.btnChangePaths.Name = "btnChangePaths";
			this.btnChangePaths.SubItemsExpandWidth = 14;
			this.btnChangePaths.Text = "#Change Paths";
			// 
			// cmdChangePaths
			// 
			this.langRes1.SetLRSable(this.cmdChangePaths, AlleVia.Common.LRSOption.Necessary);
			this.cmdChangePaths.Name = "cmdChangePaths";
			this.cmdChangePaths.Text = "#Change Paths";
			// 
			// btnMigrateToTC
			// 
			this.btnMigrateToTC.Command = this.cmdMigrateToTC;
			this.btnMigrateToTC.Icon = ((System.Drawing.Icon)(resources.GetObject("btnMigrateToTC.Icon")));
			this.btnMigrateToTC.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.Medium;
			this.btnMigrateToTC.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
			this.langRes1.SetLRSable(this.btnMigrateToTC, AlleVia.Common.LRSOption.Necessary);
			this.btnMigrateToTC.Name = "btnMigrateToTC";
			this.btnMigrateToTC.SubItemsExpandWidth = 14;
			this.btnMigrateToTC.Text = "Migrate to TeamCenter";
			this.btnMigrateToTC.Visible = false;
			// 
			// cmdMigrateToTC
			// 
			this.langRes1.SetLRSable(this.cmdMigrateToTC, AlleVia.Common.LRSOption.Necessary);
			this.cmdMigrateToTC.Name = "cmdMigrateToTC";
			this.cmdMigrateToTC.Text = "#Migrate to TeamCenter";
			this.cmdMigrateToTC.Executed += new System.EventHandler(this.cmdMigrateToTC_Executed);
			// 
			// rbpSettings
			// 
			this.rbpSettings.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
			this.rbpSettings.Controls.Add(this.rbbCategoryView);
			this.rbpSettings.Controls.Add(this.rbbSettings);
			this.rbpSettings.Dock = System.Windows.Forms.DockStyle.Fill;
			this.rbpSettings.Location = new System.Drawing.Point(0, 55);
			this.langRes1.SetLRSable(this.rbpSettings, AlleVia.Common.LRSOption.Necessary);
			this.rbpSettings.Margin = new System.Windows.Forms.Padding(4);
			this.rbpSettings.Name = "rbpSettings";
			this.rbpSettings.Padding = new System.Windows.Forms.Padding(4, 0, 4, 2);
			this.rbpSettings.Size = new System.Drawing.Size(1339, 93);
			this.rbpSettings.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.rbpSettings.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.rbpSettings.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.rbpSettings.TabIndex = 3;
			this.rbpSettings.Visible = false;
			// 
			// rbbCategoryView
			// 
			this.rbbCategoryView.AutoOverflowEnabled = true;
			this.rbbCategoryView.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.rbbCategoryView.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.rbbCategoryView.ContainerControlProcessDialogKey = true;
			this.rbbCategoryView.Dock = System.Windows.Forms.DockStyle.Left;
			this.rbbCategoryView.DragDropSupport = true;
			this.rbbCategoryView.Items.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.catViewerSettings});
			this.rbbCategoryView.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F";
			this.rbbCategoryView.Location = new System.Drawing.Point(306, 0);
			this.langRes1.SetLRSable(this.rbbCategoryView, AlleVia.Common.LRSOption.Necessary);
			this.rbbCategoryView.Margin = new System.Windows.Forms.Padding(4);
			this.rbbCategoryView.Name = "rbbCategoryView";
			this.rbbCategoryView.Size = new System.Drawing.Size(218, 91);
			this.rbbCategoryView.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
			this.rbbCategoryView.TabIndex = 7;
			this.rbbCategoryView.Text = "Category view";
			this.rbbCategoryView.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.rbbCategoryView.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			// 
			// catViewerSettings
			// 
			this.catViewerSettings.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.langRes1.SetLRSable(this.catViewerSettings, AlleVia.Common.LRSOption.Same);
			this.catViewerSettings.Name = "catViewerSettings";
			// 
			// rbbSettings
			// 
			this.rbbSettings.AutoOverflowEnabled = true;
			this.rbbSettings.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.rbbSettings.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.rbbSettings.ContainerControlProcessDialogKey = true;
			this.rbbSettings.Dock = System.Windows.Forms.DockStyle.Left;
			this.rbbSettings.DragDropSupport = true;
			this.rbbSettings.Items.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.btnSelectedProperties,
            this.btnPriorities,
            this.itemContainer5});
			this.rbbSettings.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F";
			this.rbbSettings.Location = new System.Drawing.Point(4, 0);
			this.langRes1.SetLRSable(this.rbbSettings, AlleVia.Common.LRSOption.Necessary);
			this.rbbSettings.Margin = new System.Windows.Forms.Padding(4);
			this.rbbSettings.Name = "rbbSettings";
			this.rbbSettings.Size = new System.Drawing.Size(302, 91);
			this.rbbSettings.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
			this.rbbSettings.TabIndex = 0;
			this.rbbSettings.Text = "Settings";
			this.rbbSettings.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.rbbSettings.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			// 
			// btnSelectedProperties
			// 
			this.btnSelectedProperties.Command = this.cmdSelectedProperties;
			this.btnSelectedProperties.Icon = ((System.Drawing.Icon)(resources.GetObject("btnSelectedProperties.Icon")));
			this.btnSelectedProperties.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.Medium;
			this.btnSelectedProperties.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
			this.langRes1.SetLRSable(this.btnSelectedProperties, AlleVia.Common.LRSOption.Necessary);
			this.btnSelectedProperties.Name = "btnSelectedProperties";
			this.btnSelectedProperties.SubItemsExpandWidth = 14;
			this.btnSelectedProperties.Text = "#Selected properties";
			// 
			// cmdSelectedProperties
			// 
			this.langRes1.SetLRSable(this.cmdSelectedProperties, AlleVia.Common.LRSOption.Necessary);
			this.cmdSelectedProperties.Name = "cmdSelectedProperties";
			this.cmdSelectedProperties.Text = "#Selected properties";
			// 
			// btnPriorities
			// 
			this.btnPriorities.Command = this.cmdPriorities;
			this.btnPriorities.Icon = ((System.Drawing.Icon)(resources.GetObject("btnPriorities.Icon")));
			this.btnPriorities.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.Medium;
			this.btnPriorities.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
			this.langRes1.SetLRSable(this.btnPriorities, AlleVia.Common.LRSOption.Necessary);
			this.btnPriorities.Name = "btnPriorities";
			this.btnPriorities.SubItemsExpandWidth = 14;
			this.btnPriorities.Text = "#Priorities";
			// 
			// itemContainer5
			// 
			this.itemContainer5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.itemContainer5.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical;
			this.langRes1.SetLRSable(this.itemContainer5, AlleVia.Common.LRSOption.Necessary);
			this.itemContainer5.Name = "itemContainer5";
			this.itemContainer5.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.btnLogFile,
            this.chkReadSEInfo});
			this.itemContainer5.TitleMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.itemContainer5.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			// 
			// btnLogFile
			// 
			this.btnLogFile.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
			this.btnLogFile.Command = this.cmdLogFile;
			this.btnLogFile.Icon = ((System.Drawing.Icon)(resources.GetObject("btnLogFile.Icon")));
			this.btnLogFile.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.Default;
			this.langRes1.SetLRSable(this.btnLogFile, AlleVia.Common.LRSOption.Necessary);
			this.btnLogFile.Name = "btnLogFile";
			this.btnLogFile.SubItemsExpandWidth = 14;
			this.btnLogFile.Text = "#Log file";
			// 
			// cmdLogFile
			// 
			this.langRes1.SetLRSable(this.cmdLogFile, AlleVia.Common.LRSOption.Necessary);
			this.cmdLogFile.Name = "cmdLogFile";
			this.cmdLogFile.Text = "#Log file";
			// 
			// chkReadSEInfo
			// 
			this.chkReadSEInfo.CheckSignSize = new System.Drawing.Size(14, 14);
			this.langRes1.SetLRSable(this.chkReadSEInfo, AlleVia.Common.LRSOption.Necessary);
			this.chkReadSEInfo.Name = "chkReadSEInfo";
			this.chkReadSEInfo.Text = "#Read SolidEdge info";
			this.chkReadSEInfo.Visible = false;
			this.chkReadSEInfo.CheckedChanged += new DevComponents.DotNetBar.CheckBoxChangeEventHandler(this.chkReadSEInfo_CheckedChanged);
			// 
			// rbpTools
			// 
			this.rbpTools.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
			this.rbpTools.Controls.Add(this.rbbPart);
			this.rbpTools.Controls.Add(this.rbbCategory);
			this.rbpTools.Dock = System.Windows.Forms.DockStyle.Fill;
			this.rbpTools.Location = new System.Drawing.Point(0, 55);
			this.langRes1.SetLRSable(this.rbpTools, AlleVia.Common.LRSOption.Necessary);
			this.rbpTools.Margin = new System.Windows.Forms.Padding(4);
			this.rbpTools.Name = "rbpTools";
			this.rbpTools.Padding = new System.Windows.Forms.Padding(4, 0, 4, 2);
			this.rbpTools.Size = new System.Drawing.Size(1339, 93);
			this.rbpTools.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.rbpTools.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.rbpTools.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.rbpTools.TabIndex = 2;
			this.rbpTools.Visible = false;
			// 
			// rbbPart
			// 
			this.rbbPart.AutoOverflowEnabled = true;
			this.rbbPart.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.rbbPart.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.rbbPart.ContainerControlProcessDialogKey = true;
			this.rbbPart.Dock = System.Windows.Forms.DockStyle.Left;
			this.rbbPart.DragDropSupport = true;
			this.rbbPart.Items.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.btnEditFileProperties,
            this.btnLaunchPartEditor,
            this.btnExtendParts,
            this.btnOpenPart,
            this.btnGeneratePart,
            this.btnUpdate,
            this.btnRemoveFromDB,
            this.btnRemoveFromDBDelete,
            this.btnPartAddCustomProp,
            this.btnSetPartPriority});
			this.rbbPart.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F";
			this.rbbPart.Location = new System.Drawing.Point(448, 0);
			this.langRes1.SetLRSable(this.rbbPart, AlleVia.Common.LRSOption.Necessary);
			this.rbbPart.Margin = new System.Windows.Forms.Padding(4);
			this.rbbPart.Name = "rbbPart";
			this.rbbPart.Size = new System.Drawing.Size(681, 91);
			this.rbbPart.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
			this.rbbPart.TabIndex = 1;
			this.rbbPart.Text = "#Part";
			this.rbbPart.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.rbbPart.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			// 
			// btnEditFileProperties
			// 
			this.btnEditFileProperties.Command = this.cmdEditFileProperties;
			this.btnEditFileProperties.Icon = ((System.Drawing.Icon)(resources.GetObject("btnEditFileProperties.Icon")));
			this.btnEditFileProperties.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.Medium;
			this.btnEditFileProperties.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
			this.langRes1.SetLRSable(this.btnEditFileProperties, AlleVia.Common.LRSOption.Necessary);
			this.btnEditFileProperties.Name = "btnEditFileProperties";
			this.btnEditFileProperties.SubItemsExpandWidth = 14;
			this.btnEditFileProperties.Text = "#Edit file properties";
			// 
			// btnLaunchPartEditor
			// 
			this.btnLaunchPartEditor.Command = this.cmdLaunchPartEditor;
			this.btnLaunchPartEditor.Icon = ((System.Drawing.Icon)(resources.GetObject("btnLaunchPartEditor.Icon")));
			this.btnLaunchPartEditor.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.Medium;
			this.btnLaunchPartEditor.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
			this.langRes1.SetLRSable(this.btnLaunchPartEditor, AlleVia.Common.LRSOption.Necessary);
			this.btnLaunchPartEditor.Name = "btnLaunchPartEditor";
			this.btnLaunchPartEditor.SubItemsExpandWidth = 14;
			this.btnLaunchPartEditor.Text = "#Launch PartEditor";
			// 
			// btnExtendParts
			// 
			this.btnExtendParts.Command = this.cmdExtendParts;
			this.btnExtendParts.Icon = ((System.Drawing.Icon)(resources.GetObject("btnExtendParts.Icon")));
			this.btnExtendParts.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.Medium;
			this.btnExtendParts.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
			this.langRes1.SetLRSable(this.btnExtendParts, AlleVia.Common.LRSOption.Necessary);
			this.btnExtendParts.Name = "btnExtendParts";
			this.btnExtendParts.SubItemsExpandWidth = 14;
			this.btnExtendParts.Text = "#Extend parts";
			// 
			// btnOpenPart
			// 
			this.btnOpenPart.Command = this.cmdOpenPart;
			this.btnOpenPart.Icon = ((System.Drawing.Icon)(resources.GetObject("btnOpenPart.Icon")));
			this.btnOpenPart.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.Medium;
			this.btnOpenPart.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
			this.langRes1.SetLRSable(this.btnOpenPart, AlleVia.Common.LRSOption.Necessary);
			this.btnOpenPart.Name = "btnOpenPart";
			this.btnOpenPart.SubItemsExpandWidth = 14;
			this.btnOpenPart.Text = "#Open part";
			// 
			// btnGeneratePart
			// 
			this.btnGeneratePart.Command = this.cmdGeneratePart;
			this.btnGeneratePart.Icon = ((System.Drawing.Icon)(resources.GetObject("btnGeneratePart.Icon")));
			this.btnGeneratePart.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.Medium;
			this.btnGeneratePart.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
			this.langRes1.SetLRSable(this.btnGeneratePart, AlleVia.Common.LRSOption.Necessary);
			this.btnGeneratePart.Name = "btnGeneratePart";
			this.btnGeneratePart.SubItemsExpandWidth = 14;
			this.btnGeneratePart.Text = "#Generate";
			// 
			// btnUpdate
			// 
			this.btnUpdate.Command = this.cmdUpdate;
			this.btnUpdate.Icon = ((System.Drawing.Icon)(resources.GetObject("btnUpdate.Icon")));
			this.btnUpdate.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.Medium;
			this.btnUpdate.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
			this.langRes1.SetLRSable(this.btnUpdate, AlleVia.Common.LRSOption.Necessary);
			this.btnUpdate.Name = "btnUpdate";
			this.btnUpdate.SubItemsExpandWidth = 14;
			this.btnUpdate.Text = "#Update";
			// 
			// btnRemoveFromDB
			// 
			this.btnRemoveFromDB.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
			this.btnRemoveFromDB.Command = this.cmdRemoveFromDB;
			this.btnRemoveFromDB.Icon = ((System.Drawing.Icon)(resources.GetObject("btnRemoveFromDB.Icon")));
			this.btnRemoveFromDB.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.Medium;
			this.btnRemoveFromDB.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
			this.langRes1.SetLRSable(this.btnRemoveFromDB, AlleVia.Common.LRSOption.Necessary);
			this.btnRemoveFromDB.Name = "btnRemoveFromDB";
			this.btnRemoveFromDB.SubItemsExpandWidth = 14;
			this.btnRemoveFromDB.Text = "#Remove from DB";
			// 
			// btnRemoveFromDBDelete
			// 
			this.btnRemoveFromDBDelete.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
			this.btnRemoveFromDBDelete.Command = this.cmdRemoveFromDBDelete;
			this.btnRemoveFromDBDelete.Icon = ((System.Drawing.Icon)(resources.GetObject("btnRemoveFromDBDelete.Icon")));
			this.btnRemoveFromDBDelete.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.Medium;
			this.btnRemoveFromDBDelete.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
			this.langRes1.SetLRSable(this.btnRemoveFromDBDelete, AlleVia.Common.LRSOption.Necessary);
			this.btnRemoveFromDBDelete.Name = "btnRemoveFromDBDelete";
			this.btnRemoveFromDBDelete.SubItemsExpandWidth = 14;
			this.btnRemoveFromDBDelete.Text = "Delete";
			this.btnRemoveFromDBDelete.Tooltip = "#Remove from DB and delete";
			// 
			// btnPartAddCustomProp
			// 
			this.btnPartAddCustomProp.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
			this.btnPartAddCustomProp.Command = this.cmdPartAddCustomProp;
			this.btnPartAddCustomProp.Icon = ((System.Drawing.Icon)(resources.GetObject("btnPartAddCustomProp.Icon")));
			this.btnPartAddCustomProp.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.Medium;
			this.btnPartAddCustomProp.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
			this.langRes1.SetLRSable(this.btnPartAddCustomProp, AlleVia.Common.LRSOption.Necessary);
			this.btnPartAddCustomProp.Name = "btnPartAddCustomProp";
			this.btnPartAddCustomProp.SubItemsExpandWidth = 14;
			this.btnPartAddCustomProp.Text = "#Add custom property";
			this.btnPartAddCustomProp.Visible = false;
			// 
			// btnSetPartPriority
			// 
			this.btnSetPartPriority.AutoExpandOnClick = true;
			this.btnSetPartPriority.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
			this.btnSetPartPriority.Command = this.cmdSetPartPriority;
			this.btnSetPartPriority.Icon = ((System.Drawing.Icon)(resources.GetObject("btnSetPartPriority.Icon")));
			this.btnSetPartPriority.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.Medium;
			this.btnSetPartPriority.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
			this.langRes1.SetLRSable(this.btnSetPartPriority, AlleVia.Common.LRSOption.Necessary);
			this.btnSetPartPriority.Name = "btnSetPartPriority";
			this.btnSetPartPriority.PopupSide = DevComponents.DotNetBar.ePopupSide.Bottom;
			this.btnSetPartPriority.SubItemsExpandWidth = 14;
			this.btnSetPartPriority.Text = "#Set priority";
			// 
			// rbbCategory
			// 
			this.rbbCategory.AutoOverflowEnabled = true;
			this.rbbCategory.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.rbbCategory.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.rbbCategory.ContainerControlProcessDialogKey = true;
			this.rbbCategory.Dock = System.Windows.Forms.DockStyle.Left;
			this.rbbCategory.DragDropSupport = true;
			this.rbbCategory.Items.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.btnCategoryGenerate,
            this.btnCategoryGenerateAll,
            this.btnCategoryDelete,
            this.btnCategoryAddCutomProp,
            this.btnRenameVersion,
            this.btnCategorySetPriority});
			this.rbbCategory.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F";
			this.rbbCategory.Location = new System.Drawing.Point(4, 0);
			this.langRes1.SetLRSable(this.rbbCategory, AlleVia.Common.LRSOption.Necessary);
			this.rbbCategory.Margin = new System.Windows.Forms.Padding(4);
			this.rbbCategory.Name = "rbbCategory";
			this.rbbCategory.Size = new System.Drawing.Size(444, 91);
			this.rbbCategory.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
			this.rbbCategory.TabIndex = 0;
			this.rbbCategory.Text = "#Category";
			this.rbbCategory.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.rbbCategory.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			// 
			// btnCategoryGenerate
			// 
			this.btnCategoryGenerate.Command = this.cmdCategoryGenerate;
			this.btnCategoryGenerate.Icon = ((System.Drawing.Icon)(resources.GetObject("btnCategoryGenerate.Icon")));
			this.btnCategoryGenerate.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.Medium;
			this.btnCategoryGenerate.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
			this.langRes1.SetLRSable(this.btnCategoryGenerate, AlleVia.Common.LRSOption.Necessary);
			this.btnCategoryGenerate.Name = "btnCategoryGenerate";
			this.btnCategoryGenerate.SubItemsExpandWidth = 14;
			this.btnCategoryGenerate.Text = "#Generate";
			// 
			// btnCategoryGenerateAll
			// 
			this.btnCategoryGenerateAll.Command = this.cmdCategoryGenerateAll;
			this.btnCategoryGenerateAll.Icon = ((System.Drawing.Icon)(resources.GetObject("btnCategoryGenerateAll.Icon")));
			this.btnCategoryGenerateAll.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.Medium;
			this.btnCategoryGenerateAll.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
			this.langRes1.SetLRSable(this.btnCategoryGenerateAll, AlleVia.Common.LRSOption.Necessary);
			this.btnCategoryGenerateAll.Name = "btnCategoryGenerateAll";
			this.btnCategoryGenerateAll.SubItemsExpandWidth = 14;
			this.btnCategoryGenerateAll.Text = "#Generate All";
			// 
			// btnCategoryDelete
			// 
			this.btnCategoryDelete.Command = this.cmdCategoryDelete;
			this.btnCategoryDelete.Icon = ((System.Drawing.Icon)(resources.GetObject("btnCategoryDelete.Icon")));
			this.btnCategoryDelete.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.Medium;
			this.btnCategoryDelete.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
			this.langRes1.SetLRSable(this.btnCategoryDelete, AlleVia.Common.LRSOption.Necessary);
			this.btnCategoryDelete.Name = "btnCategoryDelete";
			this.btnCategoryDelete.SubItemsExpandWidth = 14;
			this.btnCategoryDelete.Text = "#Delete";
			// 
			// btnCategoryAddCutomProp
			// 
			this.btnCategoryAddCutomProp.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
			this.btnCategoryAddCutomProp.Command = this.cmdCategoryAddCutomProp;
			this.btnCategoryAddCutomProp.Icon = ((System.Drawing.Icon)(resources.GetObject("btnCategoryAddCutomProp.Icon")));
			this.btnCategoryAddCutomProp.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.Medium;
			this.btnCategoryAddCutomProp.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
			this.langRes1.SetLRSable(this.btnCategoryAddCutomProp, AlleVia.Common.LRSOption.Necessary);
			this.btnCategoryAddCutomProp.Name = "btnCategoryAddCutomProp";
			this.btnCategoryAddCutomProp.SubItemsExpandWidth = 14;
			this.btnCategoryAddCutomProp.Text = "#Add Custom Property";
			// 
			// btnRenameVersion
			// 
			this.btnRenameVersion.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
			this.btnRenameVersion.Command = this.cmdRenameVersion;
			this.btnRenameVersion.Icon = ((System.Drawing.Icon)(resources.GetObject("btnRenameVersion.Icon")));
			this.btnRenameVersion.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.Medium;
			this.btnRenameVersion.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
			this.langRes1.SetLRSable(this.btnRenameVersion, AlleVia.Common.LRSOption.Necessary);
			this.btnRenameVersion.Name = "btnRenameVersion";
			this.btnRenameVersion.SubItemsExpandWidth = 14;
			this.btnRenameVersion.Text = "#Rename version";
			// 
			// btnCategorySetPriority
			// 
			this.btnCategorySetPriority.AutoExpandOnClick = true;
			this.btnCategorySetPriority.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
			this.btnCategorySetPriority.Command = this.cmdCategorySetPriority;
			this.btnCategorySetPriority.Icon = ((System.Drawing.Icon)(resources.GetObject("btnCategorySetPriority.Icon")));
			this.btnCategorySetPriority.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.Medium;
			this.btnCategorySetPriority.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top;
			this.langRes1.SetLRSable(this.btnCategorySetPriority, AlleVia.Common.LRSOption.Necessary);
			this.btnCategorySetPriority.Name = "btnCategorySetPriority";
			this.btnCategorySetPriority.PopupSide = DevComponents.DotNetBar.ePopupSide.Bottom;
			this.btnCategorySetPriority.SubItemsExpandWidth = 14;
			this.btnCategorySetPriority.Text = "#Set Priority";
			// 
			// rtabHome
			// 
			this.rtabHome.Checked = true;
			this.langRes1.SetLRSable(this.rtabHome, AlleVia.Common.LRSOption.Necessary);
			this.rtabHome.Name = "rtabHome";
			this.rtabHome.Panel = this.rbpHome;
			this.rtabHome.Text = "#Home";
			// 
			// rtabTools
			// 
			this.langRes1.SetLRSable(this.rtabTools, AlleVia.Common.LRSOption.Necessary);
			this.rtabTools.Name = "rtabTools";
			this.rtabTools.Panel = this.rbpTools;
			this.rtabTools.Text = "#Tools";
			// 
			// rtabSetting
			// 
			this.langRes1.SetLRSable(this.rtabSetting, AlleVia.Common.LRSOption.Necessary);
			this.rtabSetting.Name = "rtabSetting";
			this.rtabSetting.Panel = this.rbpSettings;
			this.rtabSetting.Text = "#Settings";
			// 
			// mnuAppearance
			// 
			this.mnuAppearance.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
			this.mnuAppearance.ImageFixedSize = new System.Drawing.Size(16, 16);
			this.mnuAppearance.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far;
			this.langRes1.SetLRSable(this.mnuAppearance, AlleVia.Common.LRSOption.Necessary);
			this.mnuAppearance.Name = "mnuAppearance";
			this.mnuAppearance.SubItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.btnAppearance,
            this.btnHelpSwitch});
			this.mnuAppearance.Text = "Appearance";
			this.mnuAppearance.ToolTipText = "";
			// 
			// btnAppearance
			// 
			this.btnAppearance.CanCustomize = false;
			this.langRes1.SetLRSable(this.btnAppearance, AlleVia.Common.LRSOption.Necessary);
			this.btnAppearance.Name = "btnAppearance";
			this.btnAppearance.Text = "Appearance";
			// 
			// btnHelpSwitch
			// 
			this.btnHelpSwitch.DoNotDisableShortcutWhenHooked = true;
			this.btnHelpSwitch.ImageFixedSize = new System.Drawing.Size(16, 16);
			this.langRes1.SetLRSable(this.btnHelpSwitch, AlleVia.Common.LRSOption.Necessary);
			this.btnHelpSwitch.Name = "btnHelpSwitch";
			this.btnHelpSwitch.Text = "buttonItem1";
			this.btnHelpSwitch.ToolTipText = "";
			// 
			// btnAbout
			// 
			this.btnAbout.AutoExpandOnClick = true;
			this.btnAbout.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
			this.btnAbout.ImageFixedSize = new System.Drawing.Size(16, 16);
			this.btnAbout.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far;
			this.langRes1.SetLRSable(this.btnAbout, AlleVia.Common.LRSOption.Necessary);
			this.btnAbout.Name = "btnAbout";
			this.btnAbout.Text = "About";
			this.btnAbout.Tooltip = "Open the window with version, copyright and licensing information";
			this.btnAbout.ToolTipText = "Open the window with version, copyright and licensing information";
			// 
			// btnHelp
			// 
			this.btnHelp.AutoExpandOnClick = true;
			this.btnHelp.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
			this.btnHelp.ImageFixedSize = new System.Drawing.Size(16, 16);
			this.btnHelp.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far;
			this.langRes1.SetLRSable(this.btnHelp, AlleVia.Common.LRSOption.Necessary);
			this.btnHelp.Name = "btnHelp";
			this.btnHelp.Shortcuts.AddRange(new DevComponents.DotNetBar.eShortcut[] {
            DevComponents.DotNetBar.eShortcut.F1});
			this.btnHelp.Tooltip = "Open the help file";
			this.btnHelp.ToolTipText = "Open the help file";
			// 
			// barCounters
			// 
			this.barCounters.AntiAlias = true;
			this.barCounters.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.barCounters.Font = new System.Drawing.Font("Segoe UI", 9F);
			this.barCounters.IsMaximized = false;
			this.barCounters.Items.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.lblSelCats,
            this.lblSelCatsCount,
            this.lblSelParts,
            this.lblSelPartsCount,
            this.lblTotalCats,
            this.lblTotalCatsCount,
            this.lblTotalParts,
            this.lblTotalPartsCount,
            this.lblWatch});
			this.langRes1.SetLRSable(this.barCounters, AlleVia.Common.LRSOption.UseParentControl);
			this.barCounters.Location = new System.Drawing.Point(5, 719);
			this.barCounters.Name = "barCounters";
			this.barCounters.PaddingBottom = 3;
			this.barCounters.PaddingTop = 5;
			this.barCounters.Size = new System.Drawing.Size(1339, 29);
			this.barCounters.Stretch = true;
			this.barCounters.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
			this.barCounters.TabIndex = 2;
			this.barCounters.TabStop = false;
			this.barCounters.Text = "barC1";
			// 
			// lblSelCats
			// 
			this.lblSelCats.Icon = ((System.Drawing.Icon)(resources.GetObject("lblSelCats.Icon")));
			this.lblSelCats.ImageTextSpacing = 4;
			this.langRes1.SetLRSable(this.lblSelCats, AlleVia.Common.LRSOption.UseParentControl);
			this.lblSelCats.Name = "lblSelCats";
			this.lblSelCats.PaddingLeft = 8;
			this.lblSelCats.Text = "#Selected categories:";
			// 
			// lblSelCatsCount
			// 
			this.lblSelCatsCount.ImageTextSpacing = 4;
			this.langRes1.SetLRSable(this.lblSelCatsCount, AlleVia.Common.LRSOption.UseParentControl);
			this.lblSelCatsCount.Name = "lblSelCatsCount";
			this.lblSelCatsCount.PaddingLeft = 4;
			this.lblSelCatsCount.PaddingRight = 8;
			this.lblSelCatsCount.Text = "0";
			// 
			// lblSelParts
			// 
			this.lblSelParts.BeginGroup = true;
			this.lblSelParts.Icon = ((System.Drawing.Icon)(resources.GetObject("lblSelParts.Icon")));
			this.lblSelParts.ImageTextSpacing = 4;
			this.langRes1.SetLRSable(this.lblSelParts, AlleVia.Common.LRSOption.UseParentControl);
			this.lblSelParts.Name = "lblSelParts";
			this.lblSelParts.PaddingLeft = 4;
			this.lblSelParts.Text = "#Selected standard parts:";
			// 
			// lblSelPartsCount
			// 
			this.lblSelPartsCount.ImageTextSpacing = 4;
			this.langRes1.SetLRSable(this.lblSelPartsCount, AlleVia.Common.LRSOption.UseParentControl);
			this.lblSelPartsCount.Name = "lblSelPartsCount";
			this.lblSelPartsCount.PaddingLeft = 4;
			this.lblSelPartsCount.PaddingRight = 8;
			this.lblSelPartsCount.Text = "0";
			// 
			// lblTotalCats
			// 
			this.lblTotalCats.BeginGroup = true;
			this.lblTotalCats.Icon = ((System.Drawing.Icon)(resources.GetObject("lblTotalCats.Icon")));
			this.lblTotalCats.ImageTextSpacing = 4;
			this.langRes1.SetLRSable(this.lblTotalCats, AlleVia.Common.LRSOption.UseParentControl);
			this.lblTotalCats.Name = "lblTotalCats";
			this.lblTotalCats.PaddingLeft = 4;
			this.lblTotalCats.Text = "#Total categories:";
			// 
			// lblTotalCatsCount
			// 
			this.lblTotalCatsCount.ImageTextSpacing = 4;
			this.langRes1.SetLRSable(this.lblTotalCatsCount, AlleVia.Common.LRSOption.UseParentControl);
			this.lblTotalCatsCount.Name = "lblTotalCatsCount";
			this.lblTotalCatsCount.PaddingLeft = 4;
			this.lblTotalCatsCount.PaddingRight = 8;
			this.lblTotalCatsCount.Text = "0";
			// 
			// lblTotalParts
			// 
			this.lblTotalParts.BeginGroup = true;
			this.lblTotalParts.Icon = ((System.Drawing.Icon)(resources.GetObject("lblTotalParts.Icon")));
			this.lblTotalParts.ImageTextSpacing = 4;
			this.langRes1.SetLRSable(this.lblTotalParts, AlleVia.Common.LRSOption.UseParentControl);
			this.lblTotalParts.Name = "lblTotalParts";
			this.lblTotalParts.PaddingLeft = 4;
			this.lblTotalParts.Text = "#Total standard parts:";
			// 
			// lblTotalPartsCount
			// 
			this.lblTotalPartsCount.ImageTextSpacing = 4;
			this.langRes1.SetLRSable(this.lblTotalPartsCount, AlleVia.Common.LRSOption.UseParentControl);
			this.lblTotalPartsCount.Name = "lblTotalPartsCount";
			this.lblTotalPartsCount.PaddingLeft = 4;
			this.lblTotalPartsCount.PaddingRight = 8;
			this.lblTotalPartsCount.Text = "0";
			// 
			// lblWatch
			// 
			this.lblWatch.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far;
			this.langRes1.SetLRSable(this.lblWatch, AlleVia.Common.LRSOption.UseParentControl);
			this.lblWatch.Name = "lblWatch";
			this.lblWatch.PaddingRight = 8;
			// 
			// barFilePath
			// 
			this.barFilePath.AntiAlias = true;
			this.barFilePath.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.barFilePath.Font = new System.Drawing.Font("Segoe UI", 9F);
			this.barFilePath.IsMaximized = false;
			this.barFilePath.Items.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.lblFilePath});
			this.langRes1.SetLRSable(this.barFilePath, AlleVia.Common.LRSOption.UseParentControl);
			this.barFilePath.Location = new System.Drawing.Point(5, 748);
			this.barFilePath.Name = "barFilePath";
			this.barFilePath.PaddingBottom = 3;
			this.barFilePath.PaddingTop = 3;
			this.barFilePath.Size = new System.Drawing.Size(1339, 27);
			this.barFilePath.Stretch = true;
			this.barFilePath.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
			this.barFilePath.TabIndex = 3;
			this.barFilePath.TabStop = false;
			this.barFilePath.Text = "barC2";
			// 
			// lblFilePath
			// 
			this.lblFilePath.Icon = ((System.Drawing.Icon)(resources.GetObject("lblFilePath.Icon")));
			this.lblFilePath.ImageTextSpacing = 4;
			this.langRes1.SetLRSable(this.lblFilePath, AlleVia.Common.LRSOption.UseParentControl);
			this.lblFilePath.Name = "lblFilePath";
			this.lblFilePath.PaddingLeft = 8;
			this.lblFilePath.Text = "#File path";
			// 
			// frmAdmin
			// 
			this.AllowDrop = true;
			this.AutoScaleDimensions = new System.Drawing.SizeF(120F, 120F);
			this.ClientSize = new System.Drawing.Size(1349, 781);
			this.Controls.Add(this.pnlMain);
			this.Controls.Add(this.barCounters);
			this.Controls.Add(this.barFilePath);
			this.Controls.Add(this.ribbonMain);
			this.HelpKeyword = "Database_Administrator_Overview.htm";
			this.HelpNamespace = "DBAdmin";
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.langRes1.SetLRSable(this, AlleVia.Common.LRSOption.UseParentControl);
			this.LRSable = AlleVia.Common.LRSOption.Necessary;
			this.Margin = new System.Windows.Forms.Padding(5);
			this.MinimumSize = new System.Drawing.Size(996, 426);
			this.Name = "frmAdmin";
			this.Padding = new System.Windows.Forms.Padding(0, 0, 0, 4);
			this.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide;
			this.Text = "Database Administrator";
			((System.ComponentModel.ISupportInitialize)(this.langRes1)).EndInit();
			this.pnlMain.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.ContextMenuContainerC1)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdCategoryGenerate)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdCategoryGenerateAll)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdUpgradeDatabase)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdCategoryDelete)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdCategorySetPriority)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdCategoryAddCutomProp)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdRenameVersion)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdCategoryExpand)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdCategoryCollapse)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdEditFileProperties)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdLaunchPartEditor)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdExtendParts)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdOpenPart)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdGeneratePart)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdUpdate)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdRemoveFromDB)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdRemoveFromDBDelete)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdSetPartPriority)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdPartAddCustomProp)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdPriorities)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.ribbonMain)).EndInit();
			this.ribbonMain.ResumeLayout(false);
			this.ribbonMain.PerformLayout();
			this.rbpHome.ResumeLayout(false);
			this.rbbSearch.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.cmdAddPart)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdAddParts)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdAddFromLibs)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdSPAssistant)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdSmartInstaller)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdDBManager)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdUpdateDB)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdCompactDB)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdMigrateDB)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdChangePaths)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdMigrateToTC)).EndInit();
			this.rbpSettings.ResumeLayout(false);
			this.rbbCategoryView.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.cmdSelectedProperties)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.cmdLogFile)).EndInit();
			this.rbpTools.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.barCounters)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.barFilePath)).EndInit();
			this.ResumeLayout(false);

		}
	}
}
