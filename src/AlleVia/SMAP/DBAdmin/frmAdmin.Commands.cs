/*
 * Command handlers for the administration window. They act on a category tree and parts grid held
 * by ctrSTD and keep the ribbon and menus in step with the selection. Most grid commands are
 * bracketed by StoreColumns and ReadColumns, which share the ColumnsWidths array, so the user's
 * column widths survive the command. Adding from libraries either reuses saved options or loads
 * the library dialog on a worker thread behind a modal wait form. It then registers the chosen
 * files in group-import mode and rebuilds the property value data. Migration moves files from
 * chosen folders into a mirrored tree under Settings.SMAPFolder and logs each outcome.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Threading.Tasks;
using System.Windows.Forms;
using AlleVia.Common;
using AlleVia.Common.UserInterfaces.Controls;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Base.Controls;
using AlleVia.SMAP.Base.DB;
using AlleVia.SMAP.Base.Licensing;
using AlleVia.SMAP.Document;
using AlleVia.SMAP.DBAdmin.Classes;
using AlleVia.SMAP.Controls;
using AlleVia.SMAP.Utilities.Importing;
using DevComponents.DotNetBar;

namespace AlleVia.SMAP.DBAdmin
{
    public partial class frmAdmin : FormC, IHelpProvider
    {
        #region Fields

        /// <summary>
        /// Deletes every preview file named in the first column of the PrevUpList table of each
        /// "*PrevUpList.xml" list in the preview folder. A list file is deleted only when none of
        /// its listed previews exist afterwards. The one DataSet is reused, so it is Reset after
        /// each file, including one that fails to parse, to keep tables from one file out of the
        /// next read.
        /// </summary>
        private static void ProcessBlackListDXF()
        {
            var ds = new DataSet();
            var path = Utils.GetPreview2Path();
            // With no preview folder configured there is nothing to clean.
            if (string.IsNullOrEmpty(path))
                return;
            // A list file that cannot be read as XML, or is empty, is left as it is.
            var files = FileServer.GetFiles(path, "*PrevUpList.xml");
            string previewName = null;
            bool allDelected = true;
            foreach (var file in files)
            {
                // The flag restarts as true for each list file, and a preview that is already
                // missing still counts as deleted. Example: with three names where one delete
                // leaves its file behind, the flag ends false and the list file stays on disk for
                // the next pass through this method.
                allDelected = true;
                try
                {
                    ds.ReadXml(file);
                }
                catch (Exception)
                {
                    ds.Reset();
                    continue;
                }
                if (ds.Tables.Count == 0)
                    continue;
                for (int i = 0; i <= ds.Tables["PrevUpList"].Rows.Count - 1; i++)
                {
                    // Column 0 holds a name relative to the preview folder; BuildPath turns it
                    // into the full path that is checked and deleted.
                    previewName = Convert.ToString(ds.Tables["PrevUpList"].Rows[i][0]);
                    previewName = FileServer.BuildPath(path, previewName);
                    if (FileServer.FileExists(previewName))
                    {
                        // A failed delete is swallowed. Success is judged only by checking
                        // existence again just after, which also catches a delete that returned
                        // without removing the file.
                        try
                        {
                            FileServer.DeleteFile(previewName, true);
                        }
                        catch (Exception)
                        {
                        }
                        if (FileServer.FileExists(previewName))
                        {
                            allDelected = false;
                        }
                    }
                }
                if (allDelected)
                {
                    FileServer.DeleteFile(file, false);
                }
                ds.Reset();
            }
        }
        #endregion

        protected override void OnClosed(EventArgs e)
        {
            // Convert.ToString on a bool stores "True" or "False" under the app name's "Supress"
            // key.
            FormSet.SaveIt(Branding.AppName, "Supress", Convert.ToString(bSupress));

            // The property storage is stored and the single-instance hold released before the base
            // close logic runs.
            ctrSTD.PropertyStorage1.Store(null);
            Utils.ReleaseSingleInstance();
            // Raises Closed and runs the base form's close logic.
            base.OnClosed(e);
        }

        private void ctrSTD_TotalCategoriesChanged()
        {
            // The label is refreshed from a fresh database count each time the category control
            // reports a change, not kept as a running total.
            lblTotalCatsCount.Text = DB.Administrative.GetCategoryCount().ToString();
        }

        /// <summary>
        /// With no selected category, all six category commands are disabled. With one, delete,
        /// generate-all and set-priority are on. For a leaf node, add-custom-property and generate
        /// are on only while not all of its items are generated, and rename-version only for a
        /// version node whose nPartVersion is above zero. For a node with children those two are on
        /// and rename-version stays off.
        /// </summary>
        private void setEnableCatCommands()
        {
            CatNode cat = ctrSTD.tvwCat.SelectedNode;
            if (cat != null)
            {
                bool allsel = ctrSTD.IsAllSelectedCategoryItemsGenerated();
                cmdCategoryDelete.Enabled = true;
                cmdCategoryGenerateAll.Enabled = true;
                cmdCategorySetPriority.Enabled = true;
                cmdRenameVersion.Enabled = false;
                if (cat.Nodes.Count == 0)
                {
                    cmdCategoryAddCutomProp.Enabled = !allsel;
                    cmdCategoryGenerate.Enabled = !allsel;
                    cmdRenameVersion.Enabled = (ctrSTD.tvwCat.SelectedNode.nPartVersion > 0 && ctrSTD.tvwCat.SelectedNode.Nodes.Count == 0 && ctrSTD.tvwCat.SelectedNode.IsVersionNode);
                }
                else
                {
                    cmdCategoryAddCutomProp.Enabled = true;
                    cmdCategoryGenerate.Enabled = true;
                }
            }
            else
            {
                cmdCategoryDelete.Enabled = false;
                cmdCategoryGenerateAll.Enabled = false;
                cmdCategorySetPriority.Enabled = false;
                cmdCategoryAddCutomProp.Enabled = false;
                cmdCategoryGenerate.Enabled = false;
                cmdRenameVersion.Enabled = false;
            }
        }

        private void btnCategoryDelete_Delete_Click(object sender, EventArgs e)
        {
            // The menu item's text is passed through to CAT_Delete.
            ctrSTD.CAT_Delete(mitCategoryDelete.Text);
        }

        private void btnCategoryGenerate_Gener_Click(object sender, EventArgs e)
        {
            // StoreColumns records each column width and suspends layout; ReadColumns writes the
            // widths back and resumes layout. The same pair brackets most grid commands below.
            StoreColumns();
            ctrSTD.CAT_Gen();
            ReadColumns();
        }
        private void btnCategoryGenerateAll_Click(object sender, EventArgs e)
        {
            StoreColumns();
            ctrSTD.CAT_GenAll();
            ReadColumns();
        }

        private void btnRemoveFromDBDelete_Click(object sender, EventArgs e)
        {
            StoreColumns();
            // The only difference from btnRemoveFromDB_Click is this menu item's text and the true
            // passed as the second argument of On_Delete.
            ActivePage.Grid.On_Delete(mitRemoveFromDBDelete.Text, true);
            ReadColumns();
        }
        private void btnLaunchPartEditor_Click(object sender, EventArgs e)
        {
            StoreColumns();
            ActivePage.Grid.On_Edit();
            ReadColumns();
        }
        private void btnEditFileProperties_Click(object sender, EventArgs e)
        {
            StoreColumns();
            ActivePage.Grid.On_MultiEdit();
            ReadColumns();
        }
        private void btnExtendParts_Click(object sender, EventArgs e)
        {
            StoreColumns();
            this.ExtendDocs();
            ReadColumns();
        }
        private void btnGeneratePart_Click(object sender, EventArgs e)
        {
            StoreColumns();
            ActivePage.Grid.On_Generate();
            // Activate brings this form back to the front after generation, before the widths are
            // restored.
            this.Activate();
            ReadColumns();
        }
        private void btnOpenPart_Click(object sender, EventArgs e)
        {
            // Opening a part is not bracketed by StoreColumns and ReadColumns, so layout is
            // neither suspended nor restored here.
            ActivePage.Grid.On_Open();
        }
        private void btnRemoveFromDB_Click(object sender, EventArgs e)
        {
            StoreColumns();
            ActivePage.Grid.On_Delete(mitRemoveFromDB.Text, false);
            ReadColumns();
        }
        private void btnUpdate_Update_Click(object sender, EventArgs e)
        {
            StoreColumns();
            ActivePage.Grid.On_Update();
            ReadColumns();
        }

        private void btnAddFromLibs_Click(object sender, EventArgs e)
        {
            #region Προσθήκη από βιβλιοθήκες

            //  Έλεγχος για προηγούμενη αποθήκευση επιλογών

            Utilities.Importing.RegisterStandardOptions.RegisterType = Utilities.Importing.RegisterStandardOptions.ERegisterType.AddMore;

            // If a saved options file exists at DefaultPosPath, the user chooses. Yes reuses it,
            // No deletes the saved files and falls through to a fresh selection, and Cancel leaves
            // before any form is created.
            RegisterStandardOptions options = null;
            if (FileServer.FileExists(Utilities.Importing.RegisterStandardOptions.DefaultPosPath))
            {
                var res = MessageBox.Show(this, Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "dbaAddFromLibContinue", "#<dbaAddMoreContinue>"], Text,
                    MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question);
                if (res == DialogResult.Yes)
                {
                    options = RegisterStandardOptions.Read(null);
                }
                else if (res == DialogResult.No)
                {
                    RegisterStandardOptions.DeleteDefaultFiles();
                    options = null;
                }
                else
                {
                    return;
                }

            }
            // Δημιουργία φόρμας Log
            frmProgress fLog = new frmProgress(frmAddMore.GetLogHeader());
            // The progress and log form takes over this form's suppress flag for the run.
            fLog.bSupress = bSupress;
            // The library dialog is shown only when no saved options are being reused.
            if (options == null)
            {
                frmAddSmart fAdd = new frmAddSmart();
                fAdd.StartPosition = FormStartPosition.CenterParent;

                bool dataPrepared = false;
                var FF = new frmWaitProcess() { Text = TextHeader };
                // LoadData runs off the UI thread. Both outcomes close the wait form through
                // BeginInvoke, which posts the call to this form's UI thread. dataPrepared is set
                // on the worker and read only after the modal wait form has closed.
                Task.Run(() =>
                {
                    try
                    {
                        fAdd.LoadData();
                        dataPrepared = true;
                        this.BeginInvoke(new Action(() =>
                        {
                            FF.Close();
                        }));
                    }
                    catch (System.Exception ex)
                    {
                        dataPrepared = false;
                        this.BeginInvoke(new Action(() =>
                        {
                            MsgBox.Create().Show(ex.Message, MessageBoxIcon.Exclamation, Branding.AppName);
                            FF.Close();
                        }));
                    }
                });
                FF.lblSearchForServer.Text = Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "dbaLoadingLibraries", "#Loading libraries, please wait."];
                // FindForm gives the top-level form holding this control; its icon decorates the
                // wait form and it owns the modal dialog.
                Form f = FindForm();
                FF.pcbIcon.Image = f.Icon.ToBitmap();
                FF.pcbIcon.Show();
                FF.StartPosition = FormStartPosition.CenterParent;
                FF.TopMost = false;
                FF.ShowDialog(f);
                // Stops without registering when loading failed or the dialog was not confirmed.
                // fLog was created before this check, so it is disposed here.
                if (!dataPrepared || fAdd?.ShowDialog() != DialogResult.OK)
                {
                    fLog.Dispose();
                    return;
                }

                options = new RegisterStandardOptions();
                options.Files = fAdd.Files.ToArray();
                options.CheckVer = fAdd.CheckVersion;
                options.Scanlinks = false;
                // Logging for this run needs both the global INI.bLog setting and the dialog's Log
                // choice.
                options.Log = INI.bLog && fAdd.Log;
                // The library files are multi-part files: their parts are registered (as the dialog counts them).
                options.MultiPart = true;
            }

            // Reports stay disabled for the whole import. They are enabled again at the end even
            // after a caught failure, since the catch does not rethrow.
            SetEnableReports(false);

            try
            {
                // If no admin log is open and logging is configured, CheckLogFile(true) opens one
                // and warns on failure. When this run is not logging, an open log is deregistered
                // for the import and registered again afterwards.
                if (AdminLog == null && INI.bLog)
                {
                    CheckLogFile(true);
                }
                if (AdminLog != null && !options.Log)
                {
                    AdminLog.DeRegister();
                }

                Cursor = Cursors.WaitCursor;
                // Group-import mode covers registration only. The inner finally rebinds the
                // control and leaves group-import mode even when Register_STD throws, and the
                // outer catch then reports the error.
                DB.Administrative.setGroupImport(true);
                try
                {
                    // Tree expansion is saved, and Register_STD runs between EventRememberStart
                    // and EventRememberEnd on the document collection.
                    ctrSTD.tvwCat.SaveExpansion();
                    ctrSTD.StdDocs.EventRememberStart();
                    fLog.Register_STD(options);
                    ctrSTD.StdDocs.EventRememberEnd();
                    Application.DoEvents();
                }
                finally
                {
                    ctrSTD.Bind();
                    DB.Administrative.setGroupImport(false);
                }
                // Once registration finishes, the DocPropVals data is deleted and inserted again
                // before the database info is reloaded.
                DB.Administrative.deleteDataInDocPropVals();
                DB.Administrative.insertDataIntoDocPropVals();
                Cursor = Cursors.Default;
                LoadDBinfo();
                if (AdminLog != null && !options.Log) AdminLog.Register(LogEvent.entryAddedToDB);
                if (INI.bLog == true)
                {
                    Log.LogInformation("", "");
                    Log.LogInformation("", "");
                }
                // Clearing AdminLog makes the next run's null check open a fresh log.
                if (AdminLog != null)
                {
                    AdminLog.Close();
                    AdminLog = null;
                }
                // Walks backward so RemoveAt does not shift rows not yet visited. Path rows marked
                // IsFile are dropped and folder rows kept. Example: rows [folder, file, file]
                // remove index 2, then 1, and keep 0.
                for (int i = INI.Paths.Rows.Count - 1; i >= 0; i--)
                {
                    if ((INI.Paths.Rows[i] as dsINI.PathRow).IsFile) INI.Paths.Rows.RemoveAt(i);
                }
            }
            catch (System.Exception)
            {
                // Any exception in the block resets the cursor and shows the database connection
                // message. The steps after the failing one, such as closing the log and pruning
                // paths, do not run.
                Cursor = Cursors.Default;
                MsgBox.Create().Show(Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "dba.MySQLConnectError", "#<dba.MySQLConnectError>"], TextHeader, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
            // Reached on both success and a caught failure, so the log form is disposed either
            // way.
            fLog.Dispose();

            SetEnableReports(true);
            #endregion
        }
        private void btnSPAssistant_Click(object sender, EventArgs e)
        {
            AdderApp();
        }
        private void btnSmartInstaller_Click(object sender, EventArgs e)
        {
            SISelect();
        }
        private void cmxMigrate_Click(object sender, EventArgs e)
        {
            var form = new ImportOlderDB();
            // The migration dialog takes this form's icon and runs modally.
            form.Icon = this.FindForm().Icon;
            form.ShowDialog();
        }

        /// <summary>
        /// Acts only when INI.bLog is set. It opens an XLog_Logger at INI.sLogPath into the static
        /// AdminLog and registers entryAddedToDB. On failure AdminLog stays null, and the warning
        /// is shown only when showwarning is true.
        /// </summary>
        private static void CheckLogFile(bool showwarning)
        {
            if (INI.bLog)
            {
                try
                {
                    AdminLog = new XLog_Logger(INI.sLogPath, Branding.AppName);

                    AdminLog.Register(LogEvent.entryAddedToDB);
                }
                catch (Exception exc)
                {
                    AdminLog = null;
                    if (showwarning)
                        MsgBox.Create().Show(exc.Message, MessageBoxIcon.Exclamation, Branding.AppName);
                }
            }
        }

        private void onNewDB()
        {
            ctrSTD.StdDocs.Clear();
        }

        #region Private
        public HelpProvider HelpProvider { get { return helpProvider1; } }
        private void StoreColumns()
        {
            // The array is sized to the current column count, so it holds exactly one width per
            // column as the command starts. SuspendLayout pairs with ResumeLayout in ReadColumns.
            ColumnsWidths = new int[ctrSTD.flexSTD.Cols.Count];
            for (int i = 0; i <= ctrSTD.flexSTD.Cols.Count - 1; i++)
            {
                ColumnsWidths[i] = ctrSTD.flexSTD.Cols[i].Width;
            }
            ctrSTD.SuspendLayout();
        }
        private void ReadColumns()
        {
            // Only indices present in both the stored array and the current grid are restored.
            // Example: 10 stored widths and 12 columns after the command leave columns 10 and 11
            // at their new widths.
            if (ctrSTD.flexSTD?.Cols?.Count > 0)
            {
                for (int i = 0; i <= ctrSTD.flexSTD.Cols.Count - 1; i++)
                {
                    if (i < ColumnsWidths.Length)
                    {
                        ctrSTD.flexSTD.Cols[i].Width = ColumnsWidths[i];
                    }
                }
                ctrSTD.ResumeLayout(true);
            }
        }
        protected static LIC_PRODUCTS[] GetAvailProdSort()
        {
            // The products come from a license client built with false. Array.Sort orders them by
            // the element type's default comparison.
            LicenseClient LC = new LicenseClient(false);
            var products = LC.GetAllAvailableProducts(true);
            Array.Sort(products);
            return products;
        }

        private void fillShowCombo()
        {
            var i = cmbShowItems.Items;
            // The three entries must stay in this order, because
            // cboDisplayStyle_SelectedIndexChanged maps index 0, 1 and 2 to the three states. The
            // saved INI.StdMode cast to int picks the initial entry, so its values must line up
            // with these positions.
            object[] o = { Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "dbaComboShowMerksOnly", "Characteristics"], Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "dbaComboShowStdProps", "Properties"], Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "dbaComboShowSelProps", "Selected properties"] };
            i.AddRange(o);
            cmbShowItems.SelectedIndex = (int)INI.StdMode;
        }
        private void cboDisplayStyle_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Any other index, such as -1 when nothing is selected, leaves State unchanged.
            switch (cmbShowItems.SelectedIndex)
            {
                case 0:
                    ctrSTD.State = STD.STDPState.MerksOnly;
                    break;
                case 1:
                    ctrSTD.State = STD.STDPState.stdProps;
                    break;
                case 2:
                    ctrSTD.State = STD.STDPState.UserDefined;
                    break;
            }
        }
        private void frmAdmin_Load(object sender, System.EventArgs e)
        {
            fillShowCombo();

            ribbonMain.AddCommandsShortcuts();

            // Category commands are set once at load, then again every time CatSelected fires; the
            // lambda ignores its arguments.
            setEnableCatCommands();

            ctrSTD.DocumentSelected += DocumentSelected;
            ctrSTD.CatSelected += (cat, isEnd) =>
            {
                setEnableCatCommands();
            };
            // The control's width follows the panel here and in pnlMain_Resize.
            ctrSTD.Width = pnlMain.Width;
        }
        private void cmdCategoryAddCutomProp_Executed(object sender, EventArgs e)
        {
            ctrSTD.AddCustomPropsCat();
        }
        private void cmdPartAddCustomProp_Executed(object sender, EventArgs e)
        {
            ctrSTD.AddCustomProps();
        }
        private void createMenuPriority(ButtonItemC buttonPriority)
        {
            // Sub-items are built only for a parent that has none, so repeated calls add nothing;
            // recreateMenuPriority clears first to force a rebuild. Each button's Tag holds its
            // priority from 1 to 9, and priorityHandler reads it. Without a saved name the label
            // is built locally, for example "Priority 3".
            if (buttonPriority.SubItems.Count == 0)
            {
                for (int i = 1; i <= 9; i++)
                {
                    // The name saved in the priorities table (frmPrior) when there is one.
                    var button = new ButtonItemC("priority" + i.ToString(), PriorityDisp.PriorityStr(i) ?? LocalLRS.GetStr("strPriority", "Priority") + " " + i.ToString());
                    button.Tag = i;
                    langRes1.SetLRSable(button, LRSOption.All);
                    // Removing before adding keeps exactly one subscription per button.
                    button.Click -= priorityHandler;
                    button.Click += priorityHandler;
                    buttonPriority.SubItems.Add(button);
                }
            }
        }
        /// <summary>Builds the four priority menus again with the catalogue's current priority names.</summary>
        private void recreateMenuPriority()
        {
            // Clearing is what allows the rebuild, since createMenuPriority skips parents that
            // still have sub-items.
            foreach (var b in new[] { btnCategorySetPriority, btnSetPartPriority, mitSetCatPriority, mitSetPartPriority })
            {
                b.SubItems.Clear();
                createMenuPriority(b);
            }
        }
        private void priorityHandler(object sender, EventArgs e)
        {
            ButtonItemC button = sender as ButtonItemC;
            // The parent menu tells the four menus apart. The ribbon button and context item for
            // categories set category priority, and the two for parts set part priority. Tag
            // converts back to the chosen level 1 to 9.
            ButtonItemC buttonPriority = (ButtonItemC)button.Parent;
            if (buttonPriority == btnCategorySetPriority || buttonPriority == mitSetCatPriority)
            {
                ctrSTD.SetSelectedCatPriority(Convert.ToInt32(button.Tag));
            }
            else
            if (buttonPriority == btnSetPartPriority || buttonPriority == mitSetPartPriority)
            {
                ctrSTD.SetSelectedPartPriority(Convert.ToInt32(button.Tag));
            }
        }

        public override void Localize(ILRS Lrs)
        {
            // Localization goes through the form's language resource component: CallInEndInit is
            // set before EndInit is called again.
            langRes1.CallInEndInit = true;
            langRes1.EndInit();
        }

        private void cmParts_PopupOpen(object sender, PopupOpenEventArgs e)
        {
            // With no active page the part menu opens. Otherwise it opens only when the page's
            // grid, cast to ReportGrid, has at least one selected ID.
            bool bOK = true;
            if (ActivePage != null)
                bOK = ((ReportGrid)ActivePage.Grid).SelectedIDs.Length >= 1;
            e.Cancel = !bOK;

        }

        private void cmCats_PopupOpen(object sender, PopupOpenEventArgs e)
        {
            // The menu's items are refreshed first, then the opening is cancelled when the tree
            // has no nodes.
            setContextMenuCategories();
            e.Cancel = ctrSTD.tvwCat.Nodes.Count == 0;
        }
        private void FindFirst(object sender, FindManagerItem.FindEventArgs e)
        {
            // The find manager is told whether the first search found anything; later searches go
            // through FindNext with the SkipGroup choice.
            e.ResultsFound = ctrSTD.FindFirst(e.Query, e.WholeWord, e.CaseSensitive);
        }
        private void FindNext(object sender, FindManagerItem.FindEventArgs e)
        {
            ctrSTD.FindNext(e.SkipGroup);
        }
        private void pnlMain_Resize(object sender, EventArgs e)
        {
            ctrSTD.Width = pnlMain.Width;
        }
        private void chkReadSEInfo_CheckedChanged(object sender, CheckBoxChangeEventArgs e)
        {
            // The check state is saved through FormSet and copied into DBInfo.ReadSEApps, so it
            // both persists and takes effect at once.
            FormSet.SaveSet(sender as CheckBoxItemC);
            AlleVia.SMAP.Base.DB.Administrative.DBInfo.ReadSEApps = (sender as CheckBoxItemC).Checked;
        }
        private void cmdMigrateToTC_Executed(object sender, EventArgs e)
        {
            // Migration runs only after the dialog returns OK and the user confirms the
            // irreversibility warning. FileMove's result picks the finished or error message, and
            // the dialog is disposed on every path.
            frmTCMigration frm = new frmTCMigration(INI.bLog);
            if (frm.ShowDialog() == DialogResult.OK)
            {
                if (MessageBox.Show(Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "TCMigrationIrreversible", "#<TCMigrationIrreversible>"],
                    LogMan.strApp, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) == DialogResult.OK)
                {
                    if (FileMove(frm.Folders4Migration, frm.Log))
                    {
                        MessageBox.Show(Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "TCMigrationFinishedRow1", "#<TCMigrationFinishedRow1>"] + "\r\n" +
                            Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "TCMigrationFinishedRow2", "#<TCMigrationFinishedRow2>"] + "\r\n" +
                            Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "TCMigrationFinishedRow3", "#<TCMigrationFinishedRow3>"] + "\r\n" +
                            Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "TCMigrationFinishedRow4", "#<TCMigrationFinishedRow4>"],
                            LogMan.strApp);
                    }
                    else
                    {
                        MessageBox.Show(LocalLRS.GetStr("TCMigrationError", "#<TCMigrationError>"), AlleVia.SMAP.Base.LogMan.strApp, MessageBoxButtons.OK, MessageBoxIcon.Error);
                    }
                }
            }
            frm.Dispose();
        }
        /// <summary>
        /// Gathers every file under the chosen folders. The Hashtable is keyed by path, so a file
        /// reached through overlapping folders is moved once. Each file is then moved into the same
        /// relative place under the target folder. Existing targets and multi-part files are logged
        /// and left. Returns true once the loop completes, and false when an exception escapes, for
        /// example while listing a folder.
        /// </summary>
        private bool FileMove(Hashtable folders, bool log)
        {

            Hashtable files = new Hashtable();
            frmProgress fr = new frmProgress("");
            string Header = Branding.AppName;
            xLog logger = CreateLog(log, INI.sLogPath, Header);
            if (logger != null)
                logger.Log(LocalLRS.GetStr("TCMigrationStarted", "#<TCMigrationStarted>") + " " + AlleVia.SMAP.Base.LogMan.strNow());

            try
            {
                // The target root is a folder built under the trimmed Settings.SMAPFolder.
                string TC = FileServer.BuildPath(SMAP.Base.Settings.SMAPFolder.Trim(), "Teamcenter");

                foreach (string path in folders.Values)
                {
                    string[] fs = FileServer.GetFiles(path);
                    foreach (var f in fs)
                    {
                        if (!files.ContainsKey(f))
                            files.Add(f, f);
                    }
                }
                fr.NumericProgress(LocalLRS.GetStr("TCMigrationMovingFiles", "#<TCMigrationMovingFiles>"), files.Count, false);
                fr.TopMost = true;
                fr.Show();
                int i = 0;
                foreach (string file in files.Values)
                {
                    Application.DoEvents();
                    string spath = "";
                    // The relative part is the parent folder minus StandardFolder and its
                    // separator. Example: StandardFolder "C:\Std" (6 characters) and parent
                    // "C:\Std\Bolts\M6" give the substring from index 7, "Bolts\M6". A file
                    // directly in StandardFolder gives "" and lands at the root.
                    if (FileServer.GetParentFolderName(file).Length > SMAP.Base.Settings.StandardFolder.Length)
                        spath = FileServer.GetParentFolderName(file).Substring(SMAP.Base.Settings.StandardFolder.Length + 1);

                    string tPath = FileServer.BuildPath(TC, spath);
                    string tName = FileServer.GetFileName(file);
                    string tFile = FileServer.BuildPath(tPath, tName);
                    // Progress is shown as a 1-based count out of the total set in
                    // NumericProgress.
                    fr.ShowProgress(file, i + 1);
                    i++;
                    // check for target file existance
                    if (FileServer.FileExists(tFile))
                    {
                        // An existing target is never overwritten: the clash is logged and the
                        // source stays where it is.
                        string mes = LocalLRS.GetStr("TCMigrationFileAlreadyExists", "#<TCMigrationFileAlreadyExists>");
                        if (logger != null)
                            logger.Log(file, string.Format(mes, ""), false);
                    }
                    else
                    {
                        try
                        {
                            var info = new Common.Streams.SMAPInfo();
                            // The file's data is fetched for reading so its stream header can be
                            // parsed before deciding to move it.
                            var fnlocal = FileServer.GetDataPath(file);
                            fnlocal = FileServer.DownloadForRead(fnlocal);
                            info.Read(fnlocal);
                            // Multi-part stream files are logged and left in place; only other
                            // files are moved.
                            if (info.stream.nStreamType == Common.Streams.STREAM_TYPE.stream_multi)
                            {
                                if (logger != null)
                                {
                                    string mes = LocalLRS.GetStr("TCMigrationMultipar", "#<TCMigrationMultipar>");
                                    logger.Log(file, string.Format(mes, ""), false);
                                }
                            }
                            else
                            {
                                // The target folder is created when missing, since the move needs
                                // it to exist.
                                if (!FileServer.DirectoryExists(FileServer.GetParentFolderName(tFile)))
                                {
                                    FileServer.CreateDir(FileServer.GetParentFolderName(tFile));
                                }
                                FileServer.Move(file, tFile);
                                if (logger != null)
                                {
                                    string mes = LocalLRS.GetStr("strOK", "#<strOK>");
                                    logger.Log(file, mes, false);
                                }
                            }
                        }
                        catch (MultiLangException e)
                        {
                            // A MultiLangException is logged with its message. Any other exception
                            // skips the file with no log entry, and the loop goes on either way.
                            if (logger != null)
                            {
                                string mes = e.Message;
                                logger.Log(file, mes, false);
                            }
                        }
                        catch (Exception)
                        {
                            continue;
                        }

                    }
                }
                return true;
            }
            catch (Exception)
            {
                return false;
            }
            finally
            {
                // The end entry is written and the logger and progress form disposed on both the
                // true and false results.
                if (logger != null)
                {
                    logger.Log(LocalLRS.GetStr("TCMigrationEnded", "#<TCMigrationEnded>") + " " + LogMan.strNow());
                    logger.Dispose();
                }
                fr.Dispose();
            }

        }
        private xLog CreateLog(bool bLog, string logpath, string Header)
        {
            xLog logger = null;
            // A logger is made only when logging is requested and the path is not blank. ToUpper
            // makes the HTML/HTM test case-insensitive, and any other extension gets a text log. A
            // failure to create one returns null, and FileMove checks for null before each use.
            if (bLog == true && logpath.Trim().Length > 0)
            {
                string extension = FileServer.GetExtensionName(logpath).ToUpper();
                try
                {
                    if (extension == "HTML" | extension == "HTM")
                    {
                        logger = new HTMLLogger(logpath, Header);
                    }
                    else
                    {
                        logger = new TXTLog(logpath);
                    }
                }
                catch (Exception)
                {
                    bLog = false;
                }
            }
            return logger;
        }
        private void catViewerSettings_VersionBranchesChanged(object sender, EventArgs e)
        {
            // The control's version-branch mode follows the viewer setting each time it changes.
            ctrSTD.VersionBranchesMode = catViewerSettings.VersionBranchesSetting;
        }
        private void btnHelp_Click(object sender, EventArgs e)
        {
            Help.ShowHelp(this, HelpNamespace, HelpKeyword);
        }
        private void EnableRemoveFromDB(object s, EventArgs e)
        {
            cmdRemoveFromDB.Enabled = true;
        }
        private void DisableRemoveFromDB(object s, EventArgs e)
        {
            cmdRemoveFromDB.Enabled = false;
        }

        private void CopyFilePath(object s, EventArgs e)
        {
            // The file path label's text goes to the clipboard as Unicode text.
            Clipboard.SetText(lblFilePath.Text, TextDataFormat.UnicodeText);
        }
        #endregion
    }
}
