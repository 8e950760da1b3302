namespace AlleVia.SMAP.DBAdmin
{
    partial class frmAddSmart
    {
        private System.ComponentModel.IContainer components;

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmAddSmart));
            this.ribbonMainC1 = new AlleVia.Common.UserInterfaces.Controls.RibbonMainC();
            this.btnHelp = new AlleVia.Common.UserInterfaces.Controls.ToolStripMenuItemC();
            this.ribbonTabItem1 = new DevComponents.DotNetBar.RibbonTabItem();
            this.ribbonTabItem2 = new DevComponents.DotNetBar.RibbonTabItem();
            this.styleManager1 = new DevComponents.DotNetBar.StyleManager(this.components);
            this.pnlMain = new AlleVia.Common.UserInterfaces.Controls.AbsolutePanelC();
            this.pnlDetails = new AlleVia.Common.UserInterfaces.Controls.AbsolutePanelC();
            this.tbDetails = new System.Windows.Forms.TextBox();
            this.lblDetails = new AlleVia.Common.UserInterfaces.Controls.LabelC();
            this.splitterC1 = new AlleVia.Common.UserInterfaces.Controls.SplitterC();
            this.pnlCategories = new AlleVia.Common.UserInterfaces.Controls.AbsolutePanelC();
            this.ctrlCatViewer = new AlleVia.SMAP.Controls.Visibility.CatViewer();
            this.lblCategories = new AlleVia.Common.UserInterfaces.Controls.LabelC();
            this.pnlBottom = new System.Windows.Forms.Panel();
            this.gbOptions = new AlleVia.Common.UserInterfaces.Controls.GroupBoxC();
            this.barOptions = new DevComponents.DotNetBar.Bar();
            this.cbCheckVersion = new AlleVia.Common.UserInterfaces.Controls.CheckBoxC();
            this.cbLogging = new AlleVia.Common.UserInterfaces.Controls.CheckBoxC();
            this.controlContainerItem1 = new DevComponents.DotNetBar.ControlContainerItem();
            this.controlContainerItem2 = new DevComponents.DotNetBar.ControlContainerItem();
            this.btnCancel = new AlleVia.Common.UserInterfaces.Controls.ButtonCancel();
            this.btnOk = new AlleVia.Common.UserInterfaces.Controls.ButtonOK();
            this.langRes1 = new AlleVia.Common.LangRes(this.components);
            this.pnlMain.SuspendLayout();
            this.pnlDetails.SuspendLayout();
            this.pnlCategories.SuspendLayout();
            this.pnlBottom.SuspendLayout();
            this.gbOptions.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.barOptions)).BeginInit();
            this.barOptions.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.langRes1)).BeginInit();
            this.SuspendLayout();
            // 
            // vlValidator
            // 
            this.langRes1.SetLRSable(this.vlValidator, AlleVia.Common.LRSOption.Default);
            // 
            // ribbonMainC1
            // 
            this.ribbonMainC1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))));
            this.ribbonMainC1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.ribbonMainC1.CanCustomize = false;
            this.ribbonMainC1.CaptionHeight = 26;
            this.ribbonMainC1.CaptionVisible = true;
            this.ribbonMainC1.Dock = System.Windows.Forms.DockStyle.Top;
            this.ribbonMainC1.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.ribbonMainC1.ForeColor = System.Drawing.Color.Black;
            this.ribbonMainC1.KeyTipsFont = new System.Drawing.Font("Tahoma", 7F);
            this.ribbonMainC1.Location = new System.Drawing.Point(5, 1);
            this.langRes1.SetLRSable(this.ribbonMainC1, AlleVia.Common.LRSOption.Children);
            this.ribbonMainC1.Name = "ribbonMainC1";
            this.ribbonMainC1.QuickToolbarItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.btnHelp});
            this.ribbonMainC1.Size = new System.Drawing.Size(1074, 28);
            this.ribbonMainC1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.ribbonMainC1.SystemText.MaximizeRibbonText = "&Maximize the Ribbon";
            this.ribbonMainC1.SystemText.MinimizeRibbonText = "Mi&nimize the Ribbon";
            this.ribbonMainC1.SystemText.QatAddItemText = "&Add to Quick Access Toolbar";
            this.ribbonMainC1.SystemText.QatCustomizeMenuLabel = "<b>Customize Quick Access Toolbar</b>";
            this.ribbonMainC1.SystemText.QatCustomizeText = "&Customize Quick Access Toolbar...";
            this.ribbonMainC1.SystemText.QatDialogAddButton = "&Add >>";
            this.ribbonMainC1.SystemText.QatDialogCancelButton = "Cancel";
            this.ribbonMainC1.SystemText.QatDialogCaption = "Customize Quick Access Toolbar";
            this.ribbonMainC1.SystemText.QatDialogCategoriesLabel = "&Choose commands from:";
            this.ribbonMainC1.SystemText.QatDialogOkButton = "OK";
            this.ribbonMainC1.SystemText.QatDialogPlacementCheckbox = "&Place Quick Access Toolbar below the Ribbon";
            this.ribbonMainC1.SystemText.QatDialogRemoveButton = "&Remove";
            this.ribbonMainC1.SystemText.QatPlaceAboveRibbonText = "&Place Quick Access Toolbar above the Ribbon";
            this.ribbonMainC1.SystemText.QatPlaceBelowRibbonText = "&Place Quick Access Toolbar below the Ribbon";
            this.ribbonMainC1.SystemText.QatRemoveItemText = "&Remove from Quick Access Toolbar";
            this.ribbonMainC1.TabGroupHeight = 0;
            this.ribbonMainC1.TabIndex = 1;
            this.ribbonMainC1.Text = "ribbonMainC1";
            // 
            // btnHelp
            // 
            this.btnHelp.Image = ((System.Drawing.Image)(resources.GetObject("btnHelp.Image")));
            this.btnHelp.ImageFixedSize = new System.Drawing.Size(16, 16);
            this.btnHelp.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far;
            this.langRes1.SetLRSable(this.btnHelp, AlleVia.Common.LRSOption.Default);
            this.btnHelp.Name = "btnHelp";
            this.btnHelp.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.F1);
            this.btnHelp.ToolTipText = "";
            this.btnHelp.Click += new System.EventHandler(this.toolStripMenuItemC1_Click);
            // 
            // ribbonTabItem1
            // 
            this.ribbonTabItem1.Checked = true;
            this.langRes1.SetLRSable(this.ribbonTabItem1, AlleVia.Common.LRSOption.Default);
            this.ribbonTabItem1.Name = "ribbonTabItem1";
            this.ribbonTabItem1.Text = "ribbonTabItem1";
            // 
            // ribbonTabItem2
            // 
            this.langRes1.SetLRSable(this.ribbonTabItem2, AlleVia.Common.LRSOption.Default);
            this.ribbonTabItem2.Name = "ribbonTabItem2";
            this.ribbonTabItem2.Text = "ribbonTabItem2";
            // 
            // styleManager1
            // 
            this.langRes1.SetLRSable(this.styleManager1, AlleVia.Common.LRSOption.Default);
            this.styleManager1.ManagerStyle = DevComponents.DotNetBar.eStyle.OfficeMobile2014;
            this.styleManager1.MetroColorParameters = new DevComponents.DotNetBar.Metro.ColorTables.MetroColorGeneratorParameters(System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(255)))), ((int)(((byte)(255))))), System.Drawing.Color.FromArgb(((int)(((byte)(1)))), ((int)(((byte)(115)))), ((int)(((byte)(199))))));
            // 
            // pnlMain
            // 
            this.pnlMain.Controls.Add(this.pnlDetails);
            this.pnlMain.Controls.Add(this.splitterC1);
            this.pnlMain.Controls.Add(this.pnlCategories);
            this.pnlMain.Controls.Add(this.pnlBottom);
            this.pnlMain.DisabledBackColor = System.Drawing.Color.Empty;
            this.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlMain.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.pnlMain.Location = new System.Drawing.Point(5, 29);
            this.langRes1.SetLRSable(this.pnlMain, AlleVia.Common.LRSOption.Default);
            this.pnlMain.Name = "pnlMain";
            this.pnlMain.Size = new System.Drawing.Size(1074, 627);
            this.pnlMain.TabIndex = 0;
            // 
            // pnlDetails
            // 
            this.pnlDetails.Controls.Add(this.tbDetails);
            this.pnlDetails.Controls.Add(this.lblDetails);
            this.pnlDetails.DisabledBackColor = System.Drawing.Color.Empty;
            this.pnlDetails.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlDetails.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.pnlDetails.Location = new System.Drawing.Point(282, 0);
            this.langRes1.SetLRSable(this.pnlDetails, AlleVia.Common.LRSOption.Default);
            this.pnlDetails.Name = "pnlDetails";
            this.pnlDetails.Padding = new System.Windows.Forms.Padding(3);
            this.pnlDetails.Size = new System.Drawing.Size(792, 532);
            this.pnlDetails.TabIndex = 2;
            // 
            // tbDetails
            // 
            this.tbDetails.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tbDetails.Location = new System.Drawing.Point(3, 19);
            this.langRes1.SetLRSable(this.tbDetails, AlleVia.Common.LRSOption.None);
            this.tbDetails.Multiline = true;
            this.tbDetails.Name = "tbDetails";
            this.tbDetails.ScrollBars = System.Windows.Forms.ScrollBars.Both;
            this.tbDetails.Size = new System.Drawing.Size(786, 510);
            this.tbDetails.TabIndex = 0;
            this.tbDetails.WordWrap = false;
            // 
            // lblDetails
            // 
            this.lblDetails.BackColor = System.Drawing.Color.Transparent;
            this.lblDetails.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.lblDetails.Dock = System.Windows.Forms.DockStyle.Top;
            this.lblDetails.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblDetails.Location = new System.Drawing.Point(3, 3);
            this.langRes1.SetLRSable(this.lblDetails, AlleVia.Common.LRSOption.Default);
            this.lblDetails.Name = "lblDetails";
            this.lblDetails.Size = new System.Drawing.Size(43, 16);
            this.lblDetails.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.lblDetails.TabIndex = 1;
            this.lblDetails.Text = "#Details";
            // 
            // splitterC1
            // 
            this.splitterC1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))));
            this.splitterC1.BackColor2 = System.Drawing.Color.FromArgb(((int)(((byte)(204)))), ((int)(((byte)(204)))), ((int)(((byte)(204)))));
            this.splitterC1.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder;
            this.splitterC1.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground;
            this.splitterC1.Expandable = false;
            this.splitterC1.ExpandableControl = this.pnlCategories;
            this.splitterC1.ExpandFillColor = System.Drawing.Color.FromArgb(((int)(((byte)(204)))), ((int)(((byte)(204)))), ((int)(((byte)(204)))));
            this.splitterC1.ExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder;
            this.splitterC1.ExpandLineColor = System.Drawing.Color.Black;
            this.splitterC1.ExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText;
            this.splitterC1.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.splitterC1.ForeColor = System.Drawing.Color.Black;
            this.splitterC1.GripDarkColor = System.Drawing.Color.Black;
            this.splitterC1.GripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText;
            this.splitterC1.GripLightColor = System.Drawing.Color.FromArgb(((int)(((byte)(241)))), ((int)(((byte)(241)))), ((int)(((byte)(241)))));
            this.splitterC1.GripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground;
            this.splitterC1.HotBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(1)))), ((int)(((byte)(115)))), ((int)(((byte)(199)))));
            this.splitterC1.HotBackColor2 = System.Drawing.Color.Empty;
            this.splitterC1.HotBackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground2;
            this.splitterC1.HotBackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground;
            this.splitterC1.HotExpandFillColor = System.Drawing.Color.FromArgb(((int)(((byte)(204)))), ((int)(((byte)(204)))), ((int)(((byte)(204)))));
            this.splitterC1.HotExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder;
            this.splitterC1.HotExpandLineColor = System.Drawing.Color.Black;
            this.splitterC1.HotExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText;
            this.splitterC1.HotGripDarkColor = System.Drawing.Color.FromArgb(((int)(((byte)(204)))), ((int)(((byte)(204)))), ((int)(((byte)(204)))));
            this.splitterC1.HotGripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder;
            this.splitterC1.HotGripLightColor = System.Drawing.Color.FromArgb(((int)(((byte)(241)))), ((int)(((byte)(241)))), ((int)(((byte)(241)))));
            this.splitterC1.HotGripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground;
            this.splitterC1.Location = new System.Drawing.Point(276, 0);
            this.langRes1.SetLRSable(this.splitterC1, AlleVia.Common.LRSOption.Default);
            this.splitterC1.Name = "splitterC1";
            this.splitterC1.Size = new System.Drawing.Size(6, 532);
            this.splitterC1.Style = DevComponents.DotNetBar.eSplitterStyle.Office2007;
            this.splitterC1.TabIndex = 1;
            this.splitterC1.TabStop = false;
            // 
            // pnlCategories
            // 
            this.pnlCategories.Controls.Add(this.ctrlCatViewer);
            this.pnlCategories.Controls.Add(this.lblCategories);
            this.pnlCategories.DisabledBackColor = System.Drawing.Color.Empty;
            this.pnlCategories.Dock = System.Windows.Forms.DockStyle.Left;
            this.pnlCategories.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.pnlCategories.Location = new System.Drawing.Point(0, 0);
            this.langRes1.SetLRSable(this.pnlCategories, AlleVia.Common.LRSOption.Default);
            this.pnlCategories.Name = "pnlCategories";
            this.pnlCategories.Padding = new System.Windows.Forms.Padding(3);
            this.pnlCategories.Size = new System.Drawing.Size(276, 532);
            this.pnlCategories.TabIndex = 0;
            // 
            // ctrlCatViewer
            // 
            this.ctrlCatViewer.CollapseCategoryOnSlash = true;
            this.ctrlCatViewer.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ctrlCatViewer.Location = new System.Drawing.Point(3, 19);
            this.langRes1.SetLRSable(this.ctrlCatViewer, AlleVia.Common.LRSOption.Default);
            this.ctrlCatViewer.MinSize = new System.Drawing.Size(25, 25);
            this.ctrlCatViewer.Name = "ctrlCatViewer";
            this.ctrlCatViewer.SaveFileName = null;
            this.ctrlCatViewer.Size = new System.Drawing.Size(270, 510);
            this.ctrlCatViewer.TabIndex = 0;
            // 
            // lblCategories
            // 
            this.lblCategories.BackColor = System.Drawing.Color.Transparent;
            this.lblCategories.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.lblCategories.Dock = System.Windows.Forms.DockStyle.Top;
            this.lblCategories.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblCategories.Location = new System.Drawing.Point(3, 3);
            this.langRes1.SetLRSable(this.lblCategories, AlleVia.Common.LRSOption.Default);
            this.lblCategories.Name = "lblCategories";
            this.lblCategories.Size = new System.Drawing.Size(62, 16);
            this.lblCategories.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.lblCategories.TabIndex = 1;
            this.lblCategories.Text = "#Categories";
            // 
            // pnlBottom
            // 
            this.pnlBottom.Controls.Add(this.gbOptions);
            this.pnlBottom.Controls.Add(this.btnCancel);
            this.pnlBottom.Controls.Add(this.btnOk);
            this.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.pnlBottom.Location = new System.Drawing.Point(0, 532);
            this.langRes1.SetLRSable(this.pnlBottom, AlleVia.Common.LRSOption.Default);
            this.pnlBottom.Name = "pnlBottom";
            this.pnlBottom.Size = new System.Drawing.Size(1074, 95);
            this.pnlBottom.TabIndex = 3;
            // 
            // gbOptions
            // 
            this.gbOptions.BackColor = System.Drawing.Color.Transparent;
            this.gbOptions.Controls.Add(this.barOptions);
            this.gbOptions.Dock = System.Windows.Forms.DockStyle.Top;
            this.gbOptions.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.gbOptions.ForeColor = System.Drawing.Color.Black;
            this.gbOptions.Location = new System.Drawing.Point(0, 0);
            this.langRes1.SetLRSable(this.gbOptions, AlleVia.Common.LRSOption.Default);
            this.gbOptions.Name = "gbOptions";
            this.gbOptions.Size = new System.Drawing.Size(1074, 49);
            this.gbOptions.TabIndex = 0;
            this.gbOptions.TabStop = false;
            this.gbOptions.Text = "#Options";
            // 
            // barOptions
            // 
            this.barOptions.AntiAlias = true;
            this.barOptions.BackColor = System.Drawing.Color.Transparent;
            this.barOptions.Controls.Add(this.cbCheckVersion);
            this.barOptions.Controls.Add(this.cbLogging);
            this.barOptions.Dock = System.Windows.Forms.DockStyle.Fill;
            this.barOptions.DockSide = DevComponents.DotNetBar.eDockSide.Top;
            this.barOptions.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.barOptions.IsMaximized = false;
            this.barOptions.Items.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.controlContainerItem1,
            this.controlContainerItem2});
            this.barOptions.Location = new System.Drawing.Point(3, 17);
            this.langRes1.SetLRSable(this.barOptions, AlleVia.Common.LRSOption.Children);
            this.barOptions.Name = "barOptions";
            this.barOptions.Size = new System.Drawing.Size(1068, 23);
            this.barOptions.Stretch = true;
            this.barOptions.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.barOptions.TabIndex = 2;
            this.barOptions.TabStop = false;
            this.barOptions.Text = "bar1";
            // 
            // cbCheckVersion
            // 
            this.cbCheckVersion.BackColor = System.Drawing.Color.Transparent;
            this.cbCheckVersion.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.cbCheckVersion.Checked = true;
            this.cbCheckVersion.CheckState = System.Windows.Forms.CheckState.Checked;
            this.cbCheckVersion.CheckValue = "Y";
            this.cbCheckVersion.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.cbCheckVersion.Location = new System.Drawing.Point(3, 3);
            this.langRes1.SetLRSable(this.cbCheckVersion, AlleVia.Common.LRSOption.Default);
            this.cbCheckVersion.Name = "cbCheckVersion";
            this.cbCheckVersion.Size = new System.Drawing.Size(99, 16);
            this.cbCheckVersion.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.cbCheckVersion.TabIndex = 0;
            this.cbCheckVersion.Text = "#Check Version";
            // 
            // cbLogging
            // 
            this.cbLogging.BackColor = System.Drawing.Color.Transparent;
            this.cbLogging.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.cbLogging.Checked = true;
            this.cbLogging.CheckState = System.Windows.Forms.CheckState.Checked;
            this.cbLogging.CheckValue = "Y";
            this.cbLogging.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.cbLogging.Location = new System.Drawing.Point(106, 3);
            this.langRes1.SetLRSable(this.cbLogging, AlleVia.Common.LRSOption.Default);
            this.cbLogging.Name = "cbLogging";
            this.cbLogging.Size = new System.Drawing.Size(69, 16);
            this.cbLogging.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.cbLogging.TabIndex = 1;
            this.cbLogging.Text = "#Logging";
            // 
            // controlContainerItem1
            // 
            this.controlContainerItem1.AllowItemResize = false;
            this.controlContainerItem1.Control = this.cbCheckVersion;
            this.langRes1.SetLRSable(this.controlContainerItem1, AlleVia.Common.LRSOption.Default);
            this.controlContainerItem1.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways;
            this.controlContainerItem1.Name = "controlContainerItem1";
            // 
            // controlContainerItem2
            // 
            this.controlContainerItem2.AllowItemResize = false;
            this.controlContainerItem2.Control = this.cbLogging;
            this.langRes1.SetLRSable(this.controlContainerItem2, AlleVia.Common.LRSOption.Default);
            this.controlContainerItem2.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways;
            this.controlContainerItem2.Name = "controlContainerItem2";
            // 
            // btnCancel
            // 
            this.btnCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton;
            this.btnCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnCancel.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground;
            this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.btnCancel.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnCancel.ImageTextSpacing = 5;
            this.btnCancel.Location = new System.Drawing.Point(951, 62);
            this.langRes1.SetLRSable(this.btnCancel, AlleVia.Common.LRSOption.Default);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(120, 30);
            this.btnCancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.btnCancel.TabIndex = 2;
            this.btnCancel.Text = "buttonCancel1";
            // 
            // btnOk
            // 
            this.btnOk.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton;
            this.btnOk.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnOk.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground;
            this.btnOk.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnOk.ImageTextSpacing = 5;
            this.btnOk.Location = new System.Drawing.Point(825, 62);
            this.langRes1.SetLRSable(this.btnOk, AlleVia.Common.LRSOption.Default);
            this.btnOk.Name = "btnOk";
            this.btnOk.Size = new System.Drawing.Size(120, 30);
            this.btnOk.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.btnOk.TabIndex = 1;
            this.btnOk.Text = "buttonOK1";
            this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
            // 
            // langRes1
            // 
            this.langRes1.ControlClass = "frmAddSmart";
            this.langRes1.Namespace = "AlleVia.SMAP.DBAdmin";
            this.langRes1.Parent = this;
            // 
            // frmAddSmart
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(96F, 96F);
            this.ClientSize = new System.Drawing.Size(1084, 661);
            this.Controls.Add(this.pnlMain);
            this.Controls.Add(this.ribbonMainC1);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow;
            this.FormType = AlleVia.Common.UserInterfaces.Controls.FormC.eFormType.Dialog;
            this.HelpKeyword = "Adding_Parts_from_Libraries.htm";
            this.langRes1.SetLRSable(this, AlleVia.Common.LRSOption.Default);
            this.MinimumSize = new System.Drawing.Size(500, 375);
            this.Name = "frmAddSmart";
            this.RenderFormIcon = false;
            this.ShowIcon = false;
            this.Text = "frmAddSmart";
            this.Load += new System.EventHandler(this.frmAddSmart_Load);
            this.pnlMain.ResumeLayout(false);
            this.pnlDetails.ResumeLayout(false);
            this.pnlDetails.PerformLayout();
            this.pnlCategories.ResumeLayout(false);
            this.pnlCategories.PerformLayout();
            this.pnlBottom.ResumeLayout(false);
            this.gbOptions.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.barOptions)).EndInit();
            this.barOptions.ResumeLayout(false);
            this.barOptions.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.langRes1)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private AlleVia.Common.UserInterfaces.Controls.RibbonMainC ribbonMainC1;
        private DevComponents.DotNetBar.RibbonTabItem ribbonTabItem1;
        private DevComponents.DotNetBar.RibbonTabItem ribbonTabItem2;
        private DevComponents.DotNetBar.StyleManager styleManager1;
        private AlleVia.Common.UserInterfaces.Controls.AbsolutePanelC pnlMain;
        private System.Windows.Forms.Panel pnlBottom;
        private AlleVia.Common.UserInterfaces.Controls.ButtonCancel btnCancel;
        private AlleVia.Common.UserInterfaces.Controls.ButtonOK btnOk;
        private AlleVia.Common.UserInterfaces.Controls.GroupBoxC gbOptions;
        private AlleVia.Common.UserInterfaces.Controls.LabelC lblCategories;
        private AlleVia.Common.UserInterfaces.Controls.LabelC lblDetails;
        private AlleVia.SMAP.Controls.Visibility.CatViewer ctrlCatViewer;
        private DevComponents.DotNetBar.Bar barOptions;
        private AlleVia.Common.UserInterfaces.Controls.CheckBoxC cbCheckVersion;
        private AlleVia.Common.UserInterfaces.Controls.CheckBoxC cbLogging;
        private DevComponents.DotNetBar.ControlContainerItem controlContainerItem1;
        private DevComponents.DotNetBar.ControlContainerItem controlContainerItem2;
        private System.Windows.Forms.TextBox tbDetails;
        private AlleVia.Common.LangRes langRes1;
        private AlleVia.Common.UserInterfaces.Controls.ToolStripMenuItemC btnHelp;
        private AlleVia.Common.UserInterfaces.Controls.AbsolutePanelC pnlDetails;
        private AlleVia.Common.UserInterfaces.Controls.AbsolutePanelC pnlCategories;
        private AlleVia.Common.UserInterfaces.Controls.SplitterC splitterC1;
    }
}
