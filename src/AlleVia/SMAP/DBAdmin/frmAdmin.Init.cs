/*
 * Sets up the database administration form: the constructor wires every ribbon command, context
 * menu and drag event to its handler, then, outside the designer, localizes captions and shows or
 * hides controls by CAD type, branding and settings. The upgrade command prepares comparison data
 * on a worker task while a modal wait dialog blocks the UI thread, and opens the upgrade form only
 * if preparation succeeded. Dragging files or folders over the form collects recognised
 * standard-part files into dropFiles, and dropping them asks for confirmation before passing them
 * to AddMore. InitForm binds the part grid and builds the CAD extension filter, and
 * setCheckboxReadSEInfo enables the SolidEdge info option only for databases of version 10000 or
 * later.
 */
using System;
using AlleVia.SMAP.Utilities;
using AlleVia.SMAP.Utilities.UpgradeCommandN;
using System.Windows.Forms;
using System.Threading.Tasks;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Base.DB;
using AlleVia.SMAP.Base.DB.Executive;
using AlleVia.SMAP.PartEditor;
using AlleVia.Common;
using Microsoft.VisualBasic;
using System.Collections.Specialized;
using System.IO;
using System.Linq;
using System.Collections.Generic;
using AlleVia.SMAP.Base.Cad;
using AlleVia.SMAP.Base.Controls;

namespace AlleVia.SMAP.DBAdmin
{
    public partial class frmAdmin : Common.UserInterfaces.Controls.FormC, IHelpProvider
    {
        #region accessors
        /// <summary>
        /// The option counts as on while the checkbox is visible and checked, which happens only
        /// under SolidEdge, and always under Teamcenter Standard branding, where it is hidden and
        /// forced checked.
        /// </summary>
        internal bool _bReadSEInfo => (chkReadSEInfo.Visible || Branding.BrandingType == BRANDING_TYPE.TeamcenterStandard) && chkReadSEInfo.Checked;
        #endregion

