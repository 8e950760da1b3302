/*
 * Runs a dialog where the user builds a list of standard-folder paths and files to import. The
 * list is kept as rows of the shared INI.Paths table and shown in flexPaths through the table's
 * default view, filtered by the current ImportMode. Folders, files and dropped items enter the
 * table only if FileServer.IsStdFolder accepts them, and setting State purges rows outside every
 * standard folder before it rebinds the grid. Nearly every change ends in testEnable, which
 * recomputes the Remove and OK buttons, row styling and column sizes. Callers read the result
 * through GetPaths and GetFilter, and the checkbox and CAD-filter settings restored in the
 * constructor are saved again in OnClosed.
 */
namespace AlleVia.SMAP.DBAdmin
{
    using AlleVia.Common;
    using AlleVia.Common.UserInterfaces.Controls;
    using AlleVia.SMAP.Base;
    using AlleVia.SMAP.Base.Cad;
    using AlleVia.SMAP.Base.Controls;
    using AlleVia.SMAP.Controls;
    using AlleVia.SMAP.DBAdmin.Classes;
    using AlleVia.SMAP.Utilities.Importing;
    using C1.Win.C1FlexGrid;
    using DevComponents.DotNetBar;
    using DevComponents.DotNetBar.Controls;
    using System;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.Drawing;
    using System.IO;
    using System.Linq;
    using System.Text;
    using System.Windows.Forms;

    internal partial class frmAddMore : FormC
    {
        internal ButtonC btnAddFiles;
        /// <summary>
        /// Filled by FrmAddMore_DragEnter with the accepted dropped paths and consumed by
        /// FrmAddMore_DragDrop; it is null when nothing in the last drag qualified.
        /// </summary>
        private List<string> dropFolders = null;
        private IContainer components;
        internal CheckBoxC chbSubfolder;
        internal CheckBoxC chbCheckVer;
        internal CheckBoxC chbLog;
        internal ButtonC btnOK;
        internal ButtonC btnCancel;
        internal GroupBoxC grpAdd;
        internal CheckBoxC chbLinksSTD;
        internal GroupBoxC grpPath;
        internal LabelC lblDocTypes;
        internal ButtonC btnAddPath;
        internal ButtonC btnRemove;
        internal C1FlexGrid flexPaths;
        internal ctrCADFilter CtrCAD;
        private LangRes langRes1;
        internal RibbonMainC RibbonMainC1;
        private ToolStripMenuItemC btnHelp;
        internal AbsolutePanelC pnlMain;
        private readonly string m_SP;
        private readonly string m_UP;
        private readonly string m_EP;
        /// <summary>
        /// Current mode, stored in each row's Type column as (int)m_state; it decides which rows
        /// the grid shows and which ones GetPaths returns.
        /// </summary>
        private ImportMode m_state;

        public frmAddMore()
        {
            this.VisibleChanged += new EventHandler(frmAddMore_VisibleChanged);
            this.InitializeComponent();
            this.flexPaths.AfterEdit += new RowColEventHandler(this.flexPaths_AfterEdit);
            this.flexPaths.AfterSelChange += new RangeEventHandler(this.flexPaths_AfterSelChange);
            this.flexPaths.KeyDown += new KeyEventHandler(this.FlexPaths_KeyDown);
            this.btnRemove.Click += new EventHandler(this.btnDelete_Click);
            this.btnAddPath.Click += new EventHandler(this.btnAdd_Click);
            this.btnAddFiles.Click += new EventHandler(this.BtnAddFiles_Click);
            this.DragEnter += new DragEventHandler(this.FrmAddMore_DragEnter);
            this.DragDrop += new DragEventHandler(this.FrmAddMore_DragDrop);

            if (!DesignMode)
            {
                HelpSettings settings = Settings.CreateHelpSettings("DBAdmin", helpProvider1.GetHelpKeyword(this));
                this.Initialize(LocalLRS.CreateILRSx(), BaseSettings.SettingsManagerRoaming, settings);

                btnHelp.Image = (Image)Resources._16_Help.ToBitmap();
                btnHelp.Tooltip = Singleton<LRS>.Instance["AlleVia.SMAP.Controls", "btnHelp.Tooltip", "#Help tooltip"];
                btnHelp.Click += (sender, e) => Help.ShowHelp(this, this.HelpNamespace, this.HelpKeyword);


                this.CtrCAD.GetSet(Branding.AppName);
                FormSet.GetSet(this.chbLinksSTD);
                FormSet.GetSet(this.chbSubfolder);
                chbCheckVer.Checked = true;
                // Setting State enables the controls and binds the grid, so it must come after
                // InitializeComponent. DisableAll does not touch chbCheckVer.Checked, so the check
                // made just above survives.
                this.State = ResolveState();
                // This runs after State because the setter recomputes chbLog.Checked from the log
                // path; here the box is cleared again when logging is off.
                if (!INI.bLog)
                {
                    chbLog.Checked = false;
                }

                // The CAD filter's document types are what GetFilterForFiles, FrmAddMore_DragEnter
                // and GetFilter later read back through CtrCAD.GetFilter.
                CtrCAD.SetByCAD(new CAD_Doc_Type[]
                    {
                        CAD_Doc_Type.CAD_PART,
                        CAD_Doc_Type.CAD_DESIGN,
                    });
            }
        }



