/*
 * Startup and part-registration logic of the database administration form. Main checks branding,
 * the single-instance lock, the CAD version and the licence, and sets the static Mode. It then
 * lets ReadArgs strip command-line switches, and Run checks the database password and either
 * processes the remaining arguments silently or shows the form. The instance methods register
 * parts in several ways: one folder or one editor-created part (AddOne), many folders or files
 * (both AddMore overloads), or a bulk-adder batch (AdderApp). Each of them disables the report
 * control, opens the shared AdminLog when logging is on, rebinds ctrSTD afterwards, closes the log
 * and re-enables reports.
 */
using AlleVia.Common;
using AlleVia.Common.UserInterfaces.Controls;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Base.Controls;
using AlleVia.SMAP.PartEditor;
using AlleVia.SMAP.PartFinderLib;
using Microsoft.VisualBasic;
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Data;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;

namespace AlleVia.SMAP.DBAdmin
{
    public partial class frmAdmin : FormC, IHelpProvider
    {
        [STAThread]
        public static void Main(string[] args)
        {
            // Under this branding, with RegServer.UseSMAP set, the tool only shows a notice and
            // exits before any other startup work.
            if (Branding.BrandingType == BRANDING_TYPE.SIEMENS && RegServer.UseSMAP)
            {
                MsgBox.Create().Show(LocalLRS.GetStr("strSMAPWarning", "#<strSMAPWarning>"), MessageBoxIcon.Information, Branding.AppName);
                return;
            }

            // A second copy shows a notice and exits. CommonInit runs first here because the
            // localized text is read before the normal startup has initialised the string
            // resources.
            if (!AlleVia.SMAP.Base.Utils.AcquireSingleInstance())
            {
                LocalLRS.CommonInit();
                MsgBox.Create().Show(Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "dbaAdminRun", "#<strAdminRun>"], MessageBoxIcon.Information, Branding.AppName);
                return;
            }

            // With ALLEVIA branding the splash gets no picture; with any other branding it gets
            // the branded background resource.
            var pic = Branding.BrandingType == BRANDING_TYPE.ALLEVIA ? null : Resources.Siemens_Splash_Background;
            Utilities.AppStarter.ShowSplash(args, pic);
            if (!Utilities.AppStarter.CheckCADVersion(true, false))
            {
                return;
            }

            // LIC is static and stays held for the whole session. Run releases it on every exit
            // path.
            LIC = new Base.Licensing.LicenseClient(true);
            // Check available license
            try
            {
                if (!LIC.GetLicense(new Base.Licensing.LIC_PRODUCTS[] { Base.Licensing.LIC_PRODUCTS.LIC_SIEMENS_SMAP_PARTFINDER_LIB }, true))
                {
                    // When GetLicense fails, startup still goes on if CatLicInfo returns at least
                    // one entry. It stops only when that list is empty.
                    if (LIC.CatLicInfo(true).Length == 0)
                    {
                        Utilities.AppStarter.CloseSplash();
                        MsgBox.Create().Show(LocalLRS.GetStr("strLicNotValid"), MessageBoxIcon.Information, Branding.AppName);
                        return;
                    }
                }
                else
                {
                    Utilities.AppStarter.LicenseExpirationCheckAndNotify(LIC, Branding.AppName, false);
                }
            }
            catch (Exception)
            {
                Utilities.AppStarter.CloseSplash();
                MsgBox.Create().Show(LocalLRS.GetStr("strLicNotValid"), MessageBoxIcon.Information, Branding.AppName);
                return;
            }

            // The product actually granted decides the mode: the part finder library licence
            // selects PF, and any other product selects RT.
            if (LIC.Product == Base.Licensing.LIC_PRODUCTS.LIC_SIEMENS_SMAP_PARTFINDER_LIB)
            {
                Mode = SMAP_MODE.PF;
            }
            else
            {
                Mode = SMAP_MODE.RT;
            }

            LIC_PROJ = false;
            LIC_PR = false;