        /// <summary>
        /// Subscriptions are made here rather than in the designer; Load is hooked before
        /// InitializeComponent, and the splash screen closes once the form is first shown.
        /// </summary>
        public frmAdmin()
        {
            Load += frmAdmin_Load;
            Shown += (s, e) => { AppStarter.CloseSplash(); };
            InitializeComponent();
            pnlMain.Resize += pnlMain_Resize;
            cmdUpdateDB.Executed += btnUpdateDB_Click;
            cmdCategoryAddCutomProp.Executed += cmdCategoryAddCutomProp_Executed;
            cmdCategoryDelete.Executed += btnCategoryDelete_Delete_Click;
            cmdCategoryGenerateAll.Executed += btnCategoryGenerateAll_Click;
            cmdCategoryGenerate.Executed += btnCategoryGenerate_Gener_Click;
            cmdPartAddCustomProp.Executed += cmdPartAddCustomProp_Executed;
            cmdRemoveFromDBDelete.Executed += btnRemoveFromDBDelete_Click;
            cmdRemoveFromDB.Executed += btnRemoveFromDB_Click;
            cmdUpdate.Executed += btnUpdate_Update_Click;
            cmdGeneratePart.Executed += btnGeneratePart_Click;
            cmdOpenPart.Executed += btnOpenPart_Click;
            cmdExtendParts.Executed += btnExtendParts_Click;
            cmdLaunchPartEditor.Executed += btnLaunchPartEditor_Click;
            cmdEditFileProperties.Executed += btnEditFileProperties_Click;
            cmdLogFile.Executed += Logfile_Click;
            cmdPriorities.Executed += Priority_Click;
            cmdSelectedProperties.Executed += Props_Click;
            cmdDBManager.Executed += DBMan_Click;
            cmdSmartInstaller.Executed += btnSmartInstaller_Click;
            cmdAddFromLibs.Executed += btnAddFromLibs_Click;
            cmdSPAssistant.Executed += btnSPAssistant_Click;
            cmdAddParts.Executed += DBAddParts_Click;
            cmdAddPart.Executed += DBAddOne_Click;
            cmdChangePaths.Executed += ChangeP_Click;
            cmdMigrateDB.Executed += cmxMigrate_Click;
            cmdCompactDB.Executed += cmxCompressDatabase_Click;
            ctrSTD.ReloadCountsRequired += ctrSTD_ReloadCountsRequired;
            ctrSTD.TotalCategoriesChanged += ctrSTD_TotalCategoriesChanged;
            findManager.FindFirst += FindFirst;
            findManager.FindNext += FindNext;
            cmParts.PopupOpen += cmParts_PopupOpen;
            cmCats.PopupOpen += cmCats_PopupOpen;
            cmbShowItems.SelectedIndexChanged += cboDisplayStyle_SelectedIndexChanged;
            btnAbout.Click += mnuHlpAbout_Click;
            cmdUpgradeDatabase.Executed += CmdUpgradeDatabase_Executed;
            cmdCategoryExpand.Executed += CmdCategoryExpand_Executed;
            cmdCategoryCollapse.Executed += CmdCategoryCollapse_Executed;
            // Whether a database exists is checked once, when the form is built; the upgrade and
            // add-from-libraries commands are enabled only if it does.
            bool dbExists = (new UpgradeCommand()).DbExists();
            cmdUpgradeDatabase.Enabled = dbExists;
            cmdAddFromLibs.Enabled = dbExists;
            cmdRenameVersion.Executed += CmdRenameVersion_Executed;
            // The mode is copied now and copied again on every VersionBranchesChanged, so the
            // viewer follows the settings control.
            ctrSTD.VersionBranchesMode = catViewerSettings.VersionBranchesSetting;
            catViewerSettings.VersionBranchesChanged += (sender, e) => { ctrSTD.VersionBranchesMode = catViewerSettings.VersionBranchesSetting; };
            DragEnter += FrmAdmin_DragEnter;
            DragDrop += FrmAdmin_DragDrop;

            // Everything below reads settings, resources and the CAD environment, so it is skipped
            // when the form is opened in the designer.
            if (!DesignMode)
            {
                Common.UserInterfaces.Controls.HelpSettings hs = Settings.CreateHelpSettings("DBAdmin", helpProvider1.GetHelpKeyword(this));
                Initialize(LocalLRS.CreateILRSx(), BaseSettings.SettingsManagerRoaming, hs);
                btnAppearance.Initialize(BaseSettings.Instance, null);
                btnAbout.Image = Resources._16_About.ToBitmap();
                btnHelp.Image = Resources._16_Help.ToBitmap();
                mnuAppearance.Image = Resources._16_Options.ToBitmap();
                mnuAppearance.Tooltip = LocalLRS.GetStr("strOptions");
                btnHelp.Click += (sender, e) => System.Windows.Forms.Help.ShowHelp(this, this.HelpNamespace, this.HelpKeyword);
                btnAbout.Text = Singleton<LRS>.Instance["AlleVia.SMAP.Controls", "btnAbout", "#About"];
                btnAbout.Tooltip = Singleton<LRS>.Instance["AlleVia.SMAP.Controls", "btnAbout.ToolTip", "#About tooltip"];
                mnuAppearance.Text = Singleton<LRS>.Instance["AlleVia.SMAP.Controls", "btnOptions", "#Options"];
                mnuAppearance.Tooltip = Singleton<LRS>.Instance["AlleVia.SMAP.Controls", "btnOptions.Tooltip", "#User options"];
                btnHelp.Text = Singleton<LRS>.Instance["AlleVia.SMAP.Controls", "btnHelp", "#Help"];
                btnHelp.Tooltip = Singleton<LRS>.Instance["AlleVia.SMAP.Controls", "btnHelp.Tooltip", "#Help tooltip"];

                // USE/NOT USE Help button - Design by BaseSetting
                btnHelpSwitch.Initialize(Lrs, BaseSettings.SettingsManagerRoaming);
                // Under Teamcenter Standard branding the help switch is initialized but hidden.
                if (Branding.BrandingType == BRANDING_TYPE.TeamcenterStandard)
                {
                    btnHelpSwitch.Visible = false;
                }

                // fill ini values to GUI
                Text = Branding.AppName;
                // TextHeader keeps the bare application name, which the wait dialog later uses as
                // its caption, while the window title gets the database name appended. For
                // example, "App" becomes "App [MyDB]".
                TextHeader = Text;

                Text = TextHeader + " [" + Administrative.DBInfo.DisplayName() + "]";
                string sSupress = null;
                // bSupress changes only if a stored value exists; Convert.ToBoolean accepts
                // "True"/"False" in any case and throws FormatException for other text.
                FormSet.GetIt("DBAdmin", "Supress", ref sSupress);
                if (sSupress != null)
                    bSupress = Convert.ToBoolean(sSupress);
                lblSelCats.Text = LocalLRS.GetStr("SelectedCats");
                lblSelParts.Text = LocalLRS.GetStr("SelectedStdParts");
                lblTotalCats.Text = LocalLRS.GetStr("TotalCats");
                lblTotalParts.Text = LocalLRS.GetStr("TotalStdParts");
                lblFilePath.Text = Lrs.GetString("dmNoSelFile", "#<dmNoSelFile>");
                rtabHome.Text = Lrs.GetString("tabHome", "Home");
                rtabSetting.Text = Lrs.GetString("tabSettings", "Settings");
                rtabTools.Text = Lrs.GetString("tabTools", "Tools");
                Administrative.BeforeDBChange += onNewDB;
                // The category tree and the part grid get separate context menus, whose PopupOpen
                // handlers were hooked in the constructor.
                ContextMenuContainerC1.SetContextMenuEx(ctrSTD.tvwCat, cmCats);
                ContextMenuContainerC1.SetContextMenuEx(ctrSTD.flexSTD, cmParts);
                // The same priority submenu is built for each of the four ribbon and context-menu
                // entry points.
                createMenuPriority(btnCategorySetPriority);
                createMenuPriority(btnSetPartPriority);
                createMenuPriority(mitSetCatPriority);
                createMenuPriority(mitSetPartPriority);
                SMAP.Controls.FindManagerItem.GetCatBranch = ctrSTD.GetCatBranch;

                // find info
                findManager.LostFocus += (s, e) => { cmdRemoveFromDB.Enabled = true; };
                findManager.GotFocus += (s, e) => { cmdRemoveFromDB.Enabled = false; };
                lblFilePath.Tooltip = Lrs.GetString("lblFileToolTip", "Click to copy text to the clipboard");
                lblFilePath.Click += (s, e) => { Clipboard.SetText(lblFilePath.Text, TextDataFormat.UnicodeText); };
                // The Smart Installer and the "read SolidEdge info" option appear only when
                // SolidEdge is the CAD system.
                if (Unicad.CADMaster.CADType != Common.Streams.CAD_TYPE.SolidEdge)
                {
                    cmdSmartInstaller.Visible = false;
                }

                chkReadSEInfo.Visible = Unicad.CADMaster.CADType == Common.Streams.CAD_TYPE.SolidEdge;

                // Teamcenter Standard overrides the SolidEdge check: the option is hidden but
                // forced on, which _bReadSEInfo treats as enabled.
                if (Branding.BrandingType == BRANDING_TYPE.TeamcenterStandard)
                {
                    chkReadSEInfo.Visible = false;
                    chkReadSEInfo.Checked = true;
                }

                // The migrate-to-Teamcenter command is visible only under SolidEdge in SPF mode,
                // and clickable only when the target platform is Teamcenter.
                cmdMigrateToTC.Visible = Unicad.CADMaster.CADType== Common.Streams.CAD_TYPE.SolidEdge && Settings.SPFMode;
                cmdMigrateToTC.Enabled = Settings.TargetPlatform == Settings.ETargetPlatform.Teamcenter;
            }
        }

