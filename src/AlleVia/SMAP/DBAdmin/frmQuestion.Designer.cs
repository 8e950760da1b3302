using System;
using AlleVia.SMAP.Base;

namespace AlleVia.SMAP.DBAdmin
{
	public partial class frmQuestion : AlleVia.Common.UserInterfaces.Controls.FormC
	{
        public AlleVia.Common.UserInterfaces.Controls.ButtonC btnNoall;
        public AlleVia.Common.UserInterfaces.Controls.ButtonC btnNo;
        public AlleVia.Common.UserInterfaces.Controls.ButtonC btnYesAll;
        public AlleVia.Common.UserInterfaces.Controls.ButtonC btnYes;
        public AlleVia.Common.UserInterfaces.Controls.GroupBoxC GroupBox1;
        public AlleVia.Common.UserInterfaces.Controls.GroupBoxC GroupBox2;
        public System.Windows.Forms.ToolTip ToolTip1;
        internal AlleVia.Common.UserInterfaces.Controls.TextBoxC lblText_xp;
        internal AlleVia.Common.UserInterfaces.Controls.AbsolutePanelC pnlMain;
        internal AlleVia.Common.UserInterfaces.Controls.RibbonMainC RibbonMainC1;
        private AlleVia.Common.UserInterfaces.Controls.ToolStripMenuItemC btnHelp;
        internal AlleVia.Common.UserInterfaces.Controls.TextBoxC txtFile_xp;
        private AlleVia.Common.LangRes langRes1;
        public frmQuestion()
            : base()
        {

            //This call is required by the Windows Form Designer.
            this.InitializeComponent();
            if (!this.DesignMode)
            {

                //Add any initialization after the InitializeComponent() call

                //Стандартизация
                AlleVia.Common.UserInterfaces.Controls.HelpSettings oHelpSettings = AlleVia.SMAP.Base.Settings.CreateHelpSettings("DBAdmin", this.helpProvider1.GetHelpKeyword(this));
                this.Initialize(LocalLRS.CreateILRSx(), BaseSettings.SettingsManagerRoaming, oHelpSettings);

                //*** Управляющие кнопки 
                //*** Справка
                this.btnHelp.Image = AlleVia.SMAP.Base.Resources._16_Help.ToBitmap();
                this.btnHelp.Tooltip = AlleVia.Common.Singleton<AlleVia.Common.LRS>.Instance["AlleVia.SMAP.Controls", "btnHelp.Tooltip", "#Help tooltip"];
                this.btnHelp.Click += (object sender, EventArgs e) =>
                {
                    System.Windows.Forms.Help.ShowHelp(this, this.HelpNamespace, this.HelpKeyword);
                };
                this.GroupBox2.Text = LocalLRS.GetStr("strFile");
                this.GroupBox1.Text = LocalLRS.GetStr("strWarning");
			}
		}