            string LPSW = "";
            args = ReadArgs(args, ref LPSW);
            // ReadArgs returns null after /changepath. In that case, or when StartCheck fails, Run
            // is never called.
            if (args != null && Utilities.AppStarter.StartCheck(LIC, true, true, "DB Admin"))
                Run(args, LPSW);
        }

        /// <summary>Main's switch parsing; returns the arguments left for silent mode, or null after /changepath (exit).</summary>
        internal static string[] ReadArgs(string[] args, ref string LPSW)
        {
            // Switch handling: "/nosplash" is removed in any letter case. "/psw", "/db" and "/srv"
            // are matched with a case-sensitive StartsWith, so "/dbname" also counts as "/db".
            // Each of these three consumes the following argument as its value. For example,
            // {"/nosplash","/db","X","job.txt"} becomes {"job.txt"} with cmdDBName set to "X". A
            // switch in the last position has no value to take, so it drops through to the else
            // branch and is kept as a plain argument.
            if (args.Length > 0)
            {
                string[] realArgs = args.Where(a => a.ToUpper() != "/NOSPLASH").ToArray();
                List<string> newArgs = new List<string>();
                bool skip = false;
                for (int i = 0; i < realArgs.Length; i++)
                {
                    if (realArgs[i].StartsWith("/psw") && i < realArgs.Length - 1)
                    {
                        // The value is not skipped here. The skip flag makes the else branch drop
                        // it on the next pass and reset the flag.
                        LPSW = realArgs[i + 1];
                        skip = true;
                    }
                    else if (realArgs[i].StartsWith("/db") && i < realArgs.Length - 1)
                    {
                        Base.DB.Executive.DbSettingsFromCmdInfo.dbSettingsFromCmd = true;
                        Base.DB.Executive.DbSettingsFromCmdInfo.cmdDBName = realArgs[i + 1];
                        skip = true;
                    }
                    else if (realArgs[i].StartsWith("/srv") && i < realArgs.Length - 1)
                    {
                        Base.DB.Executive.DbSettingsFromCmdInfo.dbSettingsFromCmd = true;
                        Base.DB.Executive.DbSettingsFromCmdInfo.cmdServer = realArgs[i + 1];
                        skip = true;
                    }
                    else if (realArgs[i] == "/changepath" && i + 2 < realArgs.Length)
                    {
                        Utilities.ConfigPathChange.PathChangeParams pcp = new Utilities.ConfigPathChange.PathChangeParams()
                        {
                            pathOld = realArgs[++i],
                            pathNew = realArgs[++i]
                        };
                        // Languages are set here because the path change can run before Run, and
                        // before any other localisation setup.
                        LocalLRS.SetLanguages();
                        Utilities.ConfigPathChange.DBPathChange(pcp);
                        return null;
                    }
                    else
                    {
                        if (!skip)
                            newArgs.Add(realArgs[i]);
                        else if (skip)
                            skip = false;
                    }
                }
                if (newArgs.Count > 0)
                {
                    args = new string[newArgs.Count];
                    for (int i = 0; i < newArgs.Count; i++)
                    {
                        args[i] = newArgs[i];
                    }
                }
                else
                {
                    args = new string[0];
                }
            }

            // The first remaining argument is handed to con_processTXTfilePasswd. Any password,
            // database and server it reads come back through the ref parameters. A database name
            // found there overrides /db and /srv, and its server is copied along with it, even
            // when that server is empty.
            if (args.Length > 0)
            {
                string lDB = "", lSrv = "";
                silent.con_processTXTfilePasswd(args[0], ref LPSW, ref lDB, ref lSrv);
                if (!string.IsNullOrEmpty(lDB))
                {
                    Base.DB.Executive.DbSettingsFromCmdInfo.dbSettingsFromCmd = true;
                    Base.DB.Executive.DbSettingsFromCmdInfo.cmdDBName = lDB;
                    Base.DB.Executive.DbSettingsFromCmdInfo.cmdServer = lSrv;
                }
            }

            return args;
        }