        private void BtnAddFiles_Click(object sender, EventArgs e)
        {
            FileServer.BrowseDialog bd = new FileServer.BrowseDialog()
            {
                InitialDirectory = Settings.StandardFolder,
                Filter = GetFilterForFiles(),
                MultiSelect = true,
                Title = btnAddFiles.Text
            };
            if (bd.ShowDialog(FileServer.BROWSE_STYLE.BROWSE_FILES, Form.ActiveForm) == DialogResult.OK)
            {
                var files = bd.FileNames;
                // Only files inside a standard folder are kept. If any were dropped, the user is
                // told once, and the remaining files are still added.
                var stdFiles = (from f in files where FileServer.IsStdFolder(f) select f);
                if (stdFiles.Count() != files.Length)
                {
                    MsgBox.Create().Show(Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "strNotAllFilesFromStd", "The list of files contains some files located out of standard parts folders. These files will be removed from the list."],MessageBoxIcon.Asterisk, Branding.AppName);
                }
                foreach (var file in stdFiles)
                {
                    try
                    {
                        // Unlike the folder paths, files are added without a FindByPathType
                        // lookup; if an add throws, only that file is skipped.
                        INI.Paths.AddPathRow(true, file, (int)m_state, true);
                    }
                    catch { }
                }

                testEnable();
            }
        }
        /// <summary>
        /// Get from current cad document types.
        /// </summary>
        /// <returns>Filter in a form "*.asm,*.prt|*.asm;*.prt"</returns>
        private string GetFilterForFiles()
        {
            var filters = CtrCAD.GetFilter();
            StringBuilder sb = new StringBuilder();
            foreach (string ext in filters)
                sb.Append("*." + ext.ToLower() + ";");
            // Example: extensions "ASM" and "PRT" give "*.asm;*.prt", and the return value is
            // "*.asm,*.prt|*.asm;*.prt". With no extensions the result is "|".
            var filter = sb.ToString().TrimEnd(';');
            return filter.Replace(";", ",") + "|" + filter;
        }

        private void FrmAddMore_DragDrop(object sender, DragEventArgs e)
        {
            // Nothing happens unless DragEnter found at least one acceptable item. A path already
            // present for this mode is reselected rather than added twice.
            if (dropFolders?.Count > 0)
            {
                foreach (var folder in dropFolders)
                {
                    if (INI.Paths.FindByPathType(folder, (int)m_state) == null)
                    {
                        try
                        {
                            // The last argument is true for dropped files and false for folders.
                            // testEnable gives rows whose hidden fourth column is false the bold
                            // style.
                            INI.Paths.AddPathRow(true, folder, (int)m_state, !frmAdmin.IsItFolder(folder));
                        }
                        catch (Exception) { continue; }
                    }
                    else
                        INI.Paths.FindByPathType(folder, (int)m_state).Selected = true;
                }

                testEnable();
            }
        }

        private void FrmAddMore_DragEnter(object sender, DragEventArgs e)
        {
            // An item is accepted if it lies in a standard folder and is either a folder or has an
            // extension found in the CAD filter. Any accepted item allows a Link drop; otherwise
            // the drop is refused.
            Array items = e.Data.GetData(DataFormats.FileDrop) as Array;
            if (items != null && items.Length > 0)
            {
                Microsoft.VisualBasic.Collection cExt = CtrCAD.GetFilter();
                dropFolders = (from item in items.Cast<string>()
                               where FileServer.IsStdFolder(item) &&
                                    (frmAdmin.IsItFolder(item) || cExt.Contains(FileServer.GetExtensionName(item)))
                               select item).ToList<string>();
                if (dropFolders.Count > 0)
                    e.Effect = DragDropEffects.Link;
                else
                {
                    e.Effect = DragDropEffects.None;
                    dropFolders = null;
                }
            }
        }