        private void CmdCategoryCollapse_Executed(object sender, EventArgs e)
        {
            ctrSTD.CollapseSelectedNode(true);
        }

        private void CmdCategoryExpand_Executed(object sender, EventArgs e)
        {
            ctrSTD.ExpandSelectedNode(true);
        }

        /// <summary>
        /// One handler serves two entry points: btnUpgradeDatabase opens the full database
        /// comparison, and any other sender upgrades the selected categories. Both paths rebind the
        /// grid and reload the database info afterwards.
        /// </summary>
        private void CmdUpgradeDatabase_Executed(object sender, EventArgs e)
        {
            if (sender == btnUpgradeDatabase)
            {
                // open database comparison form
                UpgradeCommandContext context = new UpgradeCommandContext();
                var uc = new UpgradeCommand();
                bool dataPrepared = false;
                var FF = new frmWaitProcess();
                FF.Text = TextHeader;
                // PrepareData runs off the UI thread; dataPrepared is read only after the wait
                // dialog's modal loop ends, and that happens only through the Close posted by this
                // task.
                Task.Run((() =>
                {
                    try
                    {
                        uc.PrepareData(context);
                        dataPrepared = true;
                        // BeginInvoke queues the Close on the UI thread. Even if the task finishes
                        // before ShowDialog is reached, the queued message is handled inside the
                        // dialog's modal loop and ends it.
                        BeginInvoke(new Action(() => { FF.Close(); }));
                    }
                    catch (Exception exc)
                    {
                        dataPrepared = false;
                        // The message is shown on the UI thread, before the wait dialog closes.
                        BeginInvoke(new Action(() => { MessageBox.Show(exc.ToString()); FF.Close(); }));

                    }
                }));
                FF.lblSearchForServer.Text = Lrs.GetString("dbaCompareDatabaseWait", "#<dbaCompareDatabaseWait>");
                var parentForm = FindForm();
                FF.pcbIcon.Image = parentForm.Icon.ToBitmap();
                FF.pcbIcon.Show();
                FF.StartPosition = FormStartPosition.CenterParent;
                FF.TopMost = false;
                // ShowDialog blocks here until the worker closes the dialog, successfully or after
                // the error message.
                FF.ShowDialog(parentForm);
                // If preparation threw, the comparison form is skipped, but the grid is still
                // rebound below.
                if (dataPrepared)
                {
                    Form ff = new frmUpgradeCommand(context);
                    ff.StartPosition = FormStartPosition.CenterParent;
                    ff.ShowDialog(this);
                }
            }
            else
            {
                ctrSTD.CAT_Upgrade();
            }
            ctrSTD.Bind();
            LoadDBinfo();
        }