        /// <summary>What Main does after the licence check and StartCheck.</summary>
        internal static void Run(string[] args, string LPSW)
        {
            INI.Read();
            // Array.BinarySearch assumes the array from GetAvailProdSort is sorted ascending. A
            // non-negative index means the product is among the available ones.
            Document.Category.isMRSDALicense = Array.BinarySearch(GetAvailProdSort(), Base.Licensing.LIC_PRODUCTS.LIC_SIEMENS_SMAP_PARTREALSIZE_BDY) >= 0;

            if (Base.Settings.UsePasswordDB)
            {
                Utilities.AppStarter.CloseSplash();
                // A password given on the command line with /psw is compared directly and no
                // dialog is shown. On a mismatch the run only logs, releases the licence and
                // returns.
                if (!string.IsNullOrEmpty(LPSW))
                {
                    if (Base.Settings.PasswordDB != LPSW)
                    {
                        Base.Log.LogInformation(LocalLRS.GetStr("wizInvalidPassword"), "");
                        try
                        {
                            LIC.ReleaseLicense();
                        }
                        catch { }
                        return;
                    }
                }
                else
                {
                    AlleVia.SMAP.Controls.frmPassword frm = new AlleVia.SMAP.Controls.frmPassword();
                    // A throwaway progress form is created only to lend its icon to the password
                    // dialog. The using block disposes it immediately.
                    using (var p = new frmProgress("")) frm.Icon = p.Icon;
                    frm.Password = AlleVia.SMAP.Base.Settings.PasswordDB;
                    frm.ShowDialog();

                    // OK goes on and CANCEL exits. INVALID falls through to the loop below, which
                    // shows a fresh dialog after each wrong entry until the result is no longer
                    // INVALID.
                    switch (frm.PassDialogResult)
                    {
                        case AlleVia.SMAP.Controls.frmPassword.RESULT.OK:
                            break;

                        case AlleVia.SMAP.Controls.frmPassword.RESULT.CANCEL:
                            frm.Dispose();
                            try
                            {
                                LIC.ReleaseLicense();
                            }
                            catch { }
                            return;
                    }

                    while (frm.PassDialogResult == AlleVia.SMAP.Controls.frmPassword.RESULT.INVALID)
                    {
                        frm.Dispose();
                        frm = null;
                        MsgBox.Create().Show(LocalLRS.GetStr("wizInvalidPassword"), MessageBoxIcon.Exclamation, Branding.AppName);
                        frm = new AlleVia.SMAP.Controls.frmPassword();
                        using (var p = new frmProgress("")) frm.Icon = p.Icon;
                        frm.Password = AlleVia.SMAP.Base.Settings.PasswordDB;
                        frm.ShowDialog();
                    }
                    // After the retry loop only OK or CANCEL can remain, so CANCEL is checked once
                    // more here.
                    if (frm.PassDialogResult == AlleVia.SMAP.Controls.frmPassword.RESULT.CANCEL)
                    {
                        frm.Dispose();
                        try
                        {
                            LIC.ReleaseLicense();
                        }
                        catch { }
                        return;
                    }
                    frm.Dispose();
                }
            }

            // Any blacklist processing failure is swallowed, so startup continues either way.
            try
            {
                ProcessBlackList();
                ProcessBlackListDXF();
            }
            catch (Exception)
            {
            }

            // Any argument left after ReadArgs switches to silent mode. The arguments go to
            // silent.resolveArgs and no form is shown.
            if (args.Length > 0) // silent mode
            {
                Utilities.AppStarter.CloseSplash();
                Base.Cad.CadServer.CADMan.rvmStartRMApp();
                INI.bLog = true;
                // The log file name is built from the current date and time. Slashes and colons
                // are not valid in Windows file names, so they become underscores, for example
                // 12:30:05 becomes 12_30_05.
                string ss = DateAndTime.Now.ToString();
                if (ss.IndexOf("/") >= 0)
                {
                    ss = ss.Replace("/", "_");
                }
                ss = ss.Replace(":", "_");
                INI.sLogPath = Base.FileServer.BuildPath(AlleVia.SMAP.Base.Settings.SMAPFolder, "DBAdmin_log_" + ss + ".txt");
                CheckLogFile(false);
                silent.resolveArgs(args);
                Base.Log.LogInformation("", "");
                Base.Log.LogInformation("", "");
            }
            else
            {
                // Application.Run blocks until the form closes. INI.Write therefore saves the
                // settings only after the interactive session ends.
                System.Windows.Forms.Application.Run(new frmAdmin());
                INI.Write();
            }

            // Shared cleanup for both modes: close any open log, release the licence (ignoring
            // errors), then call UGS.Kill and stop the RM app.
            if (AdminLog != null)
                AdminLog.Close();
            try
            {
                LIC.ReleaseLicense();
            }
            catch { }
            Base.UGS.Kill();
            AlleVia.SMAP.Base.Cad.CadServer.CADMan.rvmStopRMApp();
        }

