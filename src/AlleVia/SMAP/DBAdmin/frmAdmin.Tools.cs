/*
 * Implements the tool commands of the database administration form: extending selected standard
 * parts, updating documents from their files, rewriting stored file paths, setting priorities,
 * compressing an Access database, and editing log, property and connection settings. Most commands
 * open a modal dialog, act only when it returns OK, then rebind ctrSTD and call LoadDBinfo so the
 * totals and category commands match the database. The bulk registrations in ExtendDocs and
 * onUpdate save the category tree expansion first and bracket their work with EventRememberStart
 * and EventRememberEnd on ctrSTD.StdDocs. Shared state includes frmUpdate, which EnsureUpdate
 * creates on first use, the count fields filled by LoadDBinfo, and the INI settings.
 */
using System;
using System.Data;
using System.Drawing;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Diagnostics;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using System.ComponentModel;

using Microsoft.VisualBasic;
using DevComponents.DotNetBar;
using C1.Win.C1FlexGrid;

using AlleVia.SMAP.Base;
using AlleVia.SMAP.Base.Cad;
using AlleVia.SMAP.Base.Controls;
using AlleVia.SMAP.Base.DB;
using AlleVia.SMAP.Base.DB.Executive;
using AlleVia.SMAP.Base.Licensing;
using AlleVia.Common;
using AlleVia.Common.Streams;

using AlleVia.SMAP.Controls;
using AlleVia.SMAP.BulkPartAdder;
using AlleVia.SMAP.Utilities.Importing;
using AlleVia.SMAP.Document;
using AlleVia.SMAP.PartEditor;
using AlleVia.SMAP.Utilities;



namespace AlleVia.SMAP.DBAdmin
{
    public partial class frmAdmin : AlleVia.Common.UserInterfaces.Controls.FormC, AlleVia.SMAP.Base.Controls.IHelpProvider
    {

        #region Extend
        /// <summary>
        /// Gate run before extending parts. It returns false and lists the part names when a
        /// selected GENERATED document's file has no SMAP info stream. If some selected documents
        /// are NOT_GENERATED, it asks Yes/No/Cancel: Yes generates them first and continues, No
        /// continues without them, and Cancel aborts. Any other answer, or no such documents,
        /// returns true.
        /// </summary>
        private bool extendPartsCheck()
        {
            SMAPInfo si = new SMAPInfo();

            // Because && short-circuits, only GENERATED documents have their file downloaded and
            // tested with SMAPInfo.HasStream.
            var notGenerated = ctrSTD.flexSTD.SelectedIDs.Where(i => { var d = new StdDocument(i); return d.StatusID == STATUS.GENERATED && !si.HasStream(FileServer.DownloadForRead(d.FilePath)); });

            if (notGenerated.Count() > 0)
            {
                StringBuilder m = new StringBuilder();
                m.AppendLine(LRS["dbaNoSMAPInfoExtendParts"]);
                m.AppendLine("");
                foreach (int i in notGenerated)
                {
                    m.AppendLine(new StdDocument(i).PartName);
                }
                MsgBox.Create().Show(m.ToString(), Branding.AppName, MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly, null, HelpNavigator.Index, true, null);
                return false;
            }

            int[] ngenerate = ctrSTD.flexSTD.SelectedIDs.Where(id => { return new StdDocument(id).StatusID == STATUS.NOT_GENERATED; }).ToArray();

            if (ngenerate.Count() > 0)
            {
                switch (MsgBox.Create().Show(LRS["dbaExtendNotGenerQuestion"], Branding.AppName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly, null, HelpNavigator.Index, true, null))
                {
                    case DialogResult.Yes:
                        ((StdListView)this.ActivePage.Grid).Generate(ngenerate);
                        return true;
                    case DialogResult.Cancel:
                        return false;
                    case DialogResult.No:
                        return true;
                }
            }

            return true;
        }