        private void CmdRenameVersion_Executed(object sender, EventArgs e)
        {
            ctrSTD.RenameVersion();
        }

        private void FrmAdmin_DragDrop(object sender, DragEventArgs e)
        {
            // dropFiles is the filtered list built in FrmAdmin_DragEnter; it is null when nothing
            // acceptable was dragged.
            if (dropFiles?.Count > 0)
            {
                if (MsgBox.Create().Show(Lrs.GetString("dbaAddDroppedFilesQuestion",
                    "Do you want to add all dropped standard parts to the database?"),
                    MessageBoxButtons.YesNo, MessageBoxIcon.Question, Branding.AppName) == DialogResult.Yes)
                {
                    // StringDictionary keys are case-insensitive, so paths differing only in
                    // letter case are added once, with the first spelling kept as the value.
                    StringDictionary SD = new StringDictionary();
                    foreach (var file in dropFiles)
                    {
                        if (!SD.ContainsKey(file))
                        {
                            SD.Add(file, file);
                        }
                    }
                    AddMore(SD);
                }
            }
        }

        private void FrmAdmin_DragEnter(object sender, DragEventArgs e)
        {
            // The FileDrop format holds the full paths of the dragged files and folders; other
            // drag data yields null, and dropFiles and Effect are then left as they were.
            var droppedList = e.Data.GetData("FileDrop") as Array;
            if (droppedList?.Length > 0)
            {
                var allFiles = new List<string>();

                foreach (string item in droppedList)
                {
                    // A dropped folder contributes the files returned by FileServer.GetFiles for
                    // the folder itself and for each subfolder; a dropped file is taken as is.
                    if (IsItFolder(item))
                    {
                        // CollectSubdirectories lists the folder itself and all its subfolders.
                        List<string> subFolderList = null;
                        CollectSubdirectories(item, ref subFolderList);
                        foreach (var folder in subFolderList)
                        {
                            allFiles.AddRange(FileServer.GetFiles(folder, "*", false));
                        }
                    }
                    else
                    {
                        allFiles.Add(item);
                    }
                }
                // A file is kept only if FileServer.IsStdFolder accepts its path and the CAD
                // system recognises its document type.
                dropFiles = allFiles.Where(item =>
                {
                    return FileServer.IsStdFolder(item) && PDMCad.CADMaster.CADSlave.GetDocumentType(item) != CAD_Doc_Type.Unknown;
                }).ToList();
                if (dropFiles.Count > 0)
                {
                    // Link is offered when at least one file qualifies; otherwise the drop is
                    // refused and dropFiles cleared, so the drop handler does nothing.
                    e.Effect = DragDropEffects.Link;
                }
                else
                {
                    e.Effect = DragDropEffects.None;
                    dropFiles = null;
                }
            }
        }