        /// <summary>
        /// Creates the static part finder form and its ActionSelect on the first call only. Later
        /// calls reuse them. PFCore.License is assigned before the form is built.
        /// </summary>
        internal static void EnsurePF()
        {
            if (frmPF == null)
            {
                PFCore.License = LIC;

                frmPF = new PFForm();
                actSelect = new ActionSelect();
                frmPF.ActionControl = actSelect;
                actSelect.DocumentFilter = new Base.DocDNFTerm();
                actSelect.AllowMultiSelect = true;
                actSelect.StandardUserFilter = PFCore.StandardUserEnum.STD;
            }
        }

        #region Protected Methods

        /// <summary>
        /// base.OnLoad runs first. InitForm must come before LoadDBinfo and the read-info checkbox
        /// setup.
        /// </summary>
        protected override void OnLoad(System.EventArgs e)
        {
            base.OnLoad(e);

            InitForm();
            LoadDBinfo();
            setCheckboxReadSEInfo();
        }

        #endregion

        #region Private Methods

        private void Props_Click(object sender, System.EventArgs e)
        {
            ShowPropDial();
        }

        private void DBMan_Click(object sender, System.EventArgs e)
        {
            dbMan();
        }

        private void DBAddOne_Click(object sender, System.EventArgs e)
        {
            AddOne();
        }

        private void DBAddParts_Click(object sender, System.EventArgs e)
        {
            AddMore();
        }

        private void btnUpdateDB_Click(object sender, System.EventArgs e)
        {
            // StoreColumns and ReadColumns wrap onUpdate, so the column state saved before the
            // update is read back after it.
            StoreColumns();
            onUpdate();
            ReadColumns();
        }

        /// <summary>
        /// Registration methods pass false before they start and true when they finish, so the
        /// report control cannot be used while the tree is being rebuilt.
        /// </summary>
        private void SetEnableReports(bool enable)
        {
            ctrSTD.DocGroupReport1.Enabled = enable;
        }

