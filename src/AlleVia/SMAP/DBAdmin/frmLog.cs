/*
 * A dialog for switching logging on or off and choosing the log file path. The constructor loads
 * the saved path and flag from INI and sets up the browse control's save dialog. Toggling the
 * checkbox or changing the path both go through validateOKbutton, which enables OK only when
 * logging is off or the path looks absolute. When the user presses OK with logging on, OnClosing
 * checks that the target file can be created and cancels the close if it cannot.
 */
using System;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using AlleVia.Common;
using AlleVia.Common.UserInterfaces.Controls;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Base.Controls;

namespace AlleVia.SMAP.DBAdmin
{
    public class frmLog : FormC, AlleVia.SMAP.Base.Controls.IHelpProvider
    {
        private System.ComponentModel.IContainer components;

        internal AlleVia.Common.UserInterfaces.Controls.GroupBoxC grpFile;
        internal AlleVia.Common.UserInterfaces.Controls.ButtonC btnOk;
        internal AlleVia.Common.UserInterfaces.Controls.ButtonC btnCancel;
        /// <summary>
        /// Its txtPath holds the chosen path and its sfdFile is the save dialog; the constructor,
        /// validation and closing logic all read txtPath.
        /// </summary>
        internal AlleVia.SMAP.Controls.ctrBrowsePath CtrBrowsePath1;
        internal AlleVia.Common.UserInterfaces.Controls.CheckBoxC chbEnable;
        internal AlleVia.Common.UserInterfaces.Controls.CheckBoxC chbSupress;
        internal AlleVia.Common.UserInterfaces.Controls.RibbonMainC RibbonMainC1;
        private AlleVia.Common.UserInterfaces.Controls.ToolStripMenuItemC btnHelp;
        internal AlleVia.Common.UserInterfaces.Controls.AbsolutePanelC pnlMain;
        private AlleVia.Common.LangRes langRes1;
    
        public frmLog() : base()
        {
            InitializeComponent();

            // These handlers are attached before Checked is assigned from INI, so loading a true
            // value already runs the handler and the OK validation.
            this.chbEnable.CheckedChanged += new System.EventHandler(this.chbEnable_CheckedChanged);
            this.CtrBrowsePath1.BrowsePathChanged += new AlleVia.SMAP.Controls.ctrBrowsePath.BrowsePathChangedEventHandler(CtrBrowsePath1_BrowsePathChanged);

            if (!this.DesignMode) {
                HelpSettings hSet = Settings.CreateHelpSettings("DBAdmin", this.helpProvider1.GetHelpKeyword(this));
                this.Initialize(LocalLRS.CreateILRSx(), BaseSettings.SettingsManagerRoaming, hSet);

                this.btnHelp.Image = AlleVia.SMAP.Base.Resources._16_Help.ToBitmap();

                this.btnHelp.Tooltip = Singleton<LRS>.Instance["AlleVia.SMAP.Controls", "btnHelp.Tooltip", "#Help tooltip"];
                this.btnHelp.Click += delegate(object sender, EventArgs e) {
                        Help.ShowHelp(this, this.HelpNamespace, this.HelpKeyword);
                    };

                this.CtrBrowsePath1.txtPath.Text = INI.sLogPath;
                this.chbEnable.Checked = INI.bLog;

                // The group state is set directly so it matches the loaded value even when
                // assigning Checked raises no change event.
                if (this.chbEnable.Checked) {
                    this.grpFile.Enabled = true;
                } else {
                    this.grpFile.Enabled = false;
                }

                // Without a text LRS gives the bare key, which is no valid filter: the dialog then has none.
                try { this.CtrBrowsePath1.sfdFile.Filter = LocalLRS.GetStr("strHLogFiles"); } catch (ArgumentException) { }
                this.CtrBrowsePath1.sfdFile.DefaultExt = "html";
                this.CtrBrowsePath1.sfdFile.CheckFileExists = false;
                this.CtrBrowsePath1.sfdFile.CreatePrompt = false;
                this.CtrBrowsePath1.sfdFile.OverwritePrompt = false;

                // Any failure here, for example with an empty saved path, is swallowed and leaves
                // the dialog's default starting folder.
                try {
                    this.CtrBrowsePath1.sfdFile.InitialDirectory = AlleVia.SMAP.Base.FileServer.GetParentFolderName(INI.sLogPath);
                } catch {
                }
            }
        }
    
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null) {
                components.Dispose();
            }