        // test it is a Directory
        internal static bool IsItFolder(string path)
        {
            // File.GetAttributes throws for a path that does not exist, so the caller must pass
            // existing paths. The result is true when the Directory bit is set.
            FileAttributes attr = File.GetAttributes(path);
            return ((attr & FileAttributes.Directory) == FileAttributes.Directory);
        }

        private void InitForm()
        {
            // Compacting (CompressDB) applies only to the Access database type.
            cmdCompactDB.Visible = (Settings.DBType == DBType.Access);
            // Time and count handlers are attached before Bind, so any timing or count change
            // reported during that first binding reaches the status labels.
            ctrSTD.ShowFullPath = INI.bShowFullPath;

            ctrSTD.TimeTextChanged += TimeTextChanged;
            ctrSTD.CountTextChanged += CountTextChanged;

            ctrSTD.Bind();

            fillxFilter();
            // LoadOK is set after binding and filter setup and before GridIni runs.
            LoadOK = true;

            GridIni(this, new EventArgs());
        }

        private void setCheckboxReadSEInfo()
        {
            // The option is handled only when it is visible, which means SolidEdge without
            // Teamcenter Standard branding; a hidden box keeps the value set in the constructor.
            if (chkReadSEInfo.Visible)
            {
                // Databases below version 10000 cannot hold SolidEdge standard-part info, so the
                // option is locked off with an explanatory tooltip.
                if (BaseDB.GetDBVersion()<10000)
                {
                    chkReadSEInfo.Enabled = false;
                    chkReadSEInfo.Checked = false;
                    chkReadSEInfo.Tooltip =
                        Lrs.GetString("ReadSEInfoDisabledTooltip", "#The active database does not support reading of SolidEdge Standard Parts info. Please use database created in the actual version of Parts Management.");
                }
                else
                {
                    chkReadSEInfo.Enabled = true;
                    // The starting state comes from CadManager, then FormSet.GetSet is applied to
                    // the checkbox under the application name.
                    chkReadSEInfo.Checked = new CadManager().GetUseSmapKey();
                    FormSet.GetSet(chkReadSEInfo, Branding.AppName, "");
                    // The change handler is called directly, so its effect applies to the final
                    // state whether or not the assignments above raised CheckedChanged.
                    chkReadSEInfo_CheckedChanged(chkReadSEInfo, null);
                    chkReadSEInfo.Tooltip =
                        Lrs.GetString("ReadSEInfoEnabledTooltip", "#Switches on/off reading of SolidEdge Standard Parts info.");
                }
            }
        }

        private void TimeTextChanged(double seconds)
        {
            // The format gives at least one integer digit and exactly three decimals. For example,
            // 0.5 becomes "0.500" and 12.3456 becomes "12.346", shown as "12.346 s".
            var formattedTime = Strings.Format(seconds, "####0.000");
            if (string.IsNullOrEmpty(formattedTime))
            {
                // An empty formatted result is shown as is, without the unit suffix.
                lblWatch.Text = formattedTime;
            }
            else
            {
                lblWatch.Text = $"{formattedTime} s";
            }
        }

        private void fillxFilter()
        {
            // GetFileExtension returns the standard-part extensions as one space-separated string.
            string str = CadServer.CADMan.GetFileExtension(CAD_Doc_Type.StdPart);
            CADExtFilter = null;
            CADExtFilter = new Collection();
            // Each space-separated piece becomes one keyless Collection item, so "a b" yields two
            // items and a double space yields an empty item.
            foreach (string s in str.Split(' '))
            {
                CADExtFilter.Add(s, null, null, null);
            }
        }
    }
}