        private void AddOne()
        {
            try
            {
                frmAdd1 dialog = new frmAdd1();
                int Count = 0;
                string path = null;

                SetEnableReports(false);

                if (dialog.ShowDialog() == DialogResult.OK)
                {
                    // A log file is opened only when logging is on and none is open. The same log
                    // is closed and set to null at the end, so the next operation opens a new one.
                    if (AdminLog == null && INI.bLog)
                    {
                        CheckLogFile(true);
                    }
                    // While registered for LV_ERRORS, this logger collects every error raised
                    // during registration. If it caught any, they are shown in a list afterwards,
                    // and then it is deregistered.
                    Base.StringLogger SErrors = new AlleVia.SMAP.Base.StringLogger();
                    SErrors.Register(Base.LogEvent.LV_ERRORS);
                    // For result 1 the folder typed in the dialog is used. The part-editor cases
                    // replace it with SourceFilePath.
                    path = dialog.brsPath.Text;
                    frmProgress prg = new frmProgress(dialog.GetLogHeader());
                    prg.bSupress = bSupress;

                    // Result 1 registers the chosen folder directly. Results 4 to 7 first create a
                    // single part of the matching PART_TYPE in the part editor (frmAdd1: 5 piping,
                    // 6 fastener system, 7 frame profile). That part is
                    // registered only when AddByPE succeeds and the dialog state is STD.
                    // Any other result value registers nothing.
                    switch (dialog.Result)
                    {
                        case 1:
                            try
                            {
                                // The tree's expansion state is saved before registration.
                                // ctrSTD.Bind in the finally block rebuilds the tree even when
                                // registration throws.
                                ctrSTD.tvwCat.SaveExpansion();
                                prg.Register_STD(path, true, dialog.chbLinksSTD1.Checked, INI.bLog, false);
                                Application.DoEvents();
                            }
                            finally
                            {
                                ctrSTD.Bind();
                            }
                            break;

                        case 4:
                            path = dialog.SourceFilePath;
                            Count = dialog.Count;
                            try
                            {
                                // AddByPE can change path through its ref parameter, and that
                                // updated path is the one registered.
                                if (AddByPE(ref path, PART_TYPE.PART_PENG_N, Count))
                                    if (dialog.State == frmAdd1.ImportMode.STD)
                                    {
                                        prg.Register_STD(path, true, dialog.chbLinksSTD1.Checked, INI.bLog, false);
                                        Application.DoEvents();
                                    }
                            }
                            finally
                            {
                                ctrSTD.Bind();
                            }
                            break;

                        case 5:
                            path = dialog.SourceFilePath;
                            Count = dialog.Count;
                            try
                            {
                                if (AddByPE(ref path, PART_TYPE.PIPE_N, Count))
                                    if (dialog.State == frmAdd1.ImportMode.STD)
                                    {
                                        prg.Register_STD(path, true, dialog.chbLinksSTD1.Checked, INI.bLog, false);
                                        Application.DoEvents();
                                    }
                            }
                            finally
                            {
                                ctrSTD.Bind();
                            }
                            break;

                        case 6:
                            path = dialog.SourceFilePath;
                            Count = dialog.Count;
                            try
                            {
                                if (AddByPE(ref path, PART_TYPE.BUNCH_OF_PARTS_N, Count))
                                    if (dialog.State == frmAdd1.ImportMode.STD)
                                    {
                                        prg.Register_STD(path, true, dialog.chbLinksSTD1.Checked, INI.bLog, false);
                                        Application.DoEvents();
                                    }
                            }
                            finally
                            {
                                ctrSTD.Bind();
                            }
                            break;

                        case 7:
                            path = dialog.SourceFilePath;
                            Count = dialog.Count;
                            try
                            {
                                if (AddByPE(ref path, PART_TYPE.STRUCT_N, Count))
                                    if (dialog.State == frmAdd1.ImportMode.STD)
                                    {
                                        prg.Register_STD(path, true, dialog.chbLinksSTD1.Checked, INI.bLog, false);
                                        Application.DoEvents();
                                    }
                            }
                            finally
                            {
                                ctrSTD.Bind();
                            }
                            break;
                    }
                    // The progress form is disposed after the switch for every result value,
                    // including ones that registered nothing.
                    prg.Dispose();

                    if (SErrors.Count > 0)
                    {
                        frmShowList dsplErrors = new frmShowList();
                        dsplErrors.m_LoadData(ref SErrors);
                        dsplErrors.ShowDialog();
                    }
                    SErrors.DeRegister();
                    // LoadDBinfo refreshes the database summary after any accepted dialog, even if
                    // nothing was registered.
                    LoadDBinfo();
                    if (INI.bLog)
                    {
                        Base.Log.LogInformation("", "");
                        Base.Log.LogInformation("", "");
                    }
                    if (AdminLog != null)
                    {
                        AdminLog.Close();
                        AdminLog = null;
                    }
                }

                // A cancelled dialog skips the whole block above and only disposes the dialog and
                // re-enables reports.
                dialog.Dispose();
                SetEnableReports(true);
            }
            catch (Exception ex)
            {
                // Any exception is shown as a message with its text. The reports are not
                // re-enabled on this path.
                MsgBox.Create().Show(ex.Message, Branding.AppName, MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1, (MessageBoxOptions)0x40000);
            }
        }