        /// <summary>
        /// Runs the bulk extend for the selected category and parts, then registers the produced
        /// files. The finally block restores the default cursor on every path, including the early
        /// returns after a failed check or a result other than OK.
        /// </summary>
        public void ExtendDocs()
        {
            try
            {
                Cursor = Cursors.WaitCursor;

                ctrSTD.tvwCat.SaveExpansion();

                if (!extendPartsCheck())
                    return;


                BulkPartApp bp = new BulkPartApp(GenerateDocuments, false, false);
                BulkPartApp.BulkAddResult bpr = bp.ExtendParts(ParentForm, ctrSTD.SelectedIDCat.ID, ctrSTD.flexSTD.SelectedIDs);

                if (bpr != BulkPartApp.BulkAddResult.OK)
                    return;

                // Sets the wait cursor again for the registration phase once the bulk dialog has
                // returned.
                Cursor = Cursors.WaitCursor;

                // files keeps every produced path, while folders maps each parent folder to itself
                // so it is stored only once. For example, C:\A\x.prt and C:\A\y.prt give two files
                // and the single folder C:\A.
                CountableStringCollection files = new CountableStringCollection();
                CountableWrapStringDict folders = new CountableWrapStringDict(new StringDictionary());

                // LBound and UBound read the bounds of dimension 1, so the loop covers the whole
                // FilesToAdd array whatever its lower bound is.
                for (int i = Information.LBound(bp.FilesToAdd, 1); i <= Information.UBound(bp.FilesToAdd, 1); i++)
                {
                    files.Add(bp.FilesToAdd[i]);
                    string folderName = FileServer.GetParentFolderName(bp.FilesToAdd[i]);
                    if (!folders.Dictionary.ContainsKey(folderName))
                        folders.Dictionary.Add(folderName, folderName);
                }
                frmProgress p = new frmProgress(LRS["dbaBPAAddingParts"]);
                // The folder paths are saved before any file is registered.
                new Import(false).SavePaths2DB(folders, true);
                // Event remembering is switched on only around the registration and switched off
                // once the progress form is disposed.
                ctrSTD.StdDocs.EventRememberStart();
                p.Register_STD(files, true, false, INI.bLog, true, false, 1);
                // Disposing ends the DB event remembering the progress form began.
                p.Dispose();

                ctrSTD.StdDocs.EventRememberEnd();
                // Pending UI messages are processed before the grid is rebound and the totals are
                // reloaded.
                Application.DoEvents();
                ctrSTD.Bind();
                LoadDBinfo();
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }
        #endregion

        /// <summary>
        /// Closes and drops the open AdminLog before the dialog, so a changed path or setting takes
        /// effect on the next log. Cancel leaves the INI values as they were.
        /// </summary>
        private void Logfile_Click(System.Object sender, System.EventArgs e)
        {

            if (AdminLog != null)
            {
                AdminLog.Close();
            }
            AdminLog = null;
            //set up form
            var newForm = new frmLog();
            newForm.chbSupress.Checked = bSupress;

            if (newForm.ShowDialog() == DialogResult.OK)
            {
                //save values
                INI.sLogPath = newForm.CtrBrowsePath1.txtPath.Text;
                INI.bLog = newForm.chbEnable.Checked;
                bSupress = newForm.chbSupress.Checked;
            }
            newForm.Dispose();
            // Runs after both OK and Cancel whenever logging is enabled.
            if (INI.bLog == true)
            {
                CheckLogFile(true);
            }
        }

        /// <summary>
        /// Opens the property dialog with the current list and full-path flag.
        /// </summary>
        private void ShowPropDial()
        {
            // The dialog edits INI.PropList in place and hands back its full-path choice.
            var newForm = new frmProps { PropList = INI.PropList, bShowFullPath = INI.bShowFullPath };
            var result = newForm.ShowDialog();
            // The full-path flag is copied back even when the dialog is cancelled, but only OK
            // rebinds the property columns and applies it to ctrSTD.
            INI.bShowFullPath = newForm.bShowFullPath;
            if (result == System.Windows.Forms.DialogResult.OK)
            {
                Application.DoEvents();
                ctrSTD.RebindProps();
                Application.DoEvents();
                ctrSTD.ShowFullPath = INI.bShowFullPath;
                Cursor = Cursors.Default;
            }
            newForm.Dispose();
        }

        private void mnuHlpAbout_Click(object sender, System.EventArgs e)
        {
            // The current license client is passed as the only entry in the license array.
            SMAP.Utilities.UIFactory.ShowAbout(this, Branding.AppName, new LicenseClient[] { LIC }, null, null);
        }

        /// <summary>
        /// Opens the database manager prefilled with the current connection. Oracle connections use
        /// SetUpORA with port, SID and default tablespace, and all other types use SetUp. The view
        /// is refreshed only when the database was changed and the dialog closed with OK.
        /// </summary>
        private void dbMan()
        {
            var newForm = new frmDB();
            newForm.DbSelect1.CheckUILanguage_Present = true;

            if (Administrative.DBInfo.Typ != DBType.Ora)
                newForm.DbSelect1.SetUp(Administrative.DBInfo.Server, Administrative.DBInfo.Typ, Administrative.DBInfo.DBName, (I_PropArray)Cache.StdProperties, Administrative.DBInfo.IsServerLocal);
            else
                newForm.DbSelect1.SetUpORA(Administrative.DBInfo.Server, Administrative.DBInfo.Port, Administrative.DBInfo.SID, Administrative.DBInfo.DBName, Administrative.DBInfo.OracleDefTableSpace, Administrative.DBInfo.Typ, (I_PropArray)Cache.StdProperties);

            //languages
            ArrSupportedLanguages languages = new ArrSupportedLanguages();
            // The supported languages are copied into the ArrSupportedLanguages collection that
            // SetLanguages expects, together with the default language.
            foreach (Language lang in AlleVia.SMAP.Base.Settings.SupportedLanguages)
            {
                languages.Add(lang);
            }
            newForm.DbSelect1.SetLanguages(languages, AlleVia.SMAP.Base.Settings.DefaultLanguage);

            // The AU branding shows its own window title.
            if (Branding.BrandingType == BRANDING_TYPE.AU)
                newForm.Text = LRS["dbaDBMangerFormNameSE"];

            newForm.ShowDialog();

            if (newForm.DbSelect1.DBChanged && newForm.DialogResult == DialogResult.OK)
            {
                // The connection info is written only when the user ticks the write option, but
                // the view is refreshed either way.
                if (newForm.chbWriteSAC.Checked)
                    Administrative.DBInfo.Write();
                ctrSTD.resetPreview();
                ctrSTD.Bind();
                recreateMenuPriority();
                LoadDBinfo();
                setCheckboxReadSEInfo();
                // The window title is rebuilt with the display name of the newly selected
                // database.
                this.Text = TextHeader + " [" + AlleVia.SMAP.Base.DB.Administrative.DBInfo.DisplayName() + "]";
            }
            newForm.Dispose();
        }

        /// <summary>
        /// Asks for the update scope and runs UpdateStd for GENERATED documents first. The
        /// NOT_GENERATED pass runs only if the first pass returned true, meaning its document count
        /// could be read.
        /// </summary>
        private void onUpdate()
        {
            // ChangeCount stays false while the dialog is open and is set back to true on both the
            // cancel path and the continue path.
            ChangeCount = false; //avoid cascade change events
            EnsureUpdate();
            if ((frmUpdate.ShowDialog() != DialogResult.OK))
            {
                ChangeCount = true;
                return;
            }

            ChangeCount = true;
            // Reports stay disabled and events are remembered for the whole update, then both are
            // restored after the grid is rebound.
            SetEnableReports(false);
            ctrSTD.StdDocs.EventRememberStart();
            ctrSTD.tvwCat.SaveExpansion();

            switch (frmUpdate.UpdateResult)
            {
                // ALL_DB and STANDARD_ALL both update every standard document. STANDARD_SELECTED
                // limits both passes to the categories checked in the update form.
                case UpdateForm.UpdateTypeEnum.ALL_DB:
                    if (UpdateStd(true, false))
                        UpdateStd(false, false);
                    ctrSTD.Bind();
                    break;

                case UpdateForm.UpdateTypeEnum.STANDARD_ALL:
                    if (UpdateStd(true, false))
                        UpdateStd(false, false);
                    Application.DoEvents();
                    ctrSTD.Bind();
                    break;

                case UpdateForm.UpdateTypeEnum.STANDARD_SELECTED:
                    if (UpdateStd(true, true))
                        UpdateStd(false, true);
                    Application.DoEvents();
                    ctrSTD.Bind();
                    break;
            }
            SetEnableReports(true);
            ctrSTD.StdDocs.EventRememberEnd();

            LoadDBinfo();
        }

        /// <summary>
        /// Creates the update form once and keeps it, so later calls reuse the same instance with
        /// its checked options and categories.
        /// </summary>
        private void EnsureUpdate()
        {
            if (frmUpdate != null)
                return;
            frmUpdate = new UpdateForm();
            frmUpdate.AdminInstance = this;
        }

        /// <summary>
        /// Registers every standard document with the given status again, either from the whole
        /// database or only from the categories checked in frmUpdate. It returns false only when
        /// counting the documents throws. An empty result returns true and changes nothing. The
        /// progress form is disposed when the method exits.
        /// </summary>
        private bool UpdateStd(bool generated, bool selectedOnly)
        {
            using frmProgress a = new frmProgress(LocalLRS.GetStr("strUpdating", null, Language.EN));
            STATUS mStatus = generated ? STATUS.GENERATED : STATUS.NOT_GENERATED;

            ICountable alldocs = null;
            if (selectedOnly)
                alldocs = DBDoc.u_GetStdDocs(frmUpdate.cvCategories.CheckedCatIDs, mStatus);
            else
                alldocs = DBDoc.u_GetStdDocs(mStatus);

            int counter = 0;

            try
            {
                // Reading Count is where a failing query surfaces, so it is wrapped in a try
                // block.
                counter = alldocs.Count;
            }
            catch (System.Exception e)
            {
                // One particular HResult gets the too-complex message, and any other error gets
                // the generic failure message.
                if (e.HResult == -2147467259)
                {
                    MsgBox.Create().Show(LRS["dbaUpdateQueryTooComplex"]/*"#Query too complex"*/, Branding.AppName, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
                else
                {
                    MsgBox.Create().Show(LRS["dbaUpdateQueryFailed"] /*"#Update of the selected categories and subcategories failed from unknown reason. The error message is:\n\n" + e.Message*/, Branding.AppName, MessageBoxButtons.OK, MessageBoxIcon.Warning);

                }
                return false;
            }

            if (counter > 0)
            {
                // The group import flag is on only during Register_STD. The version and link check
                // options come from the update form, and the last-but-one argument is true only
                // for the NOT_GENERATED pass.
                Administrative.setGroupImport(true);

                a.Register_STD(alldocs, frmUpdate.chkCheckVer.Checked, frmUpdate.chkCheckLinks.Checked, INI.bLog, true, !generated, 1);
                Administrative.setGroupImport(false);

                // After registration, the document property values table is cleared and filled
                // again.
                Administrative.deleteDataInDocPropVals();
                Administrative.insertDataIntoDocPropVals();

                if (INI.bLog)
                {
                    // Two empty entries separate this run from the next in the log.
                    Log.LogInformation("", "");
                    Log.LogInformation("", "");
                }
            }
            return true;
        }

        //compress db
        private void cmxCompressDatabase_Click(System.Object sender, System.EventArgs e)
        {
            CompressDB();
        }

        /// <summary>
        /// Replaces an old base path with a new one in each document's stored paths. Rows whose
        /// source path is "#" or "#@" get their file path changed directly. Other rows have the old
        /// base replaced in the source path, and the file path takes the grandparent folder of the
        /// new source path in place of the old one. Errors on single rows are ignored so that the
        /// remaining rows are still processed.
        /// </summary>
        private void ChangeP_Click(System.Object sender, System.EventArgs e)
        {
            var newForm = new frmChangePath();
            System.Data.DataSet ds = new System.Data.DataSet();
            int i = 0;
            string FilePath2DB = null;
            string sNewS = null;
            string sFPs = null;
            string FPNewS = null;
            string sFP = null;
            string nfilePath = null;
            string OldPath;
            string NewPath;

            if (newForm.ShowDialog() == DialogResult.OK)
            {
                System.Windows.Forms.Application.DoEvents();

                // The wait window is owned by this form, uses its icon, and is hidden and disposed
                // in the finally block.
                frmWaitProcess frmWait = new frmWaitProcess();
                frmWait.Text = TextHeader;
                frmWait.lblSearchForServer.Text = LRS["dbaChangePathprogr"];

                System.Windows.Forms.Form f = FindForm();
                frmWait.pcbIcon.Image = f.Icon.ToBitmap();
                frmWait.pcbIcon.Show();
                frmWait.Show(f);

                System.Windows.Forms.Application.DoEvents();
                Cursor = Cursors.WaitCursor;

                try
                {
                    OldPath = newForm.cmbOld.Text;
                    NewPath = newForm.brsNew.Text;
                    ds = Administrative.admin_ChangePathLoader(newForm.cmbOld.Text);

                    for (i = 0; i <= ds.Tables[0].Rows.Count - 1; i++)
                    {
                        try
                        {
                            // FPNewS is reset for each row, so a row without a real source path
                            // stores "#".
                            FPNewS = "#";
                            sFPs = Convert.ToString(ds.Tables[0].Rows[i]["sourcefilepath"]);
                            FilePath2DB = Convert.ToString(ds.Tables[0].Rows[i]["filepath"]);
                            // Using | on booleans evaluates both comparisons, but the result is
                            // the same as with ||.
                            if (!((sFPs == "#") | (sFPs == "#@")))
                            {
                                // Example: old D:\Old, new E:\New, source D:\Old\Lib\Sub\a.prt.
                                // Then sFP is D:\Old\Lib, FPNewS is E:\New\Lib\Sub\a.prt and sNewS
                                // is E:\New\Lib, so the first D:\Old\Lib in the file path becomes
                                // E:\New\Lib.
                                sFP = FileServer.GetParentFolderName(FileServer.GetParentFolderName(sFPs));
                                FPNewS = ReplaceCS(sFPs, OldPath, NewPath);
                                sNewS = FileServer.GetParentFolderName(FileServer.GetParentFolderName(FPNewS));
                                nfilePath = ReplaceCS(FilePath2DB, sFP, sNewS);
                            }
                            else
                            {
                                nfilePath = ReplaceCS(FilePath2DB, OldPath, NewPath);
                            }
                            Administrative.UpdateFilePath(System.Convert.ToInt32(ds.Tables[0].Rows[i]["id_doc"]), nfilePath, FPNewS);
                        }
                        catch (Exception)
                        {
                        }
                    }


                    // After the documents, the stored path entry itself is renamed.
                    Administrative.admin_updatePath(newForm.cmbOld.Text, newForm.brsNew.Text);
                }
                finally
                {
                    frmWait.Hide();
                    frmWait.Dispose();
                    Cursor = Cursors.Default;
                }
                System.Windows.Forms.Application.DoEvents();
                ctrSTD.Bind();
                if (ctrSTD != null && ctrSTD.SelectedIDCat != null)
                    ctrSTD.LoadCatNode(ctrSTD.SelectedIDCat);
            }
            newForm.Dispose();
        }

        //priority

        private void Priority_Click(System.Object sender, System.EventArgs e)
        {
            // On OK the new priorities are written, the priority menu is rebuilt and the grid data
            // is refreshed under a wait cursor.
            var newForm = new frmPrior();
            if (newForm.ShowDialog() == System.Windows.Forms.DialogResult.OK)
            {
                newForm.UpdateToDB();
                recreateMenuPriority();
                System.Windows.Forms.Application.DoEvents();
                Cursor = Cursors.WaitCursor;
                ctrSTD.RefreshData();
                Cursor = Cursors.Default;
            }
            newForm.Dispose();
        }

        private void ctrSTD_ReloadCountsRequired()
        {
            LoadDBinfo();
        }

        private void CountTextChanged(int cats, int parts)
        {
            lblSelCatsCount.Text = cats.ToString();
            lblSelPartsCount.Text = parts.ToString();
        }

        /// <summary>
        /// Can be called from another thread. In that case it re-runs synchronously on the UI
        /// thread through Invoke.
        /// </summary>
        private void DocumentSelected(DocFuncOptions Options, DBDocument d)
        {
            if (InvokeRequired)
            {
                Invoke(new Action(() => DocumentSelected(Options, d)));
                return;
            }
            try
            {
                Cursor = Cursors.AppStarting;
                // The label reflects the number of selected IDs: none, one (showing d's display
                // path, or the no-selection text when d is null), or several. Errors while setting
                // it are ignored, and the context menu is updated afterwards in any case.
                switch (ctrSTD.flexSTD.SelectedIDs.Length)
                {
                    case 0:
                        lblFilePath.Text = LRS["dmNoSelFile"];
                        break;
                    case 1:
                        if (d == null)
                            lblFilePath.Text = LRS["dmNoSelFile"];
                        else
                            lblFilePath.Text = FileServer.GetDisplayPath(d.DisplayPath());
                        break;
                    default:
                        lblFilePath.Text = LRS["dmMultiSelFile"];
                        break;
                }
            }
            catch (Exception)
            {
            }
            finally
            {
                Cursor = Cursors.Default;
            }
            setContextMenuPart(Options);
        }

        /// <summary>
        /// Enables each part command when its flag bit is set in O. The editor and Open also need
        /// exactly one ID selected on the active page, and useEditor stays true when there is no
        /// active page. Open and Generate also need the CAD server to be able to generate. For
        /// example, O with Open and Generate and two selected rows disables Open and enables
        /// Generate.
        /// </summary>
        private void setContextMenuPart(DocFuncOptions O)
        {
            bool useEditor = true;

            if (this.ActivePage != null)
            {
                useEditor = (ActivePage.Grid.SelectedIDs.Length == 1);
            }

            cmdLaunchPartEditor.Enabled = ((O & DocFuncOptions.ExtendDocs) != 0) & useEditor;
            cmdEditFileProperties.Enabled = ((O & DocFuncOptions.Edit) != 0);


            // & and && both act as logical AND here, but & always calls pf_CanGenerate.
            cmdOpenPart.Enabled = ((O & DocFuncOptions.Open) != 0) & CadServer.CADMan.pf_CanGenerate() && useEditor;
            cmdGeneratePart.Enabled = ((O & DocFuncOptions.Generate) != 0) & CadServer.CADMan.pf_CanGenerate();
            cmdUpdate.Enabled = ((O & DocFuncOptions.Update) != 0);
            cmdRemoveFromDBDelete.Enabled = ((O & DocFuncOptions.Delete) != 0);
            cmdRemoveFromDB.Enabled = ((O & DocFuncOptions.Remove) != 0);
            cmdExtendParts.Enabled = ((O & DocFuncOptions.ExtendDocs) != 0);
            cmdSetPartPriority.Enabled = ((O & DocFuncOptions.Priority) != 0);
            cmdPartAddCustomProp.Enabled = ((O & DocFuncOptions.AddProperty) != 0);
        }

        public void setContextMenuCategories()
        {
            // Adding a property and generating are disabled once every item in the selected
            // category is generated.
            bool allGenerated = ctrSTD.IsAllSelectedCategoryItemsGenerated();

            cmdCategoryAddCutomProp.Enabled = !allGenerated;
            cmdCategoryGenerate.Enabled = !allGenerated;
            // Renaming is allowed only for a selected version node that has no children and a
            // version number above 0.
            cmdRenameVersion.Enabled = (ctrSTD.tvwCat.SelectedNode != null && ctrSTD.tvwCat.SelectedNode.nPartVersion > 0 && ctrSTD.tvwCat.SelectedNode.Nodes.Count == 0 && ctrSTD.tvwCat.SelectedNode.IsVersionNode);
        }

        private void setUpContextMenusVIS(DocFuncOptions O)
        {
        }

        /// <summary>
        /// Reads the four totals from the database by ref, shows the category and standard part
        /// totals, removes empty categories from the tree and updates the category commands.
        /// </summary>
        private void LoadDBinfo()
        {
            Administrative.LoadDBInfo(ref mCategoryCount, ref mStdDocCount, ref mUserDocCount, ref mProjCnt);

            lblTotalCatsCount.Text = mCategoryCount.ToString();
            lblTotalPartsCount.Text = mStdDocCount.ToString();
            ctrSTD.RemoveEmptyCats();
            setEnableCatCommands();
        }

        /// <summary>
        /// The public counts return the values from the last LoadDBinfo call.
        /// </summary>
        public int CategoryCount
        {
            get { return mCategoryCount; }
        }

        public int StdDocCount
        {
            get { return mStdDocCount; }
        }

        public int UserDocCount
        {
            get { return mUserDocCount; }
        }

        public int ProjectDocCount
        {
            get { return mProjCnt; }
        }

        /// <summary>
        /// Works only after LoadOK. It makes the standard control the active page and passes its
        /// visibility options on.
        /// </summary>
        private void GridIni(Object sender, EventArgs e)
        {
            if (LoadOK)
            {
                INI.StdSelected = true;
                ActivePage = ctrSTD;
                this.setUpContextMenusVIS(ActivePage.Grid.SetUpVisibiltyOption());
            }
        }

        #region methods
        /// <summary>
        /// Works only for Access databases. It closes the connection, runs the external compression
        /// tool on the database file and waits for it to end. A non-zero exit code goes to the
        /// error message. On success the document counter is fixed before the confirmation is
        /// shown. In both cases the finally block reloads the totals and restores the cursor.
        /// </summary>
        private void CompressDB()
        {
            if (AlleVia.SMAP.Base.Settings.DBType == DBType.Access)
            {
                try
                {
                    string strProcPath = FileServer.BuildPath(Application.StartupPath, "MSAccessCompression.exe");

                    Accessdbcreator objCreator = new Accessdbcreator();

                    DBProp.Disconnect();

                    // The database name is quoted so that a path with spaces reaches the tool as
                    // one argument.
                    string argument = "\"" + Settings.DBName + "\"";

                    Process p = FileUtils.StartProcess(strProcPath, argument);

                    Cursor = Cursors.WaitCursor;

                    // Polls every millisecond until the process ends, blocking the UI thread
                    // meanwhile.
                    while (!p.HasExited)
                    {
                        System.Threading.Thread.Sleep(1);
                    }

                    if (p.ExitCode != 0)
                        throw new Exception();
                    BaseDB.FixDocumentAutoCounterInAccess();

                    MsgBox.Create().Show(LRS["dbaCompressionDone"], Branding.AppName, MessageBoxButtons.OK, MessageBoxIcon.Information);
                    return;
                }
                catch (Exception)
                {
                    MsgBox.Create().Show(LRS["dbaCompressionError"], Branding.AppName, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    return;
                }
                finally
                {
                    LoadDBinfo();
                    Cursor = Cursors.Default;
                }
            }
        }

        /// <summary>
        /// Replaces only the first occurance of a substring (case insensitive)
        /// </summary>
        /// <param name="what">A string in which the function will search for a sbstring</param>
        /// <param name="sOld">Oldstring to repare by the new string</param>
        /// <param name="sNew"> New string</param>
        /// <returns>New string</returns>
        private string ReplaceCS(string what, string sOld, string sNew)
        {
            // The match is found in upper-cased copies, and the index is then applied to the
            // original string. For example, ReplaceCS("C:\Data\x", "c:\data", "E:\New") gives
            // "E:\New\x". An empty sOld matches at index 0, so sNew is prepended.
            if (what == null || string.IsNullOrEmpty(what))
                return what;

            int i = what.ToUpper().IndexOf(sOld.ToUpper());
            if (i == -1)
                return what;
            return what.Substring(0, i) + sNew + what.Substring(i + sOld.Length, what.Length - (i + sOld.Length));
        }

        /// <summary>
        /// Deletes preview files named in each "*PrevUpList.xml" list in the preview folder. The
        /// first column of each row names a file relative to that folder. A list file is deleted
        /// only when all of its listed files are gone, so a list with any file still present stays
        /// for a later run.
        /// </summary>
        private static void ProcessBlackList()
        {
            DataSet ds = new DataSet();
            string sPath = Utils.GetPreviewPath();
            if (string.IsNullOrEmpty(sPath))
                return;
            string[] xmls = FileServer.GetFiles(sPath, "*PrevUpList.xml");
            string sFile = null;
            bool ok = true;
            foreach (string s in xmls)
            {
                ok = true;
                try
                {
                    ds.ReadXml(s);
                }
                catch (Exception)
                {
                    // An unreadable or empty list is left as it is; the next list is processed.
                    ds.Reset();
                    continue;
                }
                // A list that loaded without any table is skipped.
                if (ds.Tables.Count == 0)
                    continue;
                for (int i = 0; i <= ds.Tables["PrevUpList"].Rows.Count - 1; i++)
                {
                    sFile = Convert.ToString(ds.Tables["PrevUpList"].Rows[i][0]);
                    sFile = FileServer.BuildPath(sPath, sFile);
                    if (FileServer.FileExists(sFile))
                    {
                        try
                        {
                            FileServer.DeleteFile(sFile, true);
                        }
                        catch (Exception)
                        {
                        }
                        // A failed delete is detected by checking whether the file still exists,
                        // which keeps the list file.
                        if (FileServer.FileExists(sFile))
                            ok = false;
                    }
                }

                if (ok)
                    FileServer.DeleteFile(s, false);

                // The DataSet is reset after each list, so tables from one file are not mixed into
                // the next.
                ds.Reset();
            }
        }
        #endregion
    }
}
