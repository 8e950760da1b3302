/*
 * Runs a dialog in which the user chooses how to add a part: as a standard document taken from a
 * file path, or as a new standard part of a chosen sub-type taken from the single occurrence
 * selected in the open CAD assembly. The file path can be typed, browsed or dropped onto the form.
 * The constructor restores saved control states, then sets State, which sets the file filter and
 * reloads the last path, and SetControls then enables the matching controls. When the user
 * confirms, OnClosing checks the input and fills Result, SourceFilePath and Count for the caller,
 * and OnClosed saves the selections.
 */
namespace AlleVia.SMAP.DBAdmin
{
    using AlleVia.Common;
    using AlleVia.Common.Streams;
    using AlleVia.Common.UserInterfaces.Controls;
    using AlleVia.SMAP.Base;
    using AlleVia.SMAP.Base.Cad;
    using static AlleVia.SMAP.Base.Cad.CadServer;
    using AlleVia.SMAP.Base.PDMCad;
    using AlleVia.SMAP.Controls;
    using DevComponents.DotNetBar.Controls;
    using System;
    using System.ComponentModel;
    using System.IO;
    using System.Windows.Forms;
    using MsgBox = AlleVia.SMAP.Base.Controls.MsgBox;

    public class frmAdd1 : FormC, AlleVia.SMAP.Base.Controls.IHelpProvider
    {
        private static readonly string allfiles = "";
        private IContainer components;
        internal ctrBrowsePath CtrBrowsePath1;
        internal ButtonC btnOK;
        internal GroupBoxC grpFile;
        internal ButtonC btnCancel;
        internal ctrBrowseMag brsPath;
        internal RadioButtonC rbSTD1;
        internal GroupBoxC grpAdd;
        internal CheckBoxC chbLinksSTD1;
        internal RadioButtonC rbFastenerSystem;
        internal RadioButtonC rbPiping;
        internal RadioButtonC rbCommonStandard;
        internal RadioButtonC rbCreateNew1;
        internal RadioButtonC rbFrameProfiles;
        internal AbsolutePanelC pnlCreateNewType;
        internal RibbonMainC RibbonMainC1;
        private ToolStripMenuItemC btnHelp;
        internal AbsolutePanelC pnlMain;
        private LangRes langRes1;
        /// <summary>
        /// Number of parts reported back to the caller; it keeps 1 unless the selection branch of
        /// OnClosing overwrites it with the count from the CAD check.
        /// </summary>
        internal int Count = 1;
        /// <summary>
        /// Code set by OnClosing when the dialog is accepted: 1 for the file branch, and 4, 5, 6 or
        /// 7 for the selection branch depending on the chosen type.
        /// </summary>
        internal int Result;
        internal string SourceFilePath;
        /// <summary>
        /// Backing field for State; assign through the property so the browse filter and the path
        /// are refreshed too.
        /// </summary>
        private ImportMode m_state;
        /// <summary>
        /// Full path remembered by DragEnter when a single recognised CAD document is dragged over
        /// the form; DragDrop copies it into brsPath.
        /// </summary>
        private string dropFile;