        /// <summary>
        /// Runs the part editor to create count parts of the given type. AddSinglePart reports
        /// success and can rewrite FilePath. DoEvents lets pending UI messages run before the
        /// editor call.
        /// </summary>
        private bool AddByPE(ref string FilePath, AlleVia.SMAP.PartEditor.PART_TYPE Type, int count)
        {
            PartEditorApp peApp = new PartEditorApp(null);
            Application.DoEvents();

            return peApp.AddSinglePart(ref FilePath, Type, count);
        }

        /// <summary>
        /// Registers the files in the given dictionary as standard parts. Unlike the parameterless
        /// overload, it asks nothing and reads no saved options.
        /// </summary>
        private void AddMore(System.Collections.Specialized.StringDictionary files)
        {
            frmProgress prg = null;
            SetEnableReports(false);
            try
            {
                if (AdminLog == null && INI.bLog)
                {
                    CheckLogFile(true);
                }
                // With logging off, an open log is deregistered during registration. Afterwards it
                // is registered again for the end-of-registration event only.
                if (AdminLog != null && !INI.bLog)
                {
                    AdminLog.DeRegister();
                }
                Cursor = Cursors.WaitCursor;

                prg = new frmProgress(Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "dbaRegisterStdParts", "Registering..."]);
                prg.bSupress = bSupress;

                // Group import mode is switched on only around the registration itself.
                Base.DB.Administrative.setGroupImport(true);
                try
                {
                    ctrSTD.tvwCat.SaveExpansion();
                    // EventRememberStart and EventRememberEnd bracket the registration, so the
                    // document list's events are handled as one batch.
                    ctrSTD.StdDocs.EventRememberStart();
                    prg.Register_STD(new Base.CountableWrapStringDict(files), true, false, INI.bLog, true, false);
                    ctrSTD.StdDocs.EventRememberEnd();
                    Application.DoEvents();
                }
                finally
                {
                    ctrSTD.Bind();
                    // Group import mode is switched off in the finally block, so a failed
                    // registration cannot leave it on.
                    Base.DB.Administrative.setGroupImport(false);
                }

                // The document property values are rebuilt from scratch: the old rows are deleted
                // first, then the rows are inserted again.
                Base.DB.Administrative.deleteDataInDocPropVals();
                Base.DB.Administrative.insertDataIntoDocPropVals();

                Cursor = Cursors.Default;
                LoadDBinfo();

                if (AdminLog != null && !INI.bLog)
                {
                    AdminLog.Register(Base.LogEvent.LV_INFO_REGISTER_STD_END);
                }

                if (INI.bLog)
                {
                    Base.Log.LogInformation("", "");
                    Base.Log.LogInformation("", "");
                }
                if (AdminLog != null)
                {
                    AdminLog.Close();
                    AdminLog = null;
                }
            }
            catch (System.Exception)
            {
                Cursor = Cursors.Default;
                MsgBox.Create().Show(Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "dba.MySQLConnectError", "#<dba.MySQLConnectError>"], TextHeader, MessageBoxButtons.OK, MessageBoxIcon.Warning,
                    MessageBoxDefaultButton.Button1, (MessageBoxOptions)0x40000);
            }
            prg?.Dispose();

            SetEnableReports(true);
        }

        /// <summary>
        /// Maps a filter string to the one to use. Null or empty gives CadDocFilter. A '*' at any
        /// position after the first gives null. Otherwise the string is returned unchanged, so
        /// "*.prt" stays "*.prt" (IndexOf returns 0) while "a*.prt" gives null.
        /// </summary>
        private string prepareFilter(string c)
        {
            if (string.IsNullOrEmpty(c))
            {
                return CadDocFilter;
            }
            else if (c.IndexOf("*") > 0)
            {
                return null;
            }

            return c;
        }

        private void AddMore()
        {
            // The static RegisterType is set to Folders before any options are read or built.
            AlleVia.SMAP.Utilities.Importing.RegisterStandardOptions.RegisterType = AlleVia.SMAP.Utilities.Importing.RegisterStandardOptions.ERegisterType.Folders;
            AlleVia.SMAP.Utilities.Importing.RegisterStandardOptions opts = null;
            // When a stored options file exists, the user chooses: Yes reuses the stored options,
            // No deletes the stored files and goes on to the dialog, and Cancel or closing the box
            // aborts.
            if (Base.FileServer.FileExists(AlleVia.SMAP.Utilities.Importing.RegisterStandardOptions.DefaultPosPath))
            {
                switch (MessageBox.Show(this, Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "dbaAddMoreContinue", "#<dbaAddMoreContinue>"],
                    Text, MessageBoxButtons.YesNoCancel,
                    MessageBoxIcon.Question))
                {
                    case DialogResult.Yes:
                        opts = AlleVia.SMAP.Utilities.Importing.RegisterStandardOptions.Read();
                        break;
                    case DialogResult.No:
                        
                        AlleVia.SMAP.Utilities.Importing.RegisterStandardOptions.DeleteDefaultFiles();
                        opts = null;
                        break;

                    default:
                        return;
                }
            }
            
            // The progress form is created before the dialog because its importer is passed to
            // LoadFromPaths. It is disposed again if the dialog is cancelled.
            AlleVia.SMAP.DBAdmin.frmProgress prg = new frmProgress(frmAddMore.GetLogHeader());
            prg.bSupress = bSupress;
            if (opts == null)
            {
                AlleVia.SMAP.DBAdmin.frmAddMore dialog = new frmAddMore();
                try
                {
                    if (dialog.ShowDialog() != DialogResult.OK)
                    {
                        prg.Dispose();
                        return;
                    }

                    opts = new AlleVia.SMAP.Utilities.Importing.RegisterStandardOptions();
                    opts.Log = dialog.chbLog.Checked;
                    opts.LoadFromPaths(prg.GetImporter(), dialog.GetPaths(dialog.State),
                        dialog.chbSubfolder.Checked, dialog.GetFilter());
                    opts.CheckVer = dialog.chbCheckVer.Checked;
                    opts.Scanlinks = dialog.chbLinksSTD.Checked;

                    // The final Log flag is true only when both the global INI setting and the
                    // dialog checkbox are on.
                    opts.Log = INI.bLog && dialog.chbLog.Checked;
                    opts.MultiPart = false;
                }
                finally
                {
                    dialog.Dispose();
                }
            }
            
            SetEnableReports(false);

            try
            {
                if (AdminLog == null && INI.bLog)
                {
                    CheckLogFile(true);
                }
                // opts.Log decides whether the open log stays registered. With stored options,
                // that value comes from the options file.
                if (AdminLog != null && !opts.Log)
                {
                    AdminLog.DeRegister();
                }
                Cursor = Cursors.WaitCursor;

                Base.DB.Administrative.setGroupImport(true);
                try
                {
                    ctrSTD.tvwCat.SaveExpansion();
                    ctrSTD.StdDocs.EventRememberStart();
                    prg.Register_STD(opts);
                    ctrSTD.StdDocs.EventRememberEnd();
                    Application.DoEvents();
                }
                finally
                {
                    ctrSTD.Bind();
                    Base.DB.Administrative.setGroupImport(false);
                }

                Base.DB.Administrative.deleteDataInDocPropVals();
                Base.DB.Administrative.insertDataIntoDocPropVals();
                
                Cursor = Cursors.Default;
                LoadDBinfo();

                if (AdminLog != null && !opts.Log)
                {
                    AdminLog.Register(Base.LogEvent.LV_INFO_REGISTER_STD_END);
                }

                if (INI.bLog)
                {
                    Base.Log.LogInformation("", "");
                    Base.Log.LogInformation("", "");
                }
                if (AdminLog != null)
                {
                    AdminLog.Close();
                    AdminLog = null;
                }

                // After a successful run, rows marked IsFile are removed from INI.Paths and folder
                // rows stay. The loop runs backwards so that RemoveAt does not shift rows not yet
                // visited.
                for (int i = INI.Paths.Rows.Count - 1; i >= 0; i--)
                {
                    if (((AlleVia.SMAP.DBAdmin.Classes.dsINI.PathRow)INI.Paths.Rows[i]).IsFile)
                    {
                        INI.Paths.Rows.RemoveAt(i);
                    }
                }
            }
            catch (System.Exception)
            {
                Cursor = Cursors.Default;
                MsgBox.Create().Show(Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "dba.MySQLConnectError", "#<dba.MySQLConnectError>"], TextHeader, MessageBoxButtons.OK, MessageBoxIcon.Warning,
                    MessageBoxDefaultButton.Button1, (MessageBoxOptions)0x40000);
            }
            prg.Dispose();

            SetEnableReports(true);
        }

        /// <summary>
        /// BulkPartApp calls this to generate documents. It returns true only when Generate_Docs
        /// returns OK.
        /// </summary>
        public bool GenerateDocuments(AlleVia.SMAP.Document.MultiDocArray aDocs)
        {
            // Whether CAD_Get_Object returned true is recorded before generation. CAD is quit
            // afterwards only when it returned false.
            bool NotStorePathFile = (Base.Cad.CadServer.CADMan.CAD_Get_Object() == true ? true : false);

            bool result;

            frmProgress prg = new frmProgress("");

            result = prg.Generate_Docs(aDocs) == DialogResult.OK;
            prg.Dispose();

            if (!NotStorePathFile) AlleVia.SMAP.Base.Cad.CadServer.CADMan.Quit();

            // The cursor is reset on the containing form, since this also runs as a callback from
            // the bulk adder.
            FindForm().Cursor = Cursors.Default;
            return result;
        }

        private void AdderApp()
        {
            // GenerateDocuments is passed in as the callback. Files are registered only when
            // AddParts returns OK.
            BulkPartAdder.BulkPartApp BPA = new AlleVia.SMAP.BulkPartAdder.BulkPartApp(GenerateDocuments, false, false);
            if (BPA.AddParts(this) == BulkPartAdder.BulkPartApp.BulkAddResult.OK)
            {
                Cursor = Cursors.WaitCursor;
                Base.CountableStringCollection StdFilesList = new AlleVia.SMAP.Base.CountableStringCollection();
                Base.CountableWrapStringDict StdFolders = new AlleVia.SMAP.Base.CountableWrapStringDict(new StringDictionary());
                // The bounds come from Information.LBound and UBound of the first dimension. Every
                // file is listed, and each parent folder is added once with the path as both key
                // and value. For example, a\x, a\y and b\z give three files and two folders.
                for (int i = Information.LBound(BPA.FilesToAdd, 1); i <= Information.UBound(BPA.FilesToAdd, 1); i++)
                {
                    StdFilesList.Add(BPA.FilesToAdd[i]);
                    string parentPath = Base.FileServer.GetParentFolderName(BPA.FilesToAdd[i]);
                    if (!StdFolders.Dictionary.ContainsKey(parentPath))
                    {
                        StdFolders.Dictionary.Add(parentPath, parentPath);
                    }
                }
                frmProgress prg = new frmProgress(AlleVia.Common.Singleton<AlleVia.Common.LRS>.Instance["AlleVia.SMAP.DBAdmin", "dbaBPAAddingParts", "#<dbaBPAAddingParts>"]);
                // The folders are saved to the database before the files are registered.
                new AlleVia.SMAP.Utilities.Importing.Import(false).SavePaths2DB(StdFolders, true);
                ctrSTD.StdDocs.EventRememberStart();
                prg.Register_STD(StdFilesList, true, false, INI.bLog, true, false, (byte)1);
                prg.Dispose();
                ctrSTD.StdDocs.EventRememberEnd();
                Application.DoEvents();
                ctrSTD.Bind();
                Cursor = Cursors.Default;
                LoadDBinfo();
            }
            BPA = null;
        }

        private void SISelect()
        {
        }

        #endregion
    }
}