        private void FlexPaths_KeyDown(object sender, KeyEventArgs e)
        {
            // Delete in the grid reuses the Remove button's handler, so the same selected-range
            // removal applies.
            if (e.KeyCode == Keys.Delete)
                btnRemove.PerformClick();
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
        /// The grid has no fixed rows and selects whole row ranges, which is what btnDelete_Click
        /// relies on when it walks Selection.r1 to r2. AllowDrop on the form is what lets the drag
        /// handlers fire.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new Container();
            ComponentResourceManager resources = new ComponentResourceManager(typeof(frmAddMore));
            this.btnOK = new ButtonC();
            this.chbSubfolder = new CheckBoxC();
            this.grpAdd = new GroupBoxC();
            this.chbCheckVer = new CheckBoxC();
            this.chbLog = new CheckBoxC();
            this.chbLinksSTD = new CheckBoxC();
            this.btnCancel = new ButtonC();
            this.grpPath = new GroupBoxC();
            this.btnAddFiles = new ButtonC();
            this.btnAddPath = new ButtonC();
            this.flexPaths = new C1FlexGrid();
            this.lblDocTypes = new LabelC();
            this.btnRemove = new ButtonC();
            this.CtrCAD = new ctrCADFilter();
            this.langRes1 = new LangRes(this.components);
            this.pnlMain = new AbsolutePanelC();
            this.RibbonMainC1 = new RibbonMainC();
            this.btnHelp = new ToolStripMenuItemC();
            this.grpAdd.SuspendLayout();
            this.grpPath.SuspendLayout();
            ((ISupportInitialize)(this.flexPaths)).BeginInit();
            ((ISupportInitialize)(this.langRes1)).BeginInit();
            this.pnlMain.SuspendLayout();
            this.SuspendLayout();
            //
            // vlValidator
            //
            this.langRes1.SetLRSable(this.vlValidator, LRSOption.Enabled);
            //
            // btnOK
            //
            this.btnOK.AccessibleRole = AccessibleRole.PushButton;
            this.btnOK.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.btnOK.ColorTable = eButtonColor.OrangeWithBackground;
            this.btnOK.DialogResult = DialogResult.OK;
            this.btnOK.Font = new Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, 0xee);
            this.btnOK.Location = new Point(0x13a, 0x128);
            this.langRes1.SetLRSable(this.btnOK, LRSOption.Enabled);
            this.btnOK.Name = "btnOK";
            this.btnOK.Size = new Size(0x80, 0x1c);
            this.btnOK.Style = eDotNetBarStyle.StyleManagerControlled;
            this.btnOK.TabIndex = 2;
            this.btnOK.Text = "Ok";
            //
            // chbSubfolder
            //
            this.chbSubfolder.Anchor = (AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right);
            this.chbSubfolder.AutoSize = false;
            this.chbSubfolder.BackColor = Color.Transparent;
            //
            // 
            // 
            this.chbSubfolder.BackgroundStyle.CornerType = eCornerType.Square;
            this.chbSubfolder.Checked = true;
            this.chbSubfolder.CheckState = CheckState.Checked;
            this.chbSubfolder.CheckValue = "Y";
            this.chbSubfolder.Font = new Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, 0xee);
            this.chbSubfolder.Location = new Point(20, 0xc3);
            this.langRes1.SetLRSable(this.chbSubfolder, LRSOption.Enabled);
            this.chbSubfolder.Name = "chbSubfolder";
            this.chbSubfolder.Size = new Size(0xb5, 0x1c);
            this.chbSubfolder.Style = eDotNetBarStyle.StyleManagerControlled;
            this.chbSubfolder.TabIndex = 3;
            this.chbSubfolder.Text = "Include subdirectories";
            //
            // grpAdd
            //
            this.grpAdd.Anchor = (AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right);
            this.grpAdd.BackColor = Color.Transparent;
            this.grpAdd.Controls.Add(this.chbCheckVer);
            this.grpAdd.Controls.Add(this.chbLog);
            this.grpAdd.Controls.Add(this.chbLinksSTD);
            this.grpAdd.FlatStyle = FlatStyle.Flat;
            this.grpAdd.Font = new Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, 0xee);
            this.grpAdd.ForeColor = Color.Black;
            this.grpAdd.Location = new Point(3, 0xf6);
            this.langRes1.SetLRSable(this.grpAdd, LRSOption.Enabled);
            this.grpAdd.Name = "grpAdd";
            this.grpAdd.Size = new Size(0x247, 0x26);
            this.grpAdd.TabIndex = 1;
            this.grpAdd.TabStop = false;
            this.grpAdd.Text = "Types";
            //
            // chbCheckVer
            //
            this.chbCheckVer.BackColor = Color.Transparent;
            //
            // 
            // 
            this.chbCheckVer.BackgroundStyle.CornerType = eCornerType.Square;
            this.chbCheckVer.Font = new Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, 0xee);
            this.chbCheckVer.Location = new Point(20, 0x10);
            this.langRes1.SetLRSable(this.chbCheckVer, LRSOption.Enabled);
            this.chbCheckVer.Name = "chbCheckVer";
            this.chbCheckVer.Size = new Size(90, 0x10);
            this.chbCheckVer.Style = eDotNetBarStyle.StyleManagerControlled;
            this.chbCheckVer.TabIndex = 0;
            this.chbCheckVer.Text = "Check version";
            //
            // chbLog
            //
            this.chbLog.Anchor = (AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right);
            this.chbLog.BackColor = Color.Transparent;
            //
            // 
            // 
            this.chbLog.BackgroundStyle.CornerType = eCornerType.Square;
            this.chbLog.Font = new Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, 0xee);
            this.chbLog.Location = new Point(0xe4, 0x10);
            this.langRes1.SetLRSable(this.chbLog, LRSOption.Enabled);
            this.chbLog.Name = "chbLog";
            this.chbLog.Size = new Size(0x48, 0x10);
            this.chbLog.Style = eDotNetBarStyle.StyleManagerControlled;
            this.chbLog.TabIndex = 1;
            this.chbLog.Text = "Create log";
            //
            // chbLinksSTD
            //
            this.chbLinksSTD.Anchor = (AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right);
            this.chbLinksSTD.BackColor = Color.Transparent;
            //
            // 
            // 
            this.chbLinksSTD.BackgroundStyle.CornerType = eCornerType.Square;
            this.chbLinksSTD.Font = new Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, 0xee);
            this.chbLinksSTD.Location = new Point(0x125, 0x21);
            this.langRes1.SetLRSable(this.chbLinksSTD, LRSOption.Enabled);
            this.chbLinksSTD.Name = "chbLinksSTD";
            this.chbLinksSTD.Size = new Size(0x47, 0x10);
            this.chbLinksSTD.Style = eDotNetBarStyle.StyleManagerControlled;
            this.chbLinksSTD.TabIndex = 2;
            this.chbLinksSTD.TabStop = false;
            this.chbLinksSTD.Text = "Scan links";
            this.chbLinksSTD.Visible = false;
            //
            // btnCancel
            //
            this.btnCancel.AccessibleRole = AccessibleRole.PushButton;
            this.btnCancel.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.btnCancel.ColorTable = eButtonColor.OrangeWithBackground;
            this.btnCancel.DialogResult = DialogResult.Cancel;
            this.btnCancel.Font = new Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, 0xee);
            this.btnCancel.Location = new Point(0x1c0, 0x128);
            this.langRes1.SetLRSable(this.btnCancel, LRSOption.Enabled);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new Size(0x80, 0x1c);
            this.btnCancel.Style = eDotNetBarStyle.StyleManagerControlled;
            this.btnCancel.TabIndex = 3;
            this.btnCancel.Text = "Cancel";
            //
            // grpPath
            //
            this.grpPath.Anchor = (AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Bottom) | AnchorStyles.Left) | AnchorStyles.Right);
            this.grpPath.BackColor = Color.Transparent;
            this.grpPath.Controls.Add(this.btnAddFiles);
            this.grpPath.Controls.Add(this.btnAddPath);
            this.grpPath.Controls.Add(this.flexPaths);
            this.grpPath.Controls.Add(this.lblDocTypes);
            this.grpPath.Controls.Add(this.chbSubfolder);
            this.grpPath.Controls.Add(this.btnRemove);
            this.grpPath.Controls.Add(this.CtrCAD);
            this.grpPath.Font = new Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, 0xee);
            this.grpPath.ForeColor = Color.Black;
            this.grpPath.Location = new Point(3, 2);
            this.langRes1.SetLRSable(this.grpPath, LRSOption.Enabled);
            this.grpPath.Name = "grpPath";
            this.grpPath.Size = new Size(0x247, 0xee);
            this.grpPath.TabIndex = 0;
            this.grpPath.TabStop = false;
            this.grpPath.Text = "Path";
            //
            // btnAddFiles
            //
            this.btnAddFiles.AccessibleRole = AccessibleRole.PushButton;
            this.btnAddFiles.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.btnAddFiles.ColorTable = eButtonColor.OrangeWithBackground;
            this.btnAddFiles.Font = new Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, 0xee);
            this.btnAddFiles.Location = new Point(0x1c7, 0xc3);
            this.langRes1.SetLRSable(this.btnAddFiles, LRSOption.Enabled);
            this.btnAddFiles.Name = "btnAddFiles";
            this.btnAddFiles.Size = new Size(0x76, 0x1c);
            this.btnAddFiles.Style = eDotNetBarStyle.StyleManagerControlled;
            this.btnAddFiles.TabIndex = 6;
            this.btnAddFiles.Text = "#Add Files";
            //
            // btnAddPath
            //
            this.btnAddPath.AccessibleRole = AccessibleRole.PushButton;
            this.btnAddPath.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.btnAddPath.ColorTable = eButtonColor.OrangeWithBackground;
            this.btnAddPath.Font = new Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, 0xee);
            this.btnAddPath.Location = new Point(0x14b, 0xc3);
            this.langRes1.SetLRSable(this.btnAddPath, LRSOption.Enabled);
            this.btnAddPath.Name = "btnAddPath";
            this.btnAddPath.Size = new Size(0x76, 0x1c);
            this.btnAddPath.Style = eDotNetBarStyle.StyleManagerControlled;
            this.btnAddPath.TabIndex = 5;
            this.btnAddPath.Text = "#Add path";
            //
            // flexPaths
            //
            this.flexPaths.AllowDragging = AllowDraggingEnum.None;
            this.flexPaths.AllowResizing = AllowResizingEnum.None;
            this.flexPaths.Anchor = (AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Bottom) | AnchorStyles.Left) | AnchorStyles.Right);
            this.flexPaths.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle;
            this.flexPaths.ColumnInfo = "2,0,0,0,0,100,Columns:0{Width:36;}\t";
            this.flexPaths.ExtendLastCol = true;
            this.flexPaths.FocusRect = FocusRectEnum.None;
            this.flexPaths.Location = new Point(6, 20);
            this.langRes1.SetLRSable(this.flexPaths, LRSOption.Disabled);
            this.flexPaths.Name = "flexPaths";
            this.flexPaths.Rows.DefaultSize = 20;
            this.flexPaths.Rows.Fixed = 0;
            this.flexPaths.SelectionMode = SelectionModeEnum.RowRange;
            this.flexPaths.Size = new Size(0x23b, 0x71);
            this.flexPaths.StyleInfo = resources.GetString("flexPaths.StyleInfo");
            this.flexPaths.TabIndex = 0;
            //
            // lblDocTypes
            //
            this.lblDocTypes.Anchor = (AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right);
            this.lblDocTypes.BackColor = Color.Transparent;
            //
            // 
            // 
            this.lblDocTypes.BackgroundStyle.CornerType = eCornerType.Square;
            this.lblDocTypes.Font = new Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, 0xee);
            this.lblDocTypes.Location = new Point(6, 0x8b);
            this.langRes1.SetLRSable(this.lblDocTypes, LRSOption.Enabled);
            this.lblDocTypes.Name = "lblDocTypes";
            this.lblDocTypes.Size = new Size(0x55, 0x10);
            this.lblDocTypes.Style = eDotNetBarStyle.StyleManagerControlled;
            this.lblDocTypes.TabIndex = 1;
            this.lblDocTypes.Text = "Document types:";
            //
            // btnRemove
            //
            this.btnRemove.AccessibleRole = AccessibleRole.PushButton;
            this.btnRemove.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.btnRemove.ColorTable = eButtonColor.OrangeWithBackground;
            this.btnRemove.Font = new Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, 0xee);
            this.btnRemove.Location = new Point(0xcf, 0xc3);
            this.langRes1.SetLRSable(this.btnRemove, LRSOption.Enabled);
            this.btnRemove.Name = "btnRemove";
            this.btnRemove.Size = new Size(0x76, 0x1c);
            this.btnRemove.Style = eDotNetBarStyle.StyleManagerControlled;
            this.btnRemove.TabIndex = 4;
            this.btnRemove.Text = "Remove";
            //
            // CtrCAD
            //
            this.CtrCAD.Anchor = (AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right);
            this.CtrCAD.BackColor = Color.Transparent;
            this.CtrCAD.DesignChkCounts = 9;
            this.CtrCAD.Font = new Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, 0);
            this.CtrCAD.Location = new Point(6, 0xa1);
            this.langRes1.SetLRSable(this.CtrCAD, LRSOption.Enabled);
            this.CtrCAD.Name = "CtrCAD";
            this.CtrCAD.Orientation = Orientation.Horizontal;
            this.CtrCAD.Size = new Size(0x237, 0x1c);
            this.CtrCAD.TabIndex = 2;
            //
            // langRes1
            //
            this.langRes1.ControlClass = "frmAddMore";
            this.langRes1.Namespace = "";
            this.langRes1.Parent = this;
            //
            // pnlMain
            //
            this.pnlMain.CanvasColor = SystemColors.Control;
            this.pnlMain.ColorSchemeStyle = eDotNetBarStyle.StyleManagerControlled;
            this.pnlMain.Controls.Add(this.grpPath);
            this.pnlMain.Controls.Add(this.grpAdd);
            this.pnlMain.Controls.Add(this.btnOK);
            this.pnlMain.Controls.Add(this.btnCancel);
            this.pnlMain.DisabledBackColor = Color.Empty;
            this.pnlMain.Dock = DockStyle.Fill;
            this.pnlMain.Font = new Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, 0xee);
            this.pnlMain.Location = new Point(5, 29);
            this.langRes1.SetLRSable(this.pnlMain, LRSOption.Disabled);
            this.pnlMain.Name = "pnlMain";
            this.pnlMain.Size = new Size(0x24d, 0x147);
            this.pnlMain.Style.Alignment = StringAlignment.Center;
            this.pnlMain.Style.BackColor1.ColorSchemePart = eColorSchemePart.PanelBackground;
            this.pnlMain.Style.Border = eBorderType.SingleLine;
            this.pnlMain.Style.BorderColor.ColorSchemePart = eColorSchemePart.PanelBorder;
            this.pnlMain.Style.ForeColor.ColorSchemePart = eColorSchemePart.ItemText;
            this.pnlMain.Style.GradientAngle = 90;
            this.pnlMain.TabIndex = 0;
            this.pnlMain.Text = "AbsolutePanelC1";
            //
            // RibbonMainC1
            //
            this.RibbonMainC1.AutoExpand = false;
            this.RibbonMainC1.BackColor = Color.FromArgb(0xff, 0xff, 0xff);
            //
            // 
            // 
            this.RibbonMainC1.BackgroundStyle.CornerType = eCornerType.Square;
            this.RibbonMainC1.CanCustomize = false;
            this.RibbonMainC1.CaptionHeight = 0x1a;
            this.RibbonMainC1.CaptionVisible = true;
            this.RibbonMainC1.Dock = DockStyle.Top;
            this.RibbonMainC1.Font = new Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, 0xee);
            this.RibbonMainC1.ForeColor = Color.Black;
            this.RibbonMainC1.KeyTipsFont = new Font("Tahoma", 7F);
            this.RibbonMainC1.Location = new Point(5, 1);
            this.langRes1.SetLRSable(this.RibbonMainC1, LRSOption.Disabled);
            this.RibbonMainC1.Name = "RibbonMainC1";
            this.RibbonMainC1.QuickToolbarItems.AddRange(new BaseItem[] { this.btnHelp });
            this.RibbonMainC1.Size = new Size(0x24d, 0x1c);
            this.RibbonMainC1.Style = eDotNetBarStyle.StyleManagerControlled;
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
            this.btnHelp.ButtonStyle = eButtonStyle.ImageAndText;
            this.btnHelp.ImageFixedSize = new Size(0x10, 0x10);
            this.btnHelp.ItemAlignment = eItemAlignment.Far;
            this.langRes1.SetLRSable(this.btnHelp, LRSOption.Enabled);
            this.btnHelp.Name = "btnHelp";
            this.btnHelp.Shortcuts.Add(eShortcut.F1);
            this.btnHelp.Tooltip = "Open the help file";
            this.btnHelp.ToolTipText = "Open the help file";
            //
            // frmAddMore
            //
            this.AllowDrop = true;
            base.AutoScaleDimensions = new SizeF(96F, 96F);
            this.ClientSize = new Size(0x257, 0x169);
            this.Controls.Add(this.pnlMain);
            this.Controls.Add(this.RibbonMainC1);
            this.FormBorderStyle = FormBorderStyle.SizableToolWindow;
            this.FormType = eFormType.Dialog;
            this.HelpKeyword = @"Adding_Standard_Parts.htm";
            this.Icon = (Icon)resources.GetObject("$this.Icon");
            this.langRes1.SetLRSable(this, LRSOption.Enabled);
            this.MinimumSize = new Size(560, 350);
            this.Name = "frmAddMore";
            this.ShowIcon = false;
            this.StartPosition = FormStartPosition.Manual;
            this.Text = "Add Parts";
            this.grpAdd.ResumeLayout(false);
            this.grpAdd.PerformLayout();
            this.grpPath.ResumeLayout(false);
            this.grpPath.PerformLayout();
            ((ISupportInitialize)(this.flexPaths)).EndInit();
            ((ISupportInitialize)(this.langRes1)).EndInit();
            this.pnlMain.ResumeLayout(false);
            this.ResumeLayout(false);

        }
        /// <summary>
        /// Setting the mode first disables the mode-dependent controls and then re-enables them. It
        /// reloads the grid for the new mode and finishes with testEnable.
        /// </summary>
        internal ImportMode State
        {
            get
            {
                return m_state;
            }
            set
            {
                m_state = value;

                DisableAll();
                chbLog.Enabled = INI.bLog;
                // Checked only when a non-blank log path is configured; DisableAll has just
                // cleared it.
                chbLog.Checked = !string.IsNullOrEmpty(INI.sLogPath.Trim());

                chbCheckVer.Enabled = true;
                LoadPathsByType((int)m_state);
                chbLinksSTD.Enabled = true;

                CtrCAD.Enabled = true;

                testEnable();
            }
        }

        /// <summary>
        /// Clears chbLog.Checked as well as disabling controls; the State setter restores it
        /// afterwards.
        /// </summary>
        private void DisableAll()
        {
            chbCheckVer.Enabled = false;
            chbLinksSTD.Enabled = false;
            chbLog.Enabled = false;
            chbLog.Checked = false;
            CtrCAD.Enabled = false;
        }

        /// <summary>
        /// Always returns IM_IMPORT_ONLY, so the constructor starts every dialog in that mode.
        /// </summary>
        private ImportMode ResolveState()
        {
            return ImportMode.IM_IMPORT_ONLY;
        }

        /// <summary>
        /// Saves the same checkboxes and CAD filter that the constructor restored with GetSet.
        /// </summary>
        protected override void OnClosed(EventArgs e)
        {
            base.OnClosed(e);
            FormSet.SaveSet(this.chbLinksSTD);
            FormSet.SaveSet(this.chbSubfolder);
            CtrCAD.SaveSet(Branding.AppName, "");
        }

        protected override void OnLoad(EventArgs e)
        {
            base.OnLoad(e);
        }


        private void LoadPathsByType(int Type)
        {
            // The purge covers rows of every type, not only those of the mode being loaded.
            RemoveInvalidPaths();
            // The filter and sort apply to the DefaultView, so the grid shows only this mode's
            // rows ordered by path, while INI.Paths itself keeps all rows.
            INI.Paths.DefaultView.RowFilter = "Type=" + Type;
            INI.Paths.DefaultView.Sort = "Path";
            flexPaths.DataSource = INI.Paths;
            // Column 0 is the editable selection checkbox and column 1 the read-only path; columns
            // 2 and 3 stay bound but hidden, so testEnable can still read column 3.
            flexPaths.Cols[0].Width = 30;
            flexPaths.Cols[0].AllowResizing = false;
            flexPaths.Cols[0].AllowEditing = true;
            flexPaths.Cols[0].AllowSorting = false;
            flexPaths.Cols[1].AllowEditing = false;
            flexPaths.Cols[1].AllowSorting = true;
            flexPaths.Cols[2].Visible = false;
            flexPaths.Cols[3].Visible = false;
        }


        private void RemoveInvalidPaths()
        {
            // Rows are collected first and removed afterwards, so the table is not modified while
            // it is being enumerated.
            List<dsINI.PathRow> removeRows = new List<dsINI.PathRow>();
            foreach (var item in INI.Paths)
            {
                bool isOk = false;
                string path = item.Path.ToLower();
                foreach (string name in Settings.StandardFoldersAll)
                {
                    // The match is a case-insensitive prefix test. Example: "D:\Std\Bolts" is kept
                    // when a standard folder is "d:\std".
                    if (path.StartsWith(name.ToLower()))
                        isOk = true;
                }
                if (!isOk)
                    removeRows.Add(item);

            }

            foreach (var row in removeRows)
                INI.Paths.RemovePathRow(row);
        }
        private void btnAdd_Click(object sender, EventArgs e)
        {
                // The browse dialog starts in the standard folder. Cancelling returns before any
                // check, and a folder outside the standard folders is rejected with a message.
                string Path = Settings.StandardFolder;
                if (!FileServer.Browse(this, ref Path, this.Text, FileServer.BROWSE_STYLE.BROWSE_FOLDERS, "", "", false, "", true))
                    return;
                
                if(!FileServer.IsStdFolder(Path))
                {
                    MsgBox.Create().Show(LocalLRS.GetStr("strChooseSTD", null, Language.Original), MessageBoxIcon.Exclamation, Branding.AppName);
                    return;
                }

                if (INI.Paths.FindByPathType(Path, (int)m_state) == null)
                {
                    try
                    {
                        INI.Paths.AddPathRow(true, Path, (int)m_state, false);

                    }
                    catch (Exception) { }
                }
                else
                    INI.Paths.FindByPathType(Path, (int)m_state).Selected = true;

                testEnable();
            
        }

        /// <summary>
        /// Reads the whole table rather than the filtered view, returning the paths of checked rows
        /// whose Type equals the given mode.
        /// </summary>
        internal CountableStringCollection GetPaths(ImportMode MODE)
        {
            CountableStringCollection tmp = new CountableStringCollection();
            foreach (var row in INI.Paths)
            {
                if (row.Selected && row.Type == System.Convert.ToInt32(MODE))
                    tmp.Add(row.Path);
            }

            return tmp;
        }

        /// <summary>
        /// Joins the CAD filter's extensions with spaces. Example: "ASM", "PRT" gives "ASM PRT".
        /// </summary>
        internal string GetFilter()
        {
            var filters = CtrCAD.GetFilter();
            string filter = "";
            foreach (var ext in filters)
                filter += ext + " ";
            // With an empty character array, TrimEnd removes trailing white space, which drops the
            // final separator.
            filter = filter.TrimEnd(new char[] { });
            // An asterisk anywhere after the first character collapses the whole filter to "*".
            if (filter.IndexOf("*") > 0)
                filter = "*";

            return filter;
        }
        private void btnDelete_Click(object sender, EventArgs e)
        {
            if (flexPaths.Row >= 0)
            {
                // Removes rows from the bottom of the selection upward so the lower indices stay
                // valid. Example: selecting rows 2 to 4 removes 4, then 3, then 2.
                for (int i = flexPaths.Selection.r1, iTo = flexPaths.Selection.r2; iTo >= i; iTo--)
                {
                    flexPaths.Rows.Remove(iTo);
                }
                testEnable();
            }
        }

        /// <summary>
        /// OK is enabled only while at least one row has its checkbox set. Remove is enabled
        /// whenever the grid has a current row.
        /// </summary>
        private void testEnable()
        {
            btnRemove.Enabled = flexPaths.Row >= 0;
            bool containsOne = false;
            foreach (Row row in flexPaths.Rows)
            {
                if (System.Convert.ToBoolean(row[0]))
                    containsOne = true;
                // Rows whose hidden fourth column is false get the grid's "bold" style.
                if (!System.Convert.ToBoolean(row[3]))
                    row.Style = flexPaths.Styles["bold"];
            }
            btnOK.Enabled = containsOne;
            if (flexPaths.Rows.Count == 0)
            {

                // When the grid is empty, a temporary row is added so AutoSizeCols has content to
                // measure, then removed. The DoEvents calls let the bound grid process each table
                // change.
                var row = INI.Paths.AddPathRow(false, "UV", (int) this.State, false);
                Application.DoEvents();
                flexPaths.AutoSizeCols();
                INI.Paths.RemovePathRow(row);
                Application.DoEvents();
            }
            else
                flexPaths.AutoSizeCols();
            flexPaths.AutoSizeRows();
        }

        private void flexPaths_AfterEdit(object sender, RowColEventArgs e)
        {
            testEnable();
        }

        private void flexPaths_AfterSelChange(object sender, RangeEventArgs e)
        {
            testEnable();
        }
        /// <summary>
        /// Re-runs langRes1's end-of-initialisation step to reapply texts; the Lrs argument is not
        /// used.
        /// </summary>
        public override void Localize(ILRS Lrs)
        {
            langRes1.CallInEndInit = true;
            langRes1.EndInit();
        }
        private void frmAddMore_VisibleChanged(object sender, EventArgs e)
        {
            if (this.Visible)
            {
                // Row heights are recomputed each time the form becomes visible.
                flexPaths.AutoSizeRows();
            }
        }

        /// <summary>
        /// Returns the localized header text, falling back to the literal default when the resource
        /// key is missing.
        /// </summary>
        internal static string GetLogHeader()
        {
            return Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "headerStdReg", "#Std. parts registration"];
        }
    }
}