        public frmAdd1()
        {
            this.InitializeComponent();
            // Every type radio shares one handler that resets State and re-runs SetControls;
            // rbCreateNew1 also has its own handler, so both run on its change.
            this.rbFrameProfiles.CheckedChanged += new EventHandler(this.rbSTD_CheckedChanged);
            this.rbCreateNew1.CheckedChanged += new EventHandler(this.rbSTD_CheckedChanged);
            this.rbCreateNew1.CheckedChanged += new EventHandler(this.rbCreateNew1_CheckedChanged);
            this.rbCommonStandard.CheckedChanged += new EventHandler(this.rbSTD_CheckedChanged);
            this.rbPiping.CheckedChanged += new EventHandler(this.rbSTD_CheckedChanged);
            this.rbFastenerSystem.CheckedChanged += new EventHandler(this.rbSTD_CheckedChanged);
            this.rbSTD1.CheckedChanged += new EventHandler(this.rbSTD_CheckedChanged);
            this.brsPath.FileTextChanged += new ctrBrowseMag.FileTextChangedEventHandler(this.brsPath_Fired);
            this.DragDrop += new DragEventHandler(this.FrmAdd1_DragDrop);
            // Settings, help and CAD access are skipped while the form is hosted by the designer.
            if (!base.DesignMode)
            {
                HelpSettings helpSettings = Settings.CreateHelpSettings("DBAdmin", base.helpProvider1.GetHelpKeyword(this));
                base.Initialize(LocalLRS.CreateILRSx(), BaseSettings.SettingsManagerRoaming, helpSettings);
                this.btnHelp.Image = Resources._16_Help.ToBitmap();
                this.btnHelp.Tooltip = Singleton<LRS>.Instance["AlleVia.SMAP.Controls", "btnHelp.Tooltip", "#Help tooltip"];
                this.btnHelp.Click += new EventHandler(delegate (object sender, EventArgs e) {
                    Help.ShowHelp(this, base.HelpNamespace, base.HelpKeyword);
                });
                this.btnOK.Enabled = false;
                // Restores the last saved state of these controls; OnClosed saves the same seven
                // controls in the same set.
                FormSet.GetSet(this.chbLinksSTD1);
                FormSet.GetSet(this.rbSTD1);
                FormSet.GetSet(this.rbCreateNew1);
                FormSet.GetSet(this.rbCommonStandard);
                FormSet.GetSet(this.rbPiping);
                FormSet.GetSet(this.rbFastenerSystem);
                FormSet.GetSet(this.rbFrameProfiles);
                // Comes after the restore, so on any CAD type other than CAD1 the document option
                // is forced on and create-new is blocked, whatever was saved.
                if (CADMan.nCadType != CAD_TYPE.CAD1)
                {
                    this.rbSTD1.Checked = true;
                    this.rbCreateNew1.Enabled = false;
                }
                if (frmAdmin.Mode == frmAdmin.SMAP_MODE.RT)
                {
                    this.State = ImportMode.STD;
                }
                else
                {
                    this.State = this.ResolveState();
                }
                // Re-evaluates OK and the panels after the restore; it may re-enable OK, which was
                // turned off above.
                this.SetControls();
            }
        }

        /// <summary>
        /// Runs when the browse control's text changes. A path that FileServer does not accept as a
        /// standard folder shows a warning and is treated as empty, so OK is disabled. An accepted
        /// path is saved to INI.sAdd1PathS, which the State setter later loads back into brsPath.
        /// </summary>
        private void brsPath_Fired(string s)
        {
            if (!FileServer.IsStdFolder(s))
            {
                MsgBox.Create().Show(LocalLRS.GetStr("strChooseSTD"), MessageBoxIcon.Exclamation, Branding.AppName);
                s = "";
            }
            else
            {
                INI.sAdd1PathS = s;
            }
            // The path is trimmed only for this test; the saved value keeps any surrounding
            // spaces.
            if (string.IsNullOrEmpty(s.Trim()))
            {
                this.btnOK.Enabled = false;
            }
            else
            {
                this.btnOK.Enabled = true;
            }
        }

        /// <summary>
        /// Each of the three checks asks CADMan to validate the current selection for one part kind
        /// and writes a count into cnt, which OnClosing later stores in Count.
        /// </summary>
        private bool CheckFastenerSystemPart(ref int cnt)
        {
            return CADMan.CheckSelectSetFile(CheckSelectSetMode.FastenerSystem, ref cnt);
        }

        private bool CheckFrameProfilePart(ref int cnt)
        {
            return CADMan.CheckSelectSetFile(CheckSelectSetMode.FrameProfile, ref cnt);
        }

        private bool CheckPipingPart(ref int cnt)
        {
            return CADMan.CheckSelectSetFile(CheckSelectSetMode.Piping, ref cnt);
        }