		//Form overrides dispose to clean up the component list.
		[System.Diagnostics.DebuggerNonUserCode()]
		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null) {
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		//Required by the Windows Form Designer
		private System.ComponentModel.IContainer components;
		//NOTE: The following procedure is required by the Windows Form Designer
		//It can be modified using the Windows Form Designer.
		//Do not modify it using the code editor.
		[System.Diagnostics.DebuggerStepThrough()]
		private void InitializeComponent()
		{
            this.components = new System.ComponentModel.Container();
            this.btnNoall = new AlleVia.Common.UserInterfaces.Controls.ButtonC();
            this.btnNo = new AlleVia.Common.UserInterfaces.Controls.ButtonC();
            this.btnYesAll = new AlleVia.Common.UserInterfaces.Controls.ButtonC();
            this.btnYes = new AlleVia.Common.UserInterfaces.Controls.ButtonC();
            this.GroupBox1 = new AlleVia.Common.UserInterfaces.Controls.GroupBoxC();
            this.lblText_xp = new AlleVia.Common.UserInterfaces.Controls.TextBoxC();
            this.GroupBox2 = new AlleVia.Common.UserInterfaces.Controls.GroupBoxC();
            this.txtFile_xp = new AlleVia.Common.UserInterfaces.Controls.TextBoxC();
            this.ToolTip1 = new System.Windows.Forms.ToolTip(this.components);
            this.pnlMain = new AlleVia.Common.UserInterfaces.Controls.AbsolutePanelC();
            this.RibbonMainC1 = new AlleVia.Common.UserInterfaces.Controls.RibbonMainC();
            this.btnHelp = new AlleVia.Common.UserInterfaces.Controls.ToolStripMenuItemC();
            this.langRes1 = new AlleVia.Common.LangRes(this.components);
            this.GroupBox1.SuspendLayout();
            this.GroupBox2.SuspendLayout();
            this.pnlMain.SuspendLayout();
            this.langRes1.BeginInit();
            this.SuspendLayout();
            // 
            // vlValidator
            // 
            this.langRes1.SetLRSable(this.vlValidator, AlleVia.Common.LRSOption.Localizable);
            // 
            // btnNoall
            // 
            this.btnNoall.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton;
            this.btnNoall.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
            this.btnNoall.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground;
            this.btnNoall.DialogResult = System.Windows.Forms.DialogResult.Ignore;
            this.btnNoall.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 238);
            this.btnNoall.Location = new System.Drawing.Point(342, 199);
            this.langRes1.SetLRSable(this.btnNoall, AlleVia.Common.LRSOption.Localizable);
            this.btnNoall.Name = "btnNoall";
            this.btnNoall.Size = new System.Drawing.Size(105, 28);
            this.btnNoall.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.btnNoall.TabIndex = 5;
            this.btnNoall.Text = "No to all";
            // 
            // btnNo
            // 
            this.btnNo.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton;
            this.btnNo.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
            this.btnNo.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground;
            this.btnNo.DialogResult = System.Windows.Forms.DialogResult.No;
            this.btnNo.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 238);
            this.btnNo.Location = new System.Drawing.Point(231, 199);
            this.langRes1.SetLRSable(this.btnNo, AlleVia.Common.LRSOption.Localizable);
            this.btnNo.Name = "btnNo";
            this.btnNo.Size = new System.Drawing.Size(105, 28);
            this.btnNo.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.btnNo.TabIndex = 4;
            this.btnNo.Text = "No";
            // 
            // btnYesAll
            // 
            this.btnYesAll.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton;
            this.btnYesAll.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
            this.btnYesAll.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground;
            this.btnYesAll.DialogResult = System.Windows.Forms.DialogResult.OK;
            this.btnYesAll.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 238);
            this.btnYesAll.Location = new System.Drawing.Point(120, 199);
            this.langRes1.SetLRSable(this.btnYesAll, AlleVia.Common.LRSOption.Localizable);
            this.btnYesAll.Name = "btnYesAll";
            this.btnYesAll.Size = new System.Drawing.Size(105, 28);
            this.btnYesAll.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.btnYesAll.TabIndex = 3;
            this.btnYesAll.Text = "Yes to all";
            // 
            // btnYes
            // 
            this.btnYes.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton;
            this.btnYes.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
            this.btnYes.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground;
            this.btnYes.DialogResult = System.Windows.Forms.DialogResult.Yes;
            this.btnYes.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 238);
            this.btnYes.Location = new System.Drawing.Point(9, 199);
            this.langRes1.SetLRSable(this.btnYes, AlleVia.Common.LRSOption.Localizable);
            this.btnYes.Name = "btnYes";
            this.btnYes.Size = new System.Drawing.Size(105, 28);
            this.btnYes.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.btnYes.TabIndex = 2;
            this.btnYes.Text = "Yes";
            // 
            // GroupBox1
            // 
            this.GroupBox1.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right));
            this.GroupBox1.BackColor = System.Drawing.SystemColors.Control;
            this.GroupBox1.Controls.Add(this.lblText_xp);
            this.GroupBox1.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 238);
            this.GroupBox1.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(192)))), ((int)(((byte)(0)))), ((int)(((byte)(0)))));
            this.GroupBox1.Location = new System.Drawing.Point(3, 80);
            this.langRes1.SetLRSable(this.GroupBox1, AlleVia.Common.LRSOption.Localizable);
            this.GroupBox1.Name = "GroupBox1";
            this.GroupBox1.Size = new System.Drawing.Size(441, 113);
            this.GroupBox1.TabIndex = 1;
            this.GroupBox1.TabStop = false;
            this.GroupBox1.Text = "Warning";
            // 
            // lblText_xp
            // 
            this.lblText_xp.BackColor = System.Drawing.SystemColors.Control;
            // 
            // 
            // 
            this.lblText_xp.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.lblText_xp.DisabledBackColor = System.Drawing.Color.White;
            this.lblText_xp.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblText_xp.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 238);
            this.lblText_xp.ForeColor = System.Drawing.Color.Black;
            this.lblText_xp.Location = new System.Drawing.Point(3, 17);
            this.langRes1.SetLRSable(this.lblText_xp, AlleVia.Common.LRSOption.ReadOnly);
            this.lblText_xp.Multiline = true;
            this.lblText_xp.Name = "lblText_xp";
            this.lblText_xp.ReadOnly = true;
            this.lblText_xp.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
            this.lblText_xp.Size = new System.Drawing.Size(435, 93);
            this.lblText_xp.TabIndex = 0;
            this.lblText_xp.Text = "TextBox1";
            // 
            // GroupBox2
            // 
            this.GroupBox2.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right));
            this.GroupBox2.BackColor = System.Drawing.SystemColors.Control;
            this.GroupBox2.Controls.Add(this.txtFile_xp);
            this.GroupBox2.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 238);
            this.GroupBox2.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(192)))), ((int)(((byte)(0)))), ((int)(((byte)(0)))));
            this.GroupBox2.Location = new System.Drawing.Point(3, 33);
            this.langRes1.SetLRSable(this.GroupBox2, AlleVia.Common.LRSOption.Localizable);
            this.GroupBox2.Name = "GroupBox2";
            this.GroupBox2.Size = new System.Drawing.Size(441, 41);
            this.GroupBox2.TabIndex = 0;
            this.GroupBox2.TabStop = false;
            this.GroupBox2.Text = "File";
            // 
            // txtFile_xp
            // 
            this.txtFile_xp.BackColor = System.Drawing.SystemColors.Control;
            // 
            // 
            // 
            this.txtFile_xp.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.txtFile_xp.DisabledBackColor = System.Drawing.Color.White;
            this.txtFile_xp.Dock = System.Windows.Forms.DockStyle.Fill;
            this.txtFile_xp.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 238);
            this.txtFile_xp.ForeColor = System.Drawing.Color.Black;
            this.txtFile_xp.Location = new System.Drawing.Point(3, 17);
            this.langRes1.SetLRSable(this.txtFile_xp, AlleVia.Common.LRSOption.ReadOnly);
            this.txtFile_xp.Name = "txtFile_xp";
            this.txtFile_xp.ReadOnly = true;
            this.txtFile_xp.Size = new System.Drawing.Size(435, 21);
            this.txtFile_xp.TabIndex = 0;
            this.txtFile_xp.Text = "TextBox1";
            // 
            // ToolTip1
            // 
            this.langRes1.SetLRSable(this.ToolTip1, AlleVia.Common.LRSOption.Localizable);
            // 
            // pnlMain
            // 
            this.pnlMain.CanvasColor = System.Drawing.SystemColors.Control;
            this.pnlMain.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.pnlMain.Controls.Add(this.GroupBox2);
            this.pnlMain.Controls.Add(this.GroupBox1);
            this.pnlMain.Controls.Add(this.btnYes);
            this.pnlMain.Controls.Add(this.btnNoall);
            this.pnlMain.Controls.Add(this.btnYesAll);
            this.pnlMain.Controls.Add(this.btnNo);
            this.pnlMain.DisabledBackColor = System.Drawing.Color.Empty;
            this.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlMain.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 238);
            this.pnlMain.Location = new System.Drawing.Point(5, 1);
            this.langRes1.SetLRSable(this.pnlMain, AlleVia.Common.LRSOption.Static);
            this.pnlMain.Name = "pnlMain";
            this.pnlMain.Size = new System.Drawing.Size(450, 236);
            // 
            // 
            // 
            this.pnlMain.Style.Alignment = System.Drawing.StringAlignment.Center;
            this.pnlMain.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground;
            this.pnlMain.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine;
            this.pnlMain.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder;
            this.pnlMain.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText;
            this.pnlMain.Style.GradientAngle = 90;
            this.pnlMain.TabIndex = 0;
            this.pnlMain.Text = "AbsolutePanelC1";
            // 
            // RibbonMainC1
            // 
            this.RibbonMainC1.AutoExpand = false;
            this.RibbonMainC1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))));
            // 
            // 
            // 
            this.RibbonMainC1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.RibbonMainC1.CanCustomize = false;
            this.RibbonMainC1.CaptionHeight = 26;
            this.RibbonMainC1.CaptionVisible = true;
            this.RibbonMainC1.Dock = System.Windows.Forms.DockStyle.Top;
            this.RibbonMainC1.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 238);
            this.RibbonMainC1.ForeColor = System.Drawing.Color.Black;
            this.RibbonMainC1.KeyTipsFont = new System.Drawing.Font("Tahoma", 7F);
            this.RibbonMainC1.Location = new System.Drawing.Point(5, 1);
            this.langRes1.SetLRSable(this.RibbonMainC1, AlleVia.Common.LRSOption.Static);
            this.RibbonMainC1.Name = "RibbonMainC1";
            // 
            // 
            // 
            this.RibbonMainC1.QuickToolbarItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.btnHelp});
            this.RibbonMainC1.Size = new System.Drawing.Size(450, 28);
            this.RibbonMainC1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            // 
            // 
            // 
            this.RibbonMainC1.SystemText.MaximizeRibbonText = "&Maximize the Ribbon";
            this.RibbonMainC1.SystemText.MinimizeRibbonText = "Mi&nimize the Ribbon";
            this.RibbonMainC1.SystemText.QatAddItemText = "&Add to Quick Access Toolbar";
            this.RibbonMainC1.SystemText.QatCustomizeMenuLabel = "<b>Customize Quick Access Toolbar</b>";
            this.RibbonMainC1.SystemText.QatCustomizeText = "&Customize Quick Access Toolbar...";
            this.RibbonMainC1.SystemText.QatDialogAddButton = "&Add >>";
            this.RibbonMainC1.SystemText.QatDialogCancelButton = "Cancel";
            this.RibbonMainC1.SystemText.QatDialogCaption = "Customize Quick Access Toolbar";
            this.RibbonMainC1.SystemText.QatDialogCategoriesLabel = "&Choose commands from:";
            this.RibbonMainC1.SystemText.QatDialogOkButton = "OK";
            this.RibbonMainC1.SystemText.QatDialogPlacementCheckbox = "&Place Quick Access Toolbar below the Ribbon";
            this.RibbonMainC1.SystemText.QatDialogRemoveButton = "&Remove";
            this.RibbonMainC1.SystemText.QatPlaceAboveRibbonText = "&Place Quick Access Toolbar above the Ribbon";
            this.RibbonMainC1.SystemText.QatPlaceBelowRibbonText = "&Place Quick Access Toolbar below the Ribbon";
            this.RibbonMainC1.SystemText.QatRemoveItemText = "&Remove from Quick Access Toolbar";
            this.RibbonMainC1.TabGroupHeight = 0;
            this.RibbonMainC1.TabIndex = 1;
            this.RibbonMainC1.Text = "@ribbonMainC1";
            // 
            // btnHelp
            // 
            this.btnHelp.AutoExpandOnClick = true;
            this.btnHelp.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
            this.btnHelp.ImageFixedSize = new System.Drawing.Size(16, 16);
            this.btnHelp.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far;
            this.langRes1.SetLRSable(this.btnHelp, AlleVia.Common.LRSOption.Localizable);
            this.btnHelp.Name = "btnHelp";
            this.btnHelp.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.F1);
            this.btnHelp.Tooltip = "Open the help file";
            this.btnHelp.ToolTipText = "Open the help file";
            // 
            // langRes1
            // 
            this.langRes1.ControlClass = "frmQuestion";
            this.langRes1.Namespace = "";
            this.langRes1.Parent = this;
            // 
            // frmQuestion
            // 
            this.AcceptButton = this.btnYes;
            this.AutoScaleDimensions = new System.Drawing.SizeF(96F, 96F);
            this.CancelButton = this.btnNo;
            this.ClientSize = new System.Drawing.Size(460, 242);
            this.Controls.Add(this.RibbonMainC1);
            this.Controls.Add(this.pnlMain);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow;
            this.FormType = AlleVia.Common.UserInterfaces.Controls.FormC.eFormType.System;
            this.langRes1.SetLRSable(this, AlleVia.Common.LRSOption.Localizable);
            this.MaximumSize = new System.Drawing.Size(1024, 768);
            this.MinimumSize = new System.Drawing.Size(460, 242);
            this.Name = "frmQuestion";
            this.ShowIcon = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Registering...";
            this.GroupBox1.ResumeLayout(false);
            this.GroupBox2.ResumeLayout(false);
            this.pnlMain.ResumeLayout(false);
            this.langRes1.EndInit();
            this.ResumeLayout(false);

		}
		public void m_SetValues(string Question, string file)
		{
			this.txtFile_xp.Text = file;
            this.ToolTip1.SetToolTip(this.txtFile_xp, file);
            this.lblText_xp.Text = Question;
		}

        public override void Localize(AlleVia.Common.ILRS Lrs)
        {
            this.langRes1.CallInEndInit = true;
            this.langRes1.EndInit();
        }
	}
}
