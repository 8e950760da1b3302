using AlleVia.Common;
using AlleVia.Common.UserInterfaces.Controls;
using DevComponents.DotNetBar;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace AlleVia.SMAP.DBAdmin
{
    partial class frmSimpleQuestion
    {
        private IContainer components;
        public ButtonC btnNo;
        public ButtonC btnYes;
        public GroupBoxC GroupBox1;
        public LabelC lblText;
        public System.Windows.Forms.ToolTip ToolTip1;
        public CheckBoxC chbQuest;
        public GroupBoxC GroupBox2;
        internal CheckBoxC chDoNotShow;
        internal AbsolutePanelC pnlMain;
        internal RibbonMainC RibbonMainC1;
        private ToolStripMenuItemC btnHelp;
        internal TextBoxC txtFile;
        private LangRes langRes1;

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        [System.Diagnostics.DebuggerStepThrough]
        private void InitializeComponent()
        {
            components = new Container();
            ComponentResourceManager resources = new ComponentResourceManager(typeof(frmSimpleQuestion));
            btnNo = new ButtonC();
            btnYes = new ButtonC();
            GroupBox1 = new GroupBoxC();
            lblText = new LabelC();
            ToolTip1 = new System.Windows.Forms.ToolTip(components);
            chbQuest = new CheckBoxC();
            GroupBox2 = new GroupBoxC();
            txtFile = new TextBoxC();
            chDoNotShow = new CheckBoxC();
            pnlMain = new AbsolutePanelC();
            RibbonMainC1 = new RibbonMainC();
            btnHelp = new ToolStripMenuItemC();
            langRes1 = new LangRes(components);
            GroupBox1.SuspendLayout();
            GroupBox2.SuspendLayout();
            pnlMain.SuspendLayout();
            ((ISupportInitialize)langRes1).BeginInit();
            SuspendLayout();
            langRes1.SetLRSable(vlValidator, LRSOption.Yes);
            // 
            // btnNo
            // 
            btnNo.AccessibleRole = AccessibleRole.PushButton;
            btnNo.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            btnNo.ColorTable = eButtonColor.OrangeWithBackground;
            btnNo.DialogResult = DialogResult.No;
            btnNo.Font = new Font("Tahoma", 8.25f, FontStyle.Regular, GraphicsUnit.Point, ((byte)(238)));
            btnNo.Location = new Point(387, 188);
            langRes1.SetLRSable(btnNo, LRSOption.Yes);
            btnNo.Name = "btnNo";
            btnNo.Size = new Size(118, 28);
            btnNo.Style = eDotNetBarStyle.StyleManagerControlled;
            btnNo.TabIndex = 5;
            btnNo.Text = "No";
            // 
            // btnYes
            // 
            btnYes.AccessibleRole = AccessibleRole.PushButton;
            btnYes.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            btnYes.ColorTable = eButtonColor.OrangeWithBackground;
            btnYes.DialogResult = DialogResult.Yes;
            btnYes.Font = new Font("Tahoma", 8.25f, FontStyle.Regular, GraphicsUnit.Point, ((byte)(238)));
            btnYes.Location = new Point(263, 188);
            langRes1.SetLRSable(btnYes, LRSOption.Yes);
            btnYes.Name = "btnYes";
            btnYes.Size = new Size(118, 28);
            btnYes.Style = eDotNetBarStyle.StyleManagerControlled;
            btnYes.TabIndex = 4;
            btnYes.Text = "Yes";
            // 
            // GroupBox1
            // 
            GroupBox1.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            GroupBox1.BackColor = SystemColors.Control;
            GroupBox1.Controls.Add(lblText);
            GroupBox1.Font = new Font("Tahoma", 8.25f, FontStyle.Regular, GraphicsUnit.Point, ((byte)(238)));
            GroupBox1.ForeColor = Color.FromArgb(192, 0, 0);
            GroupBox1.Location = new Point(7, 56);
            langRes1.SetLRSable(GroupBox1, LRSOption.Yes);
            GroupBox1.Name = "GroupBox1";
            GroupBox1.Size = new Size(498, 81);
            GroupBox1.TabIndex = 1;
            GroupBox1.TabStop = false;
            GroupBox1.Text = "Warning";
            // 
            // lblText
            // 
            lblText.BackColor = SystemColors.Control;
            lblText.BackgroundStyle.CornerType = eCornerType.Square;
            lblText.Dock = DockStyle.Fill;
            lblText.Font = new Font("Tahoma", 8.25f, FontStyle.Regular, GraphicsUnit.Point, ((byte)(238)));
            lblText.ForeColor = SystemColors.ControlText;
            lblText.Location = new Point(3, 17);
            langRes1.SetLRSable(lblText, LRSOption.No);
            lblText.Name = "lblText";
            lblText.Size = new Size(285, 16);
            lblText.Style = eDotNetBarStyle.StyleManagerControlled;
            lblText.TabIndex = 0;
            lblText.Text = "Jsi blbej nebo to jen delas? Chces fakt smazat harddisk C?";
            // 
            // ToolTip1
            // 
            langRes1.SetLRSable(ToolTip1, LRSOption.Yes);
            // 
            // chbQuest
            // 
            chbQuest.Anchor = AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            chbQuest.BackColor = Color.Transparent;
            chbQuest.BackgroundStyle.CornerType = eCornerType.Square;
            chbQuest.Font = new Font("Tahoma", 8.25f, FontStyle.Regular, GraphicsUnit.Point, ((byte)(238)));
            chbQuest.Location = new Point(10, 143);
            langRes1.SetLRSable(chbQuest, LRSOption.No);
            chbQuest.Name = "chbQuest";
            chbQuest.Size = new Size(118, 16);
            chbQuest.Style = eDotNetBarStyle.StyleManagerControlled;
            chbQuest.TabIndex = 2;
            chbQuest.Text = "Smaznout i soubory";
            // 
            // GroupBox2
            // 
            GroupBox2.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
            GroupBox2.BackColor = SystemColors.Control;
            GroupBox2.Controls.Add(txtFile);
            GroupBox2.Font = new Font("Tahoma", 8.25f, FontStyle.Regular, GraphicsUnit.Point, ((byte)(238)));
            GroupBox2.ForeColor = Color.FromArgb(192, 0, 0);
            GroupBox2.Location = new Point(7, 3);
            langRes1.SetLRSable(GroupBox2, LRSOption.Yes);
            GroupBox2.Name = "GroupBox2";
            GroupBox2.Size = new Size(498, 46);
            GroupBox2.TabIndex = 0;
            GroupBox2.TabStop = false;
            GroupBox2.Text = "File";
            // 
            // txtFile
            // 
            txtFile.BackColor = SystemColors.Control;
            txtFile.Border.CornerType = eCornerType.Square;
            txtFile.DisabledBackColor = Color.White;
            txtFile.Dock = DockStyle.Fill;
            txtFile.Font = new Font("Tahoma", 8.25f, FontStyle.Regular, GraphicsUnit.Point, ((byte)(238)));
            txtFile.ForeColor = Color.Black;
            txtFile.Location = new Point(3, 17);
            langRes1.SetLRSable(txtFile, LRSOption.No);
            txtFile.Name = "txtFile";
            txtFile.ReadOnly = true;
            txtFile.Size = new Size(492, 15);
            txtFile.TabIndex = 0;
            txtFile.Text = "TextBox1";
            // 
            // chDoNotShow
            // 
            chDoNotShow.Anchor = AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            chDoNotShow.BackColor = Color.Transparent;
            chDoNotShow.BackgroundStyle.CornerType = eCornerType.Square;
            chDoNotShow.Font = new Font("Tahoma", 8.25f, FontStyle.Regular, GraphicsUnit.Point, ((byte)(238)));
            chDoNotShow.Location = new Point(10, 165);
            langRes1.SetLRSable(chDoNotShow, LRSOption.No);
            chDoNotShow.Name = "chDoNotShow";
            chDoNotShow.Size = new Size(134, 16);
            chDoNotShow.Style = eDotNetBarStyle.StyleManagerControlled;
            chDoNotShow.TabIndex = 3;
            chDoNotShow.Text = "Do not show this again";
            chDoNotShow.Visible = false;
            // 
            // pnlMain
            // 
            pnlMain.CanvasColor = SystemColors.Control;
            pnlMain.ColorSchemeStyle = eDotNetBarStyle.StyleManagerControlled;
            pnlMain.Controls.Add(btnYes);
            pnlMain.Controls.Add(btnNo);
            pnlMain.Controls.Add(GroupBox1);
            pnlMain.Controls.Add(chDoNotShow);
            pnlMain.Controls.Add(chbQuest);
            pnlMain.Controls.Add(GroupBox2);
            pnlMain.DisabledBackColor = Color.Empty;
            pnlMain.Dock = DockStyle.Fill;
            pnlMain.Font = new Font("Tahoma", 8.25f, FontStyle.Regular, GraphicsUnit.Point, ((byte)(238)));
            pnlMain.Location = new Point(5, 29);
            langRes1.SetLRSable(pnlMain, LRSOption.No);
            pnlMain.Name = "pnlMain";
            pnlMain.Size = new Size(511, 228);
            pnlMain.Style.Alignment = StringAlignment.Center;
            pnlMain.Style.BackColor1.ColorSchemePart = eColorSchemePart.PanelBackground;
            pnlMain.Style.Border = eBorderType.SingleLine;
            pnlMain.Style.BorderColor.ColorSchemePart = eColorSchemePart.PanelBorder;
            pnlMain.Style.ForeColor.ColorSchemePart = eColorSchemePart.PanelText;
            pnlMain.Style.GradientAngle = 90;
            pnlMain.TabIndex = 0;
            pnlMain.Text = "AbsolutePanelC1";
            // 
            // RibbonMainC1
            // 
            RibbonMainC1.AutoExpand = false;
            RibbonMainC1.BackColor = Color.FromArgb(255, 255, 255);
            RibbonMainC1.BackgroundStyle.CornerType = eCornerType.Square;
            RibbonMainC1.CanCustomize = false;
            RibbonMainC1.CaptionHeight = 26;
            RibbonMainC1.CaptionVisible = true;
            RibbonMainC1.Dock = DockStyle.Top;
            RibbonMainC1.Font = new Font("Tahoma", 8.25f, FontStyle.Regular, GraphicsUnit.Point, ((byte)(238)));
            RibbonMainC1.ForeColor = Color.Black;
            RibbonMainC1.KeyTipsFont = new Font("Tahoma", 7f);
            RibbonMainC1.Location = new Point(5, 1);
            langRes1.SetLRSable(RibbonMainC1, LRSOption.No);
            RibbonMainC1.Name = "RibbonMainC1";
            RibbonMainC1.QuickToolbarItems.AddRange(new BaseItem[] { btnHelp });
            RibbonMainC1.Size = new Size(511, 28);
            RibbonMainC1.Style = eDotNetBarStyle.StyleManagerControlled;
            RibbonMainC1.SystemText.MaximizeRibbonText = "&Maximize the Ribbon";
            RibbonMainC1.SystemText.MinimizeRibbonText = "Mi&nimize the Ribbon";
            RibbonMainC1.SystemText.QatAddItemText = "&Add to Quick Access Toolbar";
            RibbonMainC1.SystemText.QatCustomizeMenuLabel = "<b>Customize Quick Access Toolbar</b>";
            RibbonMainC1.SystemText.QatCustomizeText = "&Customize Quick Access Toolbar...";
            RibbonMainC1.SystemText.QatDialogAddButton = "&Add >>";
            RibbonMainC1.SystemText.QatDialogCancelButton = "Cancel";
            RibbonMainC1.SystemText.QatDialogCaption = "Customize Quick Access Toolbar";
            RibbonMainC1.SystemText.QatDialogCategoriesLabel = "&Choose commands from:";
            RibbonMainC1.SystemText.QatDialogOkButton = "OK";
            RibbonMainC1.SystemText.QatDialogPlacementCheckbox = "&Place Quick Access Toolbar below the Ribbon";
            RibbonMainC1.SystemText.QatDialogRemoveButton = "&Remove";
            RibbonMainC1.SystemText.QatPlaceAboveRibbonText = "&Place Quick Access Toolbar above the Ribbon";
            RibbonMainC1.SystemText.QatPlaceBelowRibbonText = "&Place Quick Access Toolbar below the Ribbon";
            RibbonMainC1.SystemText.QatRemoveItemText = "&Remove from Quick Access Toolbar";
            RibbonMainC1.TabGroupHeight = 0;
            RibbonMainC1.TabIndex = 1;
            RibbonMainC1.Text = "@ribbonMainC1";
            // 
            // btnHelp
            // 
            btnHelp.AutoExpandOnClick = true;
            btnHelp.ButtonStyle = eButtonStyle.ImageAndText;
            btnHelp.ImageFixedSize = new Size(16, 16);
            btnHelp.ItemAlignment = eItemAlignment.Far;
            langRes1.SetLRSable(btnHelp, LRSOption.Yes);
            btnHelp.Name = "btnHelp";
            btnHelp.Shortcuts.Add(eShortcut.F1);
            btnHelp.Tooltip = "Open the help file";
            btnHelp.ToolTipText = "Open the help file";
            // 
            // langRes1
            // 
            langRes1.ControlClass = "frmSimpleQuestion";
            langRes1.Namespace = "";
            langRes1.Parent = this;
            // 
            // frmSimpleQuestion
            // 
            AcceptButton = btnYes;
            AutoScaleDimensions = new SizeF(96f, 96f);
            CancelButton = btnNo;
            ClientSize = new Size(521, 262);
            Controls.Add(pnlMain);
            Controls.Add(RibbonMainC1);
            FormBorderStyle = FormBorderStyle.SizableToolWindow;
            FormType = FormC.eFormType.Dialog;
            Icon = (Icon)resources.GetObject("$this.Icon");
            langRes1.SetLRSable(this, LRSOption.Yes);
            MaximumSize = new Size(1024, 768);
            MinimumSize = new Size(459, 262);
            Name = "frmSimpleQuestion";
            ShowIcon = false;
            StartPosition = FormStartPosition.CenterParent;
            Text = "Registering...";
            GroupBox1.ResumeLayout(false);
            GroupBox1.PerformLayout();
            GroupBox2.ResumeLayout(false);
            pnlMain.ResumeLayout(false);
            pnlMain.PerformLayout();
            ((ISupportInitialize)langRes1).EndInit();
            ResumeLayout(false);
        }
    }
}