        private void DisableAll()
        {
            this.chbLinksSTD1.Enabled = false;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (this.components != null))
            {
                this.components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Accepts only drops of exactly one item. A drop of several items leaves Effect and
        /// dropFile as they were.
        /// </summary>
        private void frmAdd1_DragEnter(object sender, DragEventArgs e)
        {
            Array data = e.Data.GetData("FileDrop") as Array;
            if (data != null && data.Length == 1)
            {
                string str = data.GetValue(0).ToString();
                this.dropFile = new FileInfo(str).FullName;
                // Only files whose document type CADSlave can identify get the Link effect;
                // anything else clears dropFile so a later DragDrop does nothing.
                if (CADMaster.CADSlave.GetDocumentType(this.dropFile) != CAD_Doc_Type.Unknown)
                {
                    e.Effect = DragDropEffects.Link;
                }
                else
                {
                    e.Effect = DragDropEffects.None;
                    this.dropFile = null;
                }
            }
        }

        private void FrmAdd1_DragDrop(object sender, DragEventArgs e)
        {
            if (!string.IsNullOrEmpty(this.dropFile))
            {
                this.brsPath.Text = this.dropFile;
            }
        }

        /// <summary>
        /// Connects to the CAD system if needed and returns the name of occurrence 1 only when an
        /// assembly is open and exactly one item is selected. With no selection, several selected
        /// items or no assembly it returns an empty string, which OnClosing reports as an error.
        /// </summary>
        private string GetFilePathFromSelectSet()
        {
            CADMan.EnsureConnect();
            if ((CADMan.IsConnected() && CADMan.IsAssemblyOpen()) && (CADMan.SelectSetCount == 1))
            {
                return CADMan.SelectSetOccName(1);
            }
            return string.Empty;
        }

        internal string GetLogHeader()
        {
            return this.rbSTD1.Text;
        }

        /// <summary>
        /// Builds the controls and layout; AllowDrop set here is what lets the drag handlers
        /// receive events.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new Container();
            ComponentResourceManager manager = new ComponentResourceManager(typeof(frmAdd1));
            this.btnOK = new ButtonC();
            this.grpFile = new GroupBoxC();
            this.brsPath = new ctrBrowseMag();
            this.grpAdd = new GroupBoxC();
            this.pnlCreateNewType = new AbsolutePanelC();
            this.rbCommonStandard = new RadioButtonC();
            this.rbFrameProfiles = new RadioButtonC();
            this.rbPiping = new RadioButtonC();
            this.rbFastenerSystem = new RadioButtonC();
            this.chbLinksSTD1 = new CheckBoxC();
            this.rbCreateNew1 = new RadioButtonC();
            this.rbSTD1 = new RadioButtonC();
            this.btnCancel = new ButtonC();
            this.langRes1 = new LangRes(this.components);
            this.RibbonMainC1 = new RibbonMainC();
            this.btnHelp = new ToolStripMenuItemC();
            this.pnlMain = new AbsolutePanelC();
            this.grpFile.SuspendLayout();
            this.grpAdd.SuspendLayout();
            this.pnlCreateNewType.SuspendLayout();
            this.langRes1.BeginInit();
            this.pnlMain.SuspendLayout();
            base.SuspendLayout();
            this.langRes1.SetLRSable(this.vlValidator, LRSOption.LRS_YES);
            this.btnOK.AccessibleRole = AccessibleRole.PushButton;
            this.btnOK.Anchor = AnchorStyles.Right;
            this.btnOK.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground;
            this.btnOK.DialogResult = DialogResult.OK;
            this.btnOK.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0xee);
            this.btnOK.Location = new System.Drawing.Point(0x9e, 0x10b);
            this.langRes1.SetLRSable(this.btnOK, LRSOption.LRS_YES);
            this.btnOK.Name = "btnOK";
            this.btnOK.Size = new System.Drawing.Size(0x80, 0x1c);
            this.btnOK.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010;
            this.btnOK.TabIndex = 2;
            this.btnOK.Text = "Ok";
            this.grpFile.Anchor = AnchorStyles.Left | AnchorStyles.Right | AnchorStyles.Top;
            this.grpFile.BackColor = System.Drawing.Color.Transparent;
            this.grpFile.Controls.Add(this.brsPath);
            this.grpFile.FlatStyle = FlatStyle.Flat;
            this.grpFile.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0xee);
            this.grpFile.ForeColor = System.Drawing.Color.Black;
            this.grpFile.Location = new System.Drawing.Point(3, 0xcb);
            this.langRes1.SetLRSable(this.grpFile, LRSOption.LRS_YES);
            this.grpFile.Name = "grpFile";
            this.grpFile.Size = new System.Drawing.Size(0x1a8, 0x36);
            this.grpFile.TabIndex = 1;
            this.grpFile.TabStop = false;
            this.grpFile.Text = "Select a source part";
            this.brsPath.Anchor = AnchorStyles.Left | AnchorStyles.Right | AnchorStyles.Top;
            this.brsPath.BackColor = System.Drawing.Color.Transparent;
            this.brsPath.BrowseStyle = ctrBrowsePath.browseStyle.bsOpenFile;
            this.brsPath.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0xee);
            this.brsPath.Location = new System.Drawing.Point(6, 0x18);
            this.langRes1.SetLRSable(this.brsPath, LRSOption.LRS_NO);
            this.brsPath.Name = "brsPath";
            this.brsPath.RootDir = null;
            this.brsPath.Size = new System.Drawing.Size(0x193, 0x18);
            this.brsPath.strStartPath = null;
            this.brsPath.TabIndex = 0;
            this.grpAdd.Anchor = AnchorStyles.Left | AnchorStyles.Right | AnchorStyles.Top;
            this.grpAdd.BackColor = System.Drawing.Color.Transparent;
            this.grpAdd.Controls.Add(this.pnlCreateNewType);
            this.grpAdd.Controls.Add(this.chbLinksSTD1);
            this.grpAdd.Controls.Add(this.rbCreateNew1);
            this.grpAdd.Controls.Add(this.rbSTD1);
            this.grpAdd.FlatStyle = FlatStyle.Flat;
            this.grpAdd.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0xee);
            this.grpAdd.ForeColor = System.Drawing.Color.Black;
            this.grpAdd.Location = new System.Drawing.Point(3, 3);
            this.langRes1.SetLRSable(this.grpAdd, LRSOption.LRS_YES);
            this.grpAdd.Name = "grpAdd";
            this.grpAdd.Size = new System.Drawing.Size(0x1a8, 0xc2);
            this.grpAdd.TabIndex = 0;
            this.grpAdd.TabStop = false;
            this.grpAdd.Text = "Types";
            this.pnlCreateNewType.Controls.Add(this.rbCommonStandard);
            this.pnlCreateNewType.Controls.Add(this.rbFrameProfiles);
            this.pnlCreateNewType.Controls.Add(this.rbPiping);
            this.pnlCreateNewType.Controls.Add(this.rbFastenerSystem);
            this.pnlCreateNewType.DisabledBackColor = System.Drawing.Color.Empty;
            this.pnlCreateNewType.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0xee);
            this.pnlCreateNewType.Location = new System.Drawing.Point(30, 0x2f);
            this.langRes1.SetLRSable(this.pnlCreateNewType, LRSOption.LRS_NO);
            this.pnlCreateNewType.Name = "pnlCreateNewType";
            this.pnlCreateNewType.Size = new System.Drawing.Size(0x183, 0x71);
            this.pnlCreateNewType.TabIndex = 1;
            this.rbCommonStandard.Anchor = AnchorStyles.Left | AnchorStyles.Right | AnchorStyles.Top;
            this.rbCommonStandard.BackColor = System.Drawing.Color.Transparent;
            this.rbCommonStandard.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.rbCommonStandard.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton;
            this.rbCommonStandard.Checked = true;
            this.rbCommonStandard.CheckState = CheckState.Checked;
            this.rbCommonStandard.CheckValue = "Y";
            this.rbCommonStandard.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0xee);
            this.rbCommonStandard.Location = new System.Drawing.Point(14, 3);
            this.langRes1.SetLRSable(this.rbCommonStandard, LRSOption.LRS_YES);
            this.rbCommonStandard.Name = "rbCommonStandard";
            this.rbCommonStandard.Size = new System.Drawing.Size(0x86, 0x10);
            this.rbCommonStandard.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010;
            this.rbCommonStandard.TabIndex = 0;
            this.rbCommonStandard.Text = "Common standard part";
            this.rbFrameProfiles.Anchor = AnchorStyles.Left | AnchorStyles.Right | AnchorStyles.Top;
            this.rbFrameProfiles.BackColor = System.Drawing.Color.Transparent;
            this.rbFrameProfiles.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.rbFrameProfiles.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton;
            this.rbFrameProfiles.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0xee);
            this.rbFrameProfiles.Location = new System.Drawing.Point(14, 0x53);
            this.langRes1.SetLRSable(this.rbFrameProfiles, LRSOption.LRS_YES);
            this.rbFrameProfiles.Name = "rbFrameProfiles";
            this.rbFrameProfiles.Size = new System.Drawing.Size(0xa1, 0x10);
            this.rbFrameProfiles.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010;
            this.rbFrameProfiles.TabIndex = 3;
            this.rbFrameProfiles.Text = "Frame / Section Profiles part";
            this.rbPiping.Anchor = AnchorStyles.Left | AnchorStyles.Right | AnchorStyles.Top;
            this.rbPiping.BackColor = System.Drawing.Color.Transparent;
            this.rbPiping.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.rbPiping.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton;
            this.rbPiping.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0xee);
            this.rbPiping.Location = new System.Drawing.Point(14, 30);
            this.langRes1.SetLRSable(this.rbPiping, LRSOption.LRS_YES);
            this.rbPiping.Name = "rbPiping";
            this.rbPiping.Size = new System.Drawing.Size(0x4b, 0x10);
            this.rbPiping.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010;
            this.rbPiping.TabIndex = 1;
            this.rbPiping.Text = "Piping part";
            this.rbFastenerSystem.Anchor = AnchorStyles.Left | AnchorStyles.Right | AnchorStyles.Top;
            this.rbFastenerSystem.BackColor = System.Drawing.Color.Transparent;
            this.rbFastenerSystem.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.rbFastenerSystem.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton;
            this.rbFastenerSystem.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0xee);
            this.rbFastenerSystem.Location = new System.Drawing.Point(14, 0x38);
            this.langRes1.SetLRSable(this.rbFastenerSystem, LRSOption.LRS_YES);
            this.rbFastenerSystem.Name = "rbFastenerSystem";
            this.rbFastenerSystem.Size = new System.Drawing.Size(0x7e, 0x10);
            this.rbFastenerSystem.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010;
            this.rbFastenerSystem.TabIndex = 2;
            this.rbFastenerSystem.Text = "Fastener System part";
            this.chbLinksSTD1.Anchor = AnchorStyles.Left | AnchorStyles.Right | AnchorStyles.Top;
            this.chbLinksSTD1.BackColor = System.Drawing.Color.Transparent;
            this.chbLinksSTD1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.chbLinksSTD1.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0xee);
            this.chbLinksSTD1.Location = new System.Drawing.Point(50, 0xc1);
            this.langRes1.SetLRSable(this.chbLinksSTD1, LRSOption.LRS_YES);
            this.chbLinksSTD1.Name = "chbLinksSTD1";
            this.chbLinksSTD1.Size = new System.Drawing.Size(0x4a, 0x10);
            this.chbLinksSTD1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010;
            this.chbLinksSTD1.TabIndex = 3;
            this.chbLinksSTD1.TabStop = false;
            this.chbLinksSTD1.Text = "Scan Links";
            this.chbLinksSTD1.Visible = false;
            this.rbCreateNew1.Anchor = AnchorStyles.Left | AnchorStyles.Right | AnchorStyles.Top;
            this.rbCreateNew1.BackColor = System.Drawing.Color.Transparent;
            this.rbCreateNew1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.rbCreateNew1.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton;
            this.rbCreateNew1.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0xee);
            this.rbCreateNew1.Location = new System.Drawing.Point(30, 0x11);
            this.langRes1.SetLRSable(this.rbCreateNew1, LRSOption.LRS_YES);
            this.rbCreateNew1.Name = "rbCreateNew1";
            this.rbCreateNew1.Size = new System.Drawing.Size(0x134, 0x10);
            this.rbCreateNew1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010;
            this.rbCreateNew1.TabIndex = 0;
            this.rbCreateNew1.Text = "Create new standard part - specify type of new added part";
            this.rbSTD1.Anchor = AnchorStyles.Left | AnchorStyles.Right | AnchorStyles.Top;
            this.rbSTD1.BackColor = System.Drawing.Color.Transparent;
            this.rbSTD1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.rbSTD1.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton;
            this.rbSTD1.Checked = true;
            this.rbSTD1.CheckState = CheckState.Checked;
            this.rbSTD1.CheckValue = "Y";
            this.rbSTD1.CheckValueUnchecked = "Y";
            this.rbSTD1.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0xee);
            this.rbSTD1.Location = new System.Drawing.Point(30, 0xa6);
            this.langRes1.SetLRSable(this.rbSTD1, LRSOption.LRS_YES);
            this.rbSTD1.Name = "rbSTD1";
            this.rbSTD1.Size = new System.Drawing.Size(0x76, 0x10);
            this.rbSTD1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010;
            this.rbSTD1.TabIndex = 2;
            this.rbSTD1.Text = "Standard document";
            this.btnCancel.AccessibleRole = AccessibleRole.PushButton;
            this.btnCancel.Anchor = AnchorStyles.Right;
            this.btnCancel.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground;
            this.btnCancel.DialogResult = DialogResult.Cancel;
            this.btnCancel.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0xee);
            this.btnCancel.Location = new System.Drawing.Point(0x124, 0x10b);
            this.langRes1.SetLRSable(this.btnCancel, LRSOption.LRS_YES);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(0x80, 0x1c);
            this.btnCancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010;
            this.btnCancel.TabIndex = 3;
            this.btnCancel.Text = "Cancel";
            this.langRes1.ControlClass = "frmAdd1";
            this.langRes1.Namespace = "";
            this.langRes1.Parent = this;
            this.RibbonMainC1.AutoExpand = false;
            this.RibbonMainC1.BackColor = System.Drawing.Color.FromArgb(0xff, 0xff, 0xff);
            this.RibbonMainC1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.RibbonMainC1.CanCustomize = false;
            this.RibbonMainC1.CaptionHeight = 0x1a;
            this.RibbonMainC1.CaptionVisible = true;
            this.RibbonMainC1.Dock = DockStyle.Top;
            this.RibbonMainC1.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0xee);
            this.RibbonMainC1.ForeColor = System.Drawing.Color.Black;
            this.RibbonMainC1.KeyTipsFont = new System.Drawing.Font("Tahoma", 7f);
            this.RibbonMainC1.Location = new System.Drawing.Point(5, 1);
            this.langRes1.SetLRSable(this.RibbonMainC1, LRSOption.LRS_NO);
            this.RibbonMainC1.Name = "RibbonMainC1";
            this.RibbonMainC1.QuickToolbarItems.AddRange(new DevComponents.DotNetBar.BaseItem[] { this.btnHelp });
            this.RibbonMainC1.Size = new System.Drawing.Size(430, 0x1c);
            this.RibbonMainC1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010;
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
            this.btnHelp.AutoExpandOnClick = true;
            this.btnHelp.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
            this.btnHelp.ImageFixedSize = new System.Drawing.Size(0x10, 0x10);
            this.btnHelp.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far;
            this.langRes1.SetLRSable(this.btnHelp, LRSOption.LRS_YES);
            this.btnHelp.Name = "btnHelp";
            this.btnHelp.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.F1);
            this.btnHelp.Tooltip = "Open the help file";
            this.btnHelp.ToolTipText = "Open the help file";
            this.pnlMain.CanvasColor = System.Drawing.SystemColors.Control;
            this.pnlMain.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010;
            this.pnlMain.Controls.Add(this.grpAdd);
            this.pnlMain.Controls.Add(this.btnCancel);
            this.pnlMain.Controls.Add(this.grpFile);
            this.pnlMain.Controls.Add(this.btnOK);
            this.pnlMain.DisabledBackColor = System.Drawing.Color.Empty;
            this.pnlMain.Dock = DockStyle.Fill;
            this.pnlMain.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0xee);
            this.pnlMain.Location = new System.Drawing.Point(5, 0x1d);
            this.langRes1.SetLRSable(this.pnlMain, LRSOption.LRS_NO);
            this.pnlMain.Name = "pnlMain";
            this.pnlMain.Size = new System.Drawing.Size(430, 0x12e);
            this.pnlMain.Style.Alignment = System.Drawing.StringAlignment.Center;
            this.pnlMain.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground;
            this.pnlMain.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine;
            this.pnlMain.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder;
            this.pnlMain.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText;
            this.pnlMain.Style.GradientAngle = 90;
            this.pnlMain.TabIndex = 0;
            this.pnlMain.Text = "AbsolutePanelC1";
            base.AcceptButton = this.btnOK;
            this.AllowDrop = true;
            this.AutoScaleDimensions = new System.Drawing.SizeF(96f, 96f);
            base.CancelButton = this.btnCancel;
            base.ClientSize = new System.Drawing.Size(440, 0x150);
            base.Controls.Add(this.pnlMain);
            base.Controls.Add(this.RibbonMainC1);
            base.FormBorderStyle = FormBorderStyle.SizableToolWindow;
            base.FormType = FormC.eFormType.FILE_ADD;
            base.HelpKeyword = "Adding_a_Single_Standard_Part.htm";
            base.Icon = (System.Drawing.Icon) manager.GetObject("$this.Icon");
            this.langRes1.SetLRSable(this, LRSOption.LRS_YES);
            base.MaximizeBox = false;
            base.MaximumSize = new System.Drawing.Size(0x7d0, 0x16e);
            base.MinimumSize = new System.Drawing.Size(440, 0x150);
            base.Name = "frmAdd1";
            base.ShowIcon = false;
            base.StartPosition = FormStartPosition.Manual;
            this.Text = "Add parts";
            this.DragEnter += new System.Windows.Forms.DragEventHandler(this.frmAdd1_DragEnter);
            this.grpFile.ResumeLayout(false);
            this.grpAdd.ResumeLayout(false);
            this.grpAdd.PerformLayout();
            this.pnlCreateNewType.ResumeLayout(false);
            this.pnlCreateNewType.PerformLayout();
            this.langRes1.EndInit();
            this.pnlMain.ResumeLayout(false);
            base.ResumeLayout(false);
        }

        /// <summary>
        /// Runs langRes1's end-of-initialisation again with CallInEndInit set; the Lrs argument is
        /// not read here.
        /// </summary>
        public override void Localize(ILRS Lrs)
        {
            this.langRes1.CallInEndInit = true;
            this.langRes1.EndInit();
        }

        protected override void OnClosed(EventArgs e)
        {
            base.OnClosed(e);
            FormSet.SaveSet(this.chbLinksSTD1);
            FormSet.SaveSet(this.rbSTD1);
            FormSet.SaveSet(this.rbCreateNew1);
            FormSet.SaveSet(this.rbCommonStandard);
            FormSet.SaveSet(this.rbPiping);
            FormSet.SaveSet(this.rbFastenerSystem);
            FormSet.SaveSet(this.rbFrameProfiles);
        }

        /// <summary>
        /// Validates only when the dialog is not being cancelled; every rejection sets e.Cancel so
        /// the form stays open for correction.
        /// </summary>
        protected override void OnClosing(CancelEventArgs e)
        {
            base.OnClosing(e);
            if (base.DialogResult == DialogResult.Cancel)
            {
                return;
            }
            // File branch: a path is needed, then the state rules are checked, then the file must
            // exist.
            if (this.rbSTD1.Checked)
            {
                if (string.IsNullOrEmpty(this.brsPath.Text.Trim()))
                {
                    // An empty path cancels the close without a message.
                    e.Cancel = true;
                }
                else
                {
                    if (FileServer.IsStdFolder(this.brsPath.Text.Trim()) && (this.State == ImportMode.USER))
                    {
                        MsgBox.Create().Show(Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "dbaCannotImpSystemFldr", "#<dbaCannotImpSystemFldr>"], MessageBoxIcon.Exclamation, Branding.AppName);
                        e.Cancel = true;
                        return;
                    }
                    if ((this.State == ImportMode.EXUSER) && FileServer.IsStdFolder(this.brsPath.Text.Trim()))
                    {
                        MsgBox.Create().Show(Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "dbaAddECannotAddDocument", "#<dbaAddECannotAddDocument>"], MessageBoxIcon.Exclamation, Branding.AppName);
                        e.Cancel = true;
                        return;
                    }
                    if (!FileServer.FileExists(this.brsPath.Text.Trim()))
                    {
                        MsgBox.Create().Show(LocalLRS.GetStr("strFileNotExists"), MessageBoxIcon.Exclamation, Branding.AppName);
                        e.Cancel = true;
                    }
                    else
                    {
                        if (!string.IsNullOrEmpty(this.brsPath.Text.Trim()))
                        {
                            // With Settings.GetUNCForFolders on, a mapped path is turned into its
                            // UNC form; an empty conversion result leaves the typed text in place.
                            string str = Convert.ToString(Settings.GetUNCForFolders ? FileServer.GetUNC(this.brsPath.Text) : this.brsPath.Text);
                            if (!string.IsNullOrEmpty(str))
                            {
                                this.brsPath.Text = str;
                            }
                        }
                        if ((this.State == ImportMode.STD) && !FileServer.IsStdFolder(this.brsPath.Text))
                        {
                            this.Result = 4;
                        }
                        // This branch runs only while rbSTD1 is checked, so Result always ends as
                        // 1 here and any 4 set just above is replaced.
                        if (this.rbSTD1.Checked)
                        {
                            this.Result = 1;
                        }
                        this.SourceFilePath = this.brsPath.Text;
                    }
                }
                return;
            }
            // Selection branch: used when create-new is chosen; the source is the single selected
            // occurrence, not brsPath.
            string filePathFromSelectSet = this.GetFilePathFromSelectSet();
            if (string.IsNullOrEmpty(filePathFromSelectSet))
            {
                MsgBox.Create().Show(Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "dbaNoFileInSelectSet", "#<dbaNoFileInSelectSet>"], MessageBoxIcon.Exclamation, LogMan.strApp);
                e.Cancel = true;
                return;
            }
            // Default for the common standard type. For example, with rbPiping checked and a
            // passing check, Result becomes 5; with rbCommonStandard checked no check runs, Result
            // stays 4 and num stays 0.
            this.Result = 4;
            int num = 0;
            if (this.rbPiping.Checked)
            {
                if (!this.CheckPipingPart(ref num))
                {
                    MsgBox.Create().Show(Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "dbaAddPipingErr", "#<dbaAddPipingErr>"] + "\r\n" + LocalLRS.GetStr("strAddCorrectPart"), MessageBoxIcon.Exclamation, LogMan.strApp);
                    e.Cancel = true;
                    return;
                }
                this.Result = 5;
            }
            if (this.rbFastenerSystem.Checked)
            {
                if (!this.CheckFastenerSystemPart(ref num))
                {
                    MsgBox.Create().Show(Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "dbaAddFastenerSystemErr", "#<dbaAddFastenerSystemErr>"] + "\r\n" + LocalLRS.GetStr("strAddCorrectPart"), MessageBoxIcon.Exclamation, LogMan.strApp);
                    e.Cancel = true;
                    return;
                }
                this.Result = 6;
            }
            if (this.rbFrameProfiles.Checked)
            {
                if (!this.CheckFrameProfilePart(ref num))
                {
                    MsgBox.Create().Show(Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "dbaAddFrameProfileErr", "#<dbaAddFrameProfileErr>"] + "\r\n" + LocalLRS.GetStr("strAddCorrectPart"), MessageBoxIcon.Exclamation, LogMan.strApp);
                    e.Cancel = true;
                    return;
                }
                this.Result = 7;
            }
            this.SourceFilePath = filePathFromSelectSet;
            // Overwrites the default of 1 with the count from the check, so Count is 0 for the
            // common standard type.
            this.Count = num;
        }

        protected override void OnLoad(EventArgs e)
        {
            base.OnLoad(e);
        }

        private void rbCreateNew1_CheckedChanged(object sender, EventArgs e)
        {
            this.SetControls();
        }

        /// <summary>
        /// Any type radio change puts State back to STD, which also reloads brsPath from the saved
        /// path.
        /// </summary>
        private void rbSTD_CheckedChanged(object sender, EventArgs e)
        {
            this.State = ImportMode.STD;
            this.SetControls();
        }

        /// <summary>
        /// Returns STD whatever the selection is.
        /// </summary>
        private ImportMode ResolveState()
        {
            bool @checked = this.rbSTD1.Checked;
            return ImportMode.STD;
        }

        /// <summary>
        /// With create-new chosen, the type panel is enabled, the file group is disabled and OK is
        /// enabled. Otherwise OK needs a non-empty path; unlike OnClosing this test does not trim
        /// the text.
        /// </summary>
        private void SetControls()
        {
            this.pnlCreateNewType.Enabled = this.rbCreateNew1.Checked;
            this.chbLinksSTD1.Enabled = this.rbSTD1.Checked;
            this.grpFile.Enabled = !this.rbCreateNew1.Checked;
            this.btnOK.Enabled = this.rbCreateNew1.Checked ? true : !string.IsNullOrEmpty(this.brsPath.Text);
        }

        /// <summary>
        /// Gives IHelpProvider callers the base form's help provider.
        /// </summary>
        public System.Windows.Forms.HelpProvider HelpProvider
        {
            get
            {
                return base.helpProvider1;
            }
        }

        /// <summary>
        /// Setting the state disables the links checkbox and then enables it again, so it always
        /// ends enabled. It then picks the browse filter by admin mode and loads the last saved
        /// path into brsPath.
        /// </summary>
        internal ImportMode State
        {
            get
            {
                return this.m_state;
            }
            set
            {
                this.m_state = value;
                this.DisableAll();
                this.chbLinksSTD1.Enabled = true;
                if (frmAdmin.Mode == frmAdmin.SMAP_MODE.PFA)
                {
                    // PFA mode uses the allfiles filter instead of the CAD part filter.
                    this.brsPath.ofdFile.Filter = allfiles;
                }
                else
                {
                    this.brsPath.ofdFile.Filter = CADMan.strFilter(CAD_Doc_Type.UNICAD_PART);
                }
                this.brsPath.Text = INI.sAdd1PathS;
            }
        }

        /// <summary>
        /// Modes of the import. Within this class only STD is ever assigned; USER and EXUSER are
        /// tested in OnClosing to refuse paths in a standard folder.
        /// </summary>
        public enum ImportMode
        {
            STD,
            USER,
            EXUSER,
            CREATENEW
        }
    }
}