            base.Dispose(disposing);
        }

        [System.Diagnostics.DebuggerStepThrough]
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmLog));
            this.grpFile = new AlleVia.Common.UserInterfaces.Controls.GroupBoxC();
            this.CtrBrowsePath1 = new AlleVia.SMAP.Controls.ctrBrowsePath();
            this.chbEnable = new AlleVia.Common.UserInterfaces.Controls.CheckBoxC();
            this.btnOk = new AlleVia.Common.UserInterfaces.Controls.ButtonC();
            this.btnCancel = new AlleVia.Common.UserInterfaces.Controls.ButtonC();
            this.langRes1 = new AlleVia.Common.LangRes(this.components);
            this.chbSupress = new AlleVia.Common.UserInterfaces.Controls.CheckBoxC();
            this.RibbonMainC1 = new AlleVia.Common.UserInterfaces.Controls.RibbonMainC();
            this.btnHelp = new AlleVia.Common.UserInterfaces.Controls.ToolStripMenuItemC();
            this.pnlMain = new AlleVia.Common.UserInterfaces.Controls.AbsolutePanelC();
            this.grpFile.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.langRes1)).BeginInit();
            this.pnlMain.SuspendLayout();
            this.SuspendLayout();
            this.langRes1.SetLRSable(this.vlValidator, AlleVia.Common.LRSOption.Localized);
            // 
            // grpFile
            // 
            this.grpFile.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.grpFile.BackColor = System.Drawing.Color.Transparent;
            this.grpFile.Controls.Add(this.CtrBrowsePath1);
            this.grpFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.grpFile.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
            this.grpFile.ForeColor = System.Drawing.Color.Black;
            this.grpFile.Location = new System.Drawing.Point(3, 3);
            this.langRes1.SetLRSable(this.grpFile, AlleVia.Common.LRSOption.Localized);
            this.grpFile.Name = "grpFile";
            this.grpFile.Size = new System.Drawing.Size(282, 64);
            this.grpFile.TabIndex = 0;
            this.grpFile.TabStop = false;
            this.grpFile.Text = "Select file";
            // 
            // CtrBrowsePath1
            // 
            this.CtrBrowsePath1.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.CtrBrowsePath1.BackColor = System.Drawing.Color.Transparent;
            this.CtrBrowsePath1.BrowseStyle = AlleVia.SMAP.Controls.ctrBrowsePath.browseStyle.NewFileSaveDialog;
            this.CtrBrowsePath1.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
            this.CtrBrowsePath1.Location = new System.Drawing.Point(8, 33);
            this.langRes1.SetLRSable(this.CtrBrowsePath1, AlleVia.Common.LRSOption.Localized);
            this.CtrBrowsePath1.Name = "CtrBrowsePath1";
            this.CtrBrowsePath1.RootDir = null;
            this.CtrBrowsePath1.Size = new System.Drawing.Size(266, 24);
            this.CtrBrowsePath1.strStartPath = null;
            this.CtrBrowsePath1.TabIndex = 0;
            // 
            // chbEnable
            // 
            this.chbEnable.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.chbEnable.BackColor = System.Drawing.Color.Transparent;
            this.chbEnable.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.chbEnable.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
            this.chbEnable.Location = new System.Drawing.Point(11, 73);
            this.langRes1.SetLRSable(this.chbEnable, AlleVia.Common.LRSOption.Localized);
            this.chbEnable.Name = "chbEnable";
            this.chbEnable.Size = new System.Drawing.Size(94, 16);
            this.chbEnable.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.chbEnable.TabIndex = 1;
            this.chbEnable.Text = "Enable logging";
            // 
            // btnOk
            // 
            this.btnOk.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton;
            this.btnOk.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnOk.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground;
            this.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK;
            this.btnOk.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
            this.btnOk.Location = new System.Drawing.Point(15, 147);
            this.langRes1.SetLRSable(this.btnOk, AlleVia.Common.LRSOption.Localized);
            this.btnOk.Name = "btnOk";
            this.btnOk.Size = new System.Drawing.Size(128, 28);
            this.btnOk.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.btnOk.TabIndex = 3;
            this.btnOk.Text = "Ok";
            // 
            // btnCancel
            // 
            this.btnCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton;
            this.btnCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnCancel.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground;
            this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.btnCancel.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
            this.btnCancel.Location = new System.Drawing.Point(149, 147);
            this.langRes1.SetLRSable(this.btnCancel, AlleVia.Common.LRSOption.Localized);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(128, 28);
            this.btnCancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.btnCancel.TabIndex = 4;
            this.btnCancel.Text = "Cancel";
			// 
			// langRes1
			// 
			this.langRes1.ControlClass = "frmLog";
			this.langRes1.Namespace = "";
			this.langRes1.Parent = this;
			// 
			// chbSupress
			// 
			this.chbSupress.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
						| System.Windows.Forms.AnchorStyles.Right)));
			this.chbSupress.BackColor = System.Drawing.Color.Transparent;
			this.chbSupress.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.chbSupress.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
			this.chbSupress.Location = new System.Drawing.Point(11, 95);
			this.langRes1.SetLRSable(this.chbSupress, AlleVia.Common.LRSOption.Localized);
			this.chbSupress.Name = "chbSupress";
			this.chbSupress.Size = new System.Drawing.Size(218, 16);
			this.chbSupress.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
			this.chbSupress.TabIndex = 2;
			this.chbSupress.Text = "#Supress messages during adding parts";
			// 
			// RibbonMainC1
			// 
			this.RibbonMainC1.AutoExpand = false;
			this.RibbonMainC1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))));
			this.RibbonMainC1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
			this.RibbonMainC1.CanCustomize = false;
			this.RibbonMainC1.CaptionHeight = 26;
			this.RibbonMainC1.CaptionVisible = true;
			this.RibbonMainC1.Dock = System.Windows.Forms.DockStyle.Top;
			this.RibbonMainC1.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
			this.RibbonMainC1.ForeColor = System.Drawing.Color.Black;
			this.RibbonMainC1.KeyTipsFont = new System.Drawing.Font("Tahoma", 7F);
			this.RibbonMainC1.Location = new System.Drawing.Point(5, 1);
			this.langRes1.SetLRSable(this.RibbonMainC1, AlleVia.Common.LRSOption.Free);
			this.RibbonMainC1.Name = "RibbonMainC1";
			this.RibbonMainC1.QuickToolbarItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.btnHelp});
			this.RibbonMainC1.Size = new System.Drawing.Size(290, 28);
			this.RibbonMainC1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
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
			this.langRes1.SetLRSable(this.btnHelp, AlleVia.Common.LRSOption.Localized);
			this.btnHelp.Name = "btnHelp";
			this.btnHelp.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.F1);
			this.btnHelp.Tooltip = "Open the help file";
			this.btnHelp.ToolTipText = "Open the help file";
			// 
			// pnlMain
			// 
			this.pnlMain.CanvasColor = System.Drawing.SystemColors.Control;
			this.pnlMain.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
			this.pnlMain.DisabledBackColor = System.Drawing.Color.Empty;
			this.pnlMain.Controls.Add(this.grpFile);
			this.pnlMain.Controls.Add(this.btnCancel);
			this.pnlMain.Controls.Add(this.chbEnable);
			this.pnlMain.Controls.Add(this.chbSupress);
			this.pnlMain.Controls.Add(this.btnOk);
			this.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill;
			this.pnlMain.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
			this.pnlMain.Location = new System.Drawing.Point(5, 29);
			this.langRes1.SetLRSable(this.pnlMain, AlleVia.Common.LRSOption.Free);
			this.pnlMain.Name = "pnlMain";
			this.pnlMain.Size = new System.Drawing.Size(290, 185);
			this.pnlMain.Style.Alignment = System.Drawing.StringAlignment.Center;
			this.pnlMain.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground;
			this.pnlMain.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine;
			this.pnlMain.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder;
			this.pnlMain.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText;
			this.pnlMain.Style.GradientAngle = 90;
			this.pnlMain.TabIndex = 0;
			this.pnlMain.Text = "AbsolutePanelC1";
			// 
			// frmLog
			// 
			this.AcceptButton = this.btnOk;
			this.AutoScaleDimensions = new System.Drawing.SizeF(96F, 96F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi;
			this.CancelButton = this.btnCancel;
			this.ClientSize = new System.Drawing.Size(300, 219);
            this.Controls.Add(this.pnlMain);
            this.Controls.Add(this.RibbonMainC1);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow;
			this.FormType = AlleVia.Common.UserInterfaces.Controls.FormC.eFormType.ChildDialog;
			this.HelpKeyword = "Logging.htm";
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.langRes1.SetLRSable(this, AlleVia.Common.LRSOption.Localized);
			this.MaximumSize = new System.Drawing.Size(800, 219);
			this.MinimumSize = new System.Drawing.Size(300, 219);
			this.Name = "frmLog";
			this.ShowIcon = false;
			this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
			this.Text = "frmLog";
			this.grpFile.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.langRes1)).EndInit();
			this.pnlMain.ResumeLayout(false);
			this.pnlMain.PerformLayout();
			this.ResumeLayout(false);

        }

        private void chbEnable_CheckedChanged(object sender, System.EventArgs e)
        {
            this.grpFile.Enabled = this.chbEnable.Checked;
            validateOKbutton();
        }

        protected override void OnClosing(System.ComponentModel.CancelEventArgs e)
        {
            base.OnClosing(e);

            // The file checks run only for an OK close with logging enabled; Cancel, or OK with
            // logging off, closes without touching the file system.
            if (this.DialogResult == System.Windows.Forms.DialogResult.OK && this.chbEnable.Checked) {
                if ( (string.IsNullOrEmpty(this.CtrBrowsePath1.txtPath.Text)) & (this.chbEnable.Checked == true) ) {
                    ((IMsgBox)MsgBox.Create()).Show(Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "dbaChooseLog", "#<dbaChooseLog>"], MessageBoxIcon.Asterisk, Branding.AppName);
                    // Setting Cancel keeps the form open, but execution continues into the checks
                    // below with the empty path.
                    e.Cancel = true;
                }

                // If the file exists and the user declines to overwrite, the method returns
                // without setting Cancel, so the dialog still closes with OK.
                if (FileServer.FileExists(this.CtrBrowsePath1.txtPath.Text) && ((IMsgBox)MsgBox.Create()).Show(Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "dba.overwriteLog", "#<dba.overwriteLog>"], MessageBoxButtons.YesNo, MessageBoxIcon.Question, this.Text) != DialogResult.Yes) {
                    return;
                }

                this.Cursor = Cursors.WaitCursor;
                try {
                    // The write is a probe of whether the path can be created; its exceptions are
                    // ignored because the FileExists check below decides the outcome.
                    FileServer.WriteToTextFile(this.CtrBrowsePath1.txtPath.Text, "blank file", false);
                } catch (Exception) {
                }

                if (!FileServer.FileExists(this.CtrBrowsePath1.txtPath.Text)) {
                    ((IMsgBox)MsgBox.Create()).Show(Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "dbaCannotcreateLog", "#<dbaCannotcreateLog>"], MessageBoxIcon.Asterisk, Branding.AppName);
                    e.Cancel = true;
                } else {
                    try {
                        // The probe file is deleted after a successful check, so an existing file
                        // the user agreed to overwrite is removed as well.
                        FileServer.DeleteFile(this.CtrBrowsePath1.txtPath.Text, true);
                    } catch {
                    }
                }

                this.Cursor = Cursors.Default;
            }
        }

        private void CtrBrowsePath1_BrowsePathChanged()
        {
            validateOKbutton();
        }

        /// <summary>
        /// OK is enabled whenever logging is off, and otherwise only when IsValidPath accepts the
        /// text.
        /// </summary>
        private void validateOKbutton()
        {
            var enabled = this.chbEnable.Checked;
            
            if (enabled) 
                enabled = this.IsValidPath(CtrBrowsePath1.txtPath.Text);
            else
                enabled = true;
            
            this.btnOk.Enabled = enabled;
        }

        /// <summary>
        /// Validate that we have a reasonable path. We want either:
        /// - UNC path: \\abc...
        /// - Local absolute path: x:\... (or /... where '/' separates folders)
        /// </summary>
        private bool IsValidPath(string strPath)
        {
            // Strings.Len returns 0 for null, so null and short inputs return false; the length
            // check also makes strPath[0] safe below.
            if (Strings.Len(strPath) < 3)
                return false;

            int iFwdSlash = strPath.IndexOf('\\');
            int iColon = strPath.IndexOf(':');

            // Examples: "C:\logs\a.html" has the colon at 1 and the first backslash at 2, so it
            // passes; "C:logs\a" has its first backslash at 6, so it fails; "\\srv\share" passes
            // through the first test.
            return strPath.StartsWith(@"\\") | (Char.IsLetter(strPath[0]) & (iFwdSlash == 2) & (iColon == 1))
                | (System.IO.Path.DirectorySeparatorChar == '/' & strPath[0] == '/');
        }

        public System.Windows.Forms.HelpProvider HelpProvider {
            get { return this.helpProvider1; }
        }

        /// <summary>
        /// The Lrs argument is not used; the method instead calls EndInit again on langRes1, the
        /// component that the controls were registered with through SetLRSable.
        /// </summary>
        public override void Localize(AlleVia.Common.ILRS Lrs)
        {
            langRes1.CallInEndInit = true;
            langRes1.EndInit();
        }
    }
}
