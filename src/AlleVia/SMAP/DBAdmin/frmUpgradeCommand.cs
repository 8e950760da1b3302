/*
 * A three-step wizard hosts step controls inside pnlMain and shows one at a time, all built over
 * one shared UpgradeCommandContext. Navigation is driven by the visible step's child index in
 * pnlMain. Next lets the outgoing step collect its data, moves forward, and starts the new step if
 * it is a process step. EnableButtons recomputes which buttons show from that index after every
 * move. Closing the form clears the shared context.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using AlleVia.Common.UserInterfaces.Controls;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Utilities.UpgradeCommandN;
using AlleVia.Common;

namespace AlleVia.SMAP.DBAdmin
{
    public partial class frmUpgradeCommand : Common.UserInterfaces.Controls.FormC
    {
        /// <summary>
        /// Handed to every step in InitSteps, so the steps read and write the same state; it is
        /// cleared and released when the form closes.
        /// </summary>
        UpgradeCommandContext Context;
        /// <summary>
        /// The one step currently visible; it stays null when the parameterless constructor is used
        /// alone, since that adds no steps.
        /// </summary>
        private Control ActiveStep;

        #region Constructors
        public frmUpgradeCommand()
        {
            InitializeComponent();
            HelpSettings helpSettings = Settings.CreateHelpSettings("DBAdmin", this.helpProvider1.GetHelpKeyword(this));
            this.Initialize(LocalLRS.CreateILRSx(), BaseSettings.SettingsManagerRoaming, helpSettings);

            ((DevComponents.DotNetBar.ButtonItem)this.btnHelp).Image = global::AlleVia.SMAP.Base.Resources._16_Help.ToBitmap();
            ((DevComponents.DotNetBar.BaseItem)this.btnHelp).Tooltip = Singleton<LRS>.Instance["AlleVia.SMAP.Controls", "btnHelp.Tooltip", "#Help tooltip"];
            ((DevComponents.DotNetBar.BaseItem)this.btnHelp).Click += new System.EventHandler((sender, e) => { Help.ShowHelp(this, this.HelpNamespace, this.HelpKeyword); });
            this.FormClosing += FrmUpgradeCommand_FormClosing;
        }

        private void FrmUpgradeCommand_FormClosing(object sender, FormClosingEventArgs e)
        {
            if (Context != null)
            {
                // Runs on any close, whether from Cancel, Close or the window frame, so the shared
                // state does not outlive the wizard.
                Context.Clear();
            }
            Context = null;
        }

        /// <summary>
        /// Chaining to this() builds pnlMain and the buttons before InitSteps adds steps into it
        /// and EnableButtons sets the buttons.
        /// </summary>
        public frmUpgradeCommand(UpgradeCommandContext context) : this()
        {
            Context = context;
            InitSteps(context);
            EnableButtons();
        }

        #endregion Constructors
        #region Private Members
        /// <summary>
        /// Because steps are added in order, the child index is the step number: Step1 is 0 and
        /// Step3 is 2. It is -1 before any step is active.
        /// </summary>
        int ActiveStepIndex
        {
            get
            {
                if (ActiveStep != null)
                {
                    return this.pnlMain.Controls.GetChildIndex(ActiveStep);
                }
                return (-1);
            }
        }

        /// <summary>
        /// Counts every child of pnlMain, so the button logic assumes pnlMain holds only the step
        /// controls.
        /// </summary>
        int StepCount
        {
            get
            {
                return pnlMain.Controls.Count;
            }
        }

        /// <summary>
        /// Hiding every child first keeps exactly one step visible under the fill docking.
        /// </summary>
        private void SetActiveStep(Control stepControl)
        {
            foreach (object item in pnlMain.Controls)
            {
                (item as Control).Visible = false;
            }
            ActiveStep = stepControl;
            stepControl.Visible = true;
        }

        /// <summary>
        /// The Add order fixes the wizard order; every step gets the same context instance.
        /// </summary>
        private void InitSteps(UpgradeCommandContext context)
        {
            pnlMain.Controls.Add(new ctrlUpgradeCmdStep1(context));
            pnlMain.Controls.Add(new ctrlUpgradeCmdStep2(context));
            pnlMain.Controls.Add(new ctrlUpgradeCmdStep3(context));

            foreach (Control item in pnlMain.Controls)
            {
                item.Visible = false;
                item.Dock = DockStyle.Fill;
                item.TabStop = false;
            }

            if (pnlMain.Controls.Count > 0)
            {
                SetActiveStep(this.pnlMain.Controls[0]);
            }
        }

        /// <summary>
        /// Next is only offered by EnableButtons while a later step exists, since the index below
        /// is not range-checked.
        /// </summary>
        void Next()
        {
            if (ActiveStep == null) { return; }
            var activeCtrl = ActiveStep as IUpgradeCommandStep;
            if (activeCtrl != null)
            {
                // Data is collected before the step is hidden, so the context is filled in before
                // the next step runs.
                activeCtrl.CollectData();
            }
            var step = pnlMain.Controls[ActiveStepIndex + 1];
            SetActiveStep(step);
            // Buttons are updated before processing starts, so on the last step only Abort is
            // visible while the process runs.
            EnableButtons();

            var prcStep = ActiveStep as IUpgradeCommandProcessStep;
            if (prcStep != null)
            {
                prcStep.ProcessFinished += PrcStep_ProcessFinished;
                prcStep.Process();
            }
        }

        /// <summary>
        /// Only the final step's completion swaps the buttons to Close alone.
        /// </summary>
        private void PrcStep_ProcessFinished(object sender, EventArgs e)
        {
            if (sender is ctrlUpgradeCmdStep3)
            {
                ChangeVisibility(false, this.btnNext, this.btnCancel, this.btnBack, this.btnClose, this.btnAbort);
                ChangeVisibility(true, this.btnClose);
            }
        }

        /// <summary>
        /// EnableButtons hides Back on the first step, so the index here stays at 0 or above.
        /// </summary>
        void Back()
        {
            if (ActiveStep == null) { return; }
            var step = pnlMain.Controls[ActiveStepIndex - 1];
            SetActiveStep(step);
            EnableButtons();
        }

        /// <summary>
        /// With three steps, index 0 shows Next and Cancel, index 1 (1+2==3) shows Start, Cancel
        /// and Back, and index 2 (2+1==3) shows only Abort.
        /// </summary>
        void EnableButtons()
        {
            if (ActiveStepIndex + 1 == StepCount)
            {
                ChangeVisibility(false, this.btnNext, this.btnCancel, this.btnBack, this.btnClose, this.btnStart);
                ChangeVisibility(true, this.btnAbort);
            }
            else if (ActiveStepIndex + 2 == StepCount)
            {
                ChangeVisibility(false, this.btnNext, this.btnClose, this.btnAbort);
                ChangeVisibility(true, this.btnCancel, this.btnStart);
                btnBack.Visible = ActiveStepIndex != 0;
            }
            else
            {
                ChangeVisibility(false, this.btnClose, this.btnAbort, this.btnStart);
                ChangeVisibility(true, this.btnNext, this.btnCancel);
                btnBack.Visible = ActiveStepIndex != 0;
            }
        }

        private void ChangeVisibility(bool visible, params Control[] controls)
        {
            foreach (var item in controls)
            {
                item.Visible = visible;
            }
        }

        #endregion Private Members

        #region Event Handlers
        private void btnNext_Click(object sender, EventArgs e)
        {
            Next();
        }

        private void btnBack_Click(object sender, EventArgs e)
        {
            Back();
        }

        private void btnCancel_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void btnClose_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// Abort only acts on a process step; afterwards Close is the sole way out.
        /// </summary>
        private void btnAbort_Click(object sender, EventArgs e)
        {
            var prcCtrl = ActiveStep as IUpgradeCommandProcessStep;
            if (prcCtrl != null)
            {
                prcCtrl.Abort();

                ChangeVisibility(false, this.btnAbort, this.btnBack, this.btnNext, this.btnCancel, this.btnStart);
                ChangeVisibility(true, this.btnClose);
            }
        }

        /// <summary>
        /// Start reuses Next, so leaving the second-to-last step enters the final step and begins
        /// its processing.
        /// </summary>
        private void btnStart_Click(object sender, EventArgs e)
        {
            Next();
        }

        #endregion Event Handlers
        #region Component Designer generated code
        /// <summary>
        /// Required designer variable.
        /// </summary>

        private System.ComponentModel.IContainer components = null;

        private ButtonC btnNext;
        private ButtonC btnBack;
        private ButtonC btnCancel;
        private RibbonMainC ribbonMainC1;
        private DevComponents.DotNetBar.RibbonTabItem ribbonTabItem1;
        private DevComponents.DotNetBar.RibbonTabItem ribbonTabItem2;
        private Panel pnlMain;
        private AbsolutePanelC panel1;
        private ToolStripMenuItemC toolStripMenuItemC1;
        private ToolStripMenuItemC toolStripMenuItemC2;
        private ToolStripMenuItemC toolStripMenuItemC3;
        private ToolStripMenuItemC btnHelp;
        private LangRes langRes1;
        private FlowLayoutPanel flowLayoutPanel1;
        private ButtonC btnAbort;
        private ButtonC btnClose;
        private ButtonC btnStart;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            // Step controls added to pnlMain are children of the form, so the base disposal covers
            // them; components holds only designer-created components such as langRes1.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            components = new System.ComponentModel.Container();
            btnNext = new ButtonC();
            btnBack = new ButtonC();
            btnCancel = new ButtonC();
            ribbonMainC1 = new RibbonMainC();
            btnHelp = new ToolStripMenuItemC();
            ribbonTabItem1 = new DevComponents.DotNetBar.RibbonTabItem();
            ribbonTabItem2 = new DevComponents.DotNetBar.RibbonTabItem();
            pnlMain = new Panel();
            panel1 = new AbsolutePanelC();
            flowLayoutPanel1 = new FlowLayoutPanel();
            btnAbort = new ButtonC();
            btnStart = new ButtonC();
            btnClose = new ButtonC();
            toolStripMenuItemC1 = new ToolStripMenuItemC();
            toolStripMenuItemC2 = new ToolStripMenuItemC();
            toolStripMenuItemC3 = new ToolStripMenuItemC();
            langRes1 = new LangRes(components);
            panel1.SuspendLayout();
            flowLayoutPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)langRes1).BeginInit();
            SuspendLayout();
            // 
            // vlValidator
            // 
            langRes1.SetLRSable(vlValidator, LRSOption.None);
            // 
            // btnNext
            // 
            btnNext.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton;
            btnNext.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            btnNext.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground;
            btnNext.Font = new System.Drawing.Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, 0);
            btnNext.Location = new System.Drawing.Point(625, 3);
            langRes1.SetLRSable(btnNext, LRSOption.None);
            btnNext.Name = "btnNext";
            btnNext.Size = new Size(75, 23);
            btnNext.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            btnNext.TabIndex = 4;
            btnNext.Text = "Next";
            btnNext.Click += new EventHandler(btnNext_Click);
            // 
            // btnBack
            // 
            btnBack.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton;
            btnBack.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            btnBack.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground;
            btnBack.Font = new System.Drawing.Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, 0);
            btnBack.Location = new System.Drawing.Point(463, 3);
            langRes1.SetLRSable(btnBack, LRSOption.None);
            btnBack.Name = "btnBack";
            btnBack.Size = new Size(75, 23);
            btnBack.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            btnBack.TabIndex = 2;
            btnBack.Text = "Back";
            btnBack.Click += new EventHandler(btnBack_Click);
            // 
            // btnCancel
            // 
            btnCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton;
            btnCancel.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            btnCancel.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground;
            btnCancel.Font = new System.Drawing.Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, 0);
            btnCancel.Location = new System.Drawing.Point(382, 3);
            langRes1.SetLRSable(btnCancel, LRSOption.None);
            btnCancel.Name = "btnCancel";
            btnCancel.Size = new Size(75, 23);
            btnCancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            btnCancel.TabIndex = 1;
            btnCancel.Text = "Cancel";
            btnCancel.Click += new EventHandler(btnCancel_Click);
            // 
            // ribbonMainC1
            // 
            ribbonMainC1.BackColor = System.Drawing.Color.FromArgb(255, 255, 255);
            ribbonMainC1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            ribbonMainC1.CanCustomize = false;
            ribbonMainC1.CaptionHeight = 26;
            ribbonMainC1.CaptionVisible = true;
            ribbonMainC1.Dock = DockStyle.Top;
            ribbonMainC1.Font = new System.Drawing.Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, 0);
            ribbonMainC1.ForeColor = System.Drawing.Color.Black;
            ribbonMainC1.KeyTipsFont = new System.Drawing.Font("Tahoma", 7F);
            ribbonMainC1.Location = new System.Drawing.Point(5, 1);
            langRes1.SetLRSable(ribbonMainC1, LRSOption.Default);
            ribbonMainC1.Name = "ribbonMainC1";
            ribbonMainC1.QuickToolbarItems.AddRange(new DevComponents.DotNetBar.BaseItem[] { btnHelp });
            ribbonMainC1.Size = new Size(790, 28);
            ribbonMainC1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            ribbonMainC1.SystemText.MaximizeRibbonText = "&Maximize the Ribbon";
            ribbonMainC1.SystemText.MinimizeRibbonText = "Mi&nimize the Ribbon";
            ribbonMainC1.SystemText.QatAddItemText = "&Add to Quick Access Toolbar";
            ribbonMainC1.SystemText.QatCustomizeMenuLabel = "<b>Customize Quick Access Toolbar</b>";
            ribbonMainC1.SystemText.QatCustomizeText = "&Customize Quick Access Toolbar...";
            ribbonMainC1.SystemText.QatDialogAddButton = "&Add >>";
            ribbonMainC1.SystemText.QatDialogCancelButton = "Cancel";
            ribbonMainC1.SystemText.QatDialogCaption = "Customize Quick Access Toolbar";
            ribbonMainC1.SystemText.QatDialogCategoriesLabel = "&Choose commands from:";
            ribbonMainC1.SystemText.QatDialogOkButton = "OK";
            ribbonMainC1.SystemText.QatDialogPlacementCheckbox = "&Place Quick Access Toolbar below the Ribbon";
            ribbonMainC1.SystemText.QatDialogRemoveButton = "&Remove";
            ribbonMainC1.SystemText.QatPlaceAboveRibbonText = "&Place Quick Access Toolbar above the Ribbon";
            ribbonMainC1.SystemText.QatPlaceBelowRibbonText = "&Place Quick Access Toolbar below the Ribbon";
            ribbonMainC1.SystemText.QatRemoveItemText = "&Remove from Quick Access Toolbar";
            ribbonMainC1.TabGroupHeight = 0;
            ribbonMainC1.TabIndex = 0;
            ribbonMainC1.Text = "ribbonMainC1";
            // 
            // btnHelp
            // 
            btnHelp.ImageFixedSize = new System.Drawing.Size(16, 16);
            btnHelp.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far;
            langRes1.SetLRSable(btnHelp, LRSOption.None);
            btnHelp.Name = "btnHelp";
            btnHelp.ToolTipText = "";
            // 
            // ribbonTabItem1
            // 
            ribbonTabItem1.Checked = true;
            langRes1.SetLRSable(ribbonTabItem1, LRSOption.None);
            ribbonTabItem1.Name = "ribbonTabItem1";
            ribbonTabItem1.Text = "ribbonTabItem1";
            // 
            // ribbonTabItem2
            // 
            langRes1.SetLRSable(ribbonTabItem2, LRSOption.None);
            ribbonTabItem2.Name = "ribbonTabItem2";
            ribbonTabItem2.Text = "ribbonTabItem2";
            // 
            // pnlMain
            // 
            pnlMain.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            pnlMain.Location = new System.Drawing.Point(0, 0);
            langRes1.SetLRSable(pnlMain, LRSOption.None);
            pnlMain.Name = "pnlMain";
            pnlMain.Size = new Size(790, 425);
            pnlMain.TabIndex = 0;
            // 
            // panel1
            // 
            panel1.Controls.Add(flowLayoutPanel1);
            panel1.Controls.Add(pnlMain);
            panel1.DisabledBackColor = System.Drawing.Color.Empty;
            panel1.Dock = DockStyle.Fill;
            panel1.Font = new System.Drawing.Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, 0);
            panel1.Location = new System.Drawing.Point(5, 29);
            langRes1.SetLRSable(panel1, LRSOption.None);
            panel1.Name = "panel1";
            panel1.Size = new Size(790, 466);
            panel1.TabIndex = 0;
            // 
            // flowLayoutPanel1
            // 
            flowLayoutPanel1.Anchor = AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            flowLayoutPanel1.Controls.Add(btnAbort);
            flowLayoutPanel1.Controls.Add(btnNext);
            flowLayoutPanel1.Controls.Add(btnStart);
            flowLayoutPanel1.Controls.Add(btnBack);
            flowLayoutPanel1.Controls.Add(btnCancel);
            flowLayoutPanel1.Controls.Add(btnClose);
            flowLayoutPanel1.Location = new System.Drawing.Point(3, 434);
            langRes1.SetLRSable(flowLayoutPanel1, LRSOption.None);
            flowLayoutPanel1.Name = "flowLayoutPanel1";
            flowLayoutPanel1.RightToLeft = RightToLeft.Yes;
            flowLayoutPanel1.Size = new Size(784, 29);
            flowLayoutPanel1.TabIndex = 1;
            // 
            // btnAbort
            // 
            btnAbort.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton;
            btnAbort.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            btnAbort.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground;
            btnAbort.Font = new System.Drawing.Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, 0);
            btnAbort.Location = new System.Drawing.Point(706, 3);
            langRes1.SetLRSable(btnAbort, LRSOption.None);
            btnAbort.Name = "btnAbort";
            btnAbort.Size = new Size(75, 23);
            btnAbort.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            btnAbort.TabIndex = 5;
            btnAbort.Text = "Abort";
            btnAbort.Click += new EventHandler(btnAbort_Click);
            // 
            // btnStart
            // 
            btnStart.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton;
            btnStart.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            btnStart.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground;
            btnStart.Font = new System.Drawing.Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, 0);
            btnStart.Location = new System.Drawing.Point(544, 3);
            langRes1.SetLRSable(btnStart, LRSOption.None);
            btnStart.Name = "btnStart";
            btnStart.Size = new Size(75, 23);
            btnStart.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            btnStart.TabIndex = 3;
            btnStart.Text = "Start";
            btnStart.Click += new EventHandler(btnStart_Click);
            // 
            // btnClose
            // 
            btnClose.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton;
            btnClose.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            btnClose.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground;
            btnClose.Font = new System.Drawing.Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, 0);
            btnClose.Location = new System.Drawing.Point(301, 3);
            langRes1.SetLRSable(btnClose, LRSOption.None);
            btnClose.Name = "btnClose";
            btnClose.Size = new Size(75, 23);
            btnClose.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            btnClose.TabIndex = 0;
            btnClose.Text = "Close";
            btnClose.Click += new EventHandler(btnClose_Click);
            // 
            // toolStripMenuItemC1
            // 
            toolStripMenuItemC1.ImageFixedSize = new System.Drawing.Size(16, 16);
            langRes1.SetLRSable(toolStripMenuItemC1, LRSOption.None);
            toolStripMenuItemC1.Name = "toolStripMenuItemC1";
            toolStripMenuItemC1.ToolTipText = "";
            // 
            // toolStripMenuItemC2
            // 
            toolStripMenuItemC2.ImageFixedSize = new System.Drawing.Size(16, 16);
            langRes1.SetLRSable(toolStripMenuItemC2, LRSOption.None);
            toolStripMenuItemC2.Name = "toolStripMenuItemC2";
            toolStripMenuItemC2.ToolTipText = "";
            // 
            // toolStripMenuItemC3
            // 
            toolStripMenuItemC3.ImageFixedSize = new System.Drawing.Size(16, 16);
            langRes1.SetLRSable(toolStripMenuItemC3, LRSOption.None);
            toolStripMenuItemC3.Name = "toolStripMenuItemC3";
            toolStripMenuItemC3.ToolTipText = "";
            // 
            // langRes1
            // 
            langRes1.ControlClass = "frmUpgradeCommand";
            langRes1.Namespace = "AlleVia.SMAP.DBAdmin";
            langRes1.Parent = this;
            // 
            // frmUpgradeCommand
            // 
            AutoScaleDimensions = new SizeF(96F, 96F);
            ClientSize = new Size(800, 500);
            Controls.Add(panel1);
            Controls.Add(ribbonMainC1);
            FormBorderStyle = FormBorderStyle.FixedToolWindow;
            FormType = Common.UserInterfaces.Controls.FormC.eFormType.FixedWizard;
            HelpKeyword = "Upgrade_Database.htm";
            langRes1.SetLRSable(this, LRSOption.None);
            MaximizeBox = false;
            MinimumSize = new Size(800, 500);
            Name = "frmUpgradeCommand";
            ShowIcon = false;
            Text = "#Upgrade Database";
            panel1.ResumeLayout(false);
            flowLayoutPanel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)langRes1).EndInit();
            ResumeLayout(false);
        }
        #endregion
        #endregion
    }
}
