/*
 * Holds the admin tool's settings in static fields and saves them through a typed dataset, written
 * as XML to adminSet7.user in the temp directory. Read loads that file, copies the setting rows
 * into the fields through FillProps and adds the SelProp GUIDs to PropList. On any failure it
 * rebuilds default settings and paths instead. Either way, AddDefaultPaths then makes sure the
 * standard folders and the working folder are listed. Write copies the fields back into the
 * setting rows and saves, so Read must have run first to create those rows.
 */
namespace AlleVia.SMAP.DBAdmin
{
    using AlleVia.SMAP.Base;
    using AlleVia.SMAP.DBAdmin.Classes;
    using AlleVia.SMAP.Utilities.Importing;
    using C1.Win.C1Command;
    using Microsoft.VisualBasic;
    using System;
    using System.Collections.Generic;
    using System.Data;
    using System.Drawing;
    using System.Globalization;
    using System.Windows.Forms;

    public class INI
    {
        public static LookAndFeelEnum C1Look = LookAndFeelEnum.Classic;
        public static Color C1BackColor = Color.FromKnownColor(KnownColor.Control);
        public static Color C1HBColor = Color.FromKnownColor(KnownColor.Highlight);
        /// <summary>
        /// Shared dataset behind Paths, the setting rows and the selected property list.
        /// </summary>
        private static dsINI ds = new dsINI();
        public static string sAppPath;
        public static OrderedGuidSet PropList = new OrderedGuidSet();
        public static string sAdd1PathS = "";
        public static string sAdd1PathU = "";
        protected static string _sLogPath = "";
        public static string sCMBStd = "*.*";
        public static string sCMBUser = "*.*";
        public static int selectedStatus = 0;
        public static bool bLog = false;
        public static bool bShowFullPath = false;
        public static bool StdSelected = true;
        public static STD.STDPState StdMode = STD.STDPState.MerksOnly;
        public static STD.STDPState UserMode = STD.STDPState.stdProps;
        public static string sWritePath;

        public static string sLogPath
        {
            get
            {
                return _sLogPath;
            }
            set
            {
                // Only the file-name part is cleaned, so a drive colon in the folder survives:
                // C:\logs\run 1:a.txt is stored as C:\logs\run_1_a.txt.
                string fileName = FileServer.GetFileName(value).Replace(":", "_").Replace(" ", "_");
                _sLogPath = FileServer.BuildPath(FileServer.GetParentFolderName(value), fileName);
            }
        }

        public static dsINI.PathDataTable Paths
        {
            get
            {
                return ds.Path;
            }
        }

        public static void Read()
        {
            sAppPath = FileServer.GetParentFolderName(Application.ExecutablePath);
            sWritePath = Settings.SMAPFolder;
            // Any exception from reading the file or filling the fields sends control to the
            // default rebuild below.
            try
            {
                ReadImp();
                foreach (dsINI.PathRow row in ds.Path)
                {
                    // Rows with no IsFile value are set to false.
                    row.IsFile = !row.IsIsFileNull() && row.IsFile;
                }
            }
            catch
            {
                // Turns the invariant-culture current time into a file-name-safe stamp by
                // replacing slashes, colons and spaces with underscores.
                string str = DateAndTime.Now.ToString(CultureInfo.InvariantCulture);
                if (str.IndexOf("/") >= 0)
                {
                    str = str.Replace("/", "_");
                }
                str = str.Replace(":", "_").Replace(" ", "_");
                // Discards whatever was partly read, so the setting rows below go into an empty
                // table.
                ds.Clear();
                ds.Setting.AddSettingRow("sLogPath", FileServer.BuildPath(Settings.SMAPFolder, "DBAdmin_log_" + str + ".txt"));
                ds.Setting.AddSettingRow("sAdd1PathU", "");
                ds.Setting.AddSettingRow("sAdd1PathS", "");
                ds.Setting.AddSettingRow("sCMBUser", "*.*");
                ds.Setting.AddSettingRow("sCMBStd", "*.*");
                ds.Setting.AddSettingRow("bShowFullPath", "false");
                ds.Setting.AddSettingRow("bLog", "true");
                ds.Setting.AddSettingRow("StdSelected", "true");
                // The modes are stored as the integer values that FillProps reads back.
                ds.Setting.AddSettingRow("StdMode", ((int) STD.STDPState.MerksOnly).ToString());
                ds.Setting.AddSettingRow("UserMode", ((int) STD.STDPState.stdProps).ToString());
                // The set drops exact duplicates among the standard folders; it compares
                // case-sensitively, unlike AddDefaultPaths.
                HashSet<string> set = new HashSet<string>();
                foreach (string str2 in Settings.StandardFoldersAll)
                {
                    set.Add(str2);
                }
                foreach (string str3 in set)
                {
                    ds.Path.AddPathRow(true, str3, Convert.ToInt32(ImportMode.AddLink), false);
                }
                // The working folder gets MoveLink, while the standard folders get AddLink.
                ds.Path.AddPathRow(true, Settings.WorkingFolder, Convert.ToInt32(ImportMode.MoveLink), false);
                FillProps();
            }
            // Runs after both branches; after the default rebuild every folder is already present,
            // so it adds nothing.
            AddDefaultPaths();
        }
        
        /// <summary>
        /// Adds a row for each standard folder, and for the working folder, that is not listed yet,
        /// comparing paths without regard to case; standard folders added here get false as first
        /// argument, unlike those from the default rebuild.
        /// </summary>
        private static void AddDefaultPaths()
        {
            HashSet<string> set = new HashSet<string>();
            foreach (string str in Settings.StandardFoldersAll)
            {
                set.Add(str);
            }
            foreach (string str2 in set)
            {
                bool flag = false;
                foreach (DataRow row in ds.Path.Rows)
                {
                    if (((string) row[ds.Path.PathColumn]).ToLower() == str2.ToLower())
                    {
                        flag = true;
                        break;
                    }
                }
                if (!flag)
                {
                    ds.Path.AddPathRow(false, str2, Convert.ToInt32(ImportMode.AddLink), false);
                }
            }
            bool flag2 = false;
            string str3 = Settings.WorkingFolder;
            foreach (DataRow row2 in ds.Path.Rows)
            {
                if (((string) row2[ds.Path.PathColumn]).ToLower() == str3.ToLower())
                {
                    flag2 = true;
                    break;
                }
            }
            if (!flag2)
            {
                ds.Path.AddPathRow(true, str3, Convert.ToInt32(ImportMode.MoveLink), false);
            }
        }

        /// <summary>
        /// Assigns to the FindByName results without a check, so the ten setting rows must exist;
        /// both branches of Read leave them in place.
        /// </summary>
        public static void Write()
        {
            // The selected property rows are rebuilt from PropList on every call rather than
            // updated.
            ds.SelProp.Clear();
            if (PropList != null)
            {
                foreach (string guid in PropList)
                {
                    ds.SelProp.AddSelPropRow(guid);
                }
            }
            ds.Setting.FindByName("sLogPath").sValue = sLogPath;
            ds.Setting.FindByName("sAdd1PathU").sValue = sAdd1PathU;
            ds.Setting.FindByName("sAdd1PathS").sValue = sAdd1PathS;
            ds.Setting.FindByName("sCMBStd").sValue = sCMBStd;
            ds.Setting.FindByName("sCMBUser").sValue = sCMBUser;
            // Booleans are written by bool.ToString as True or False, which Convert.ToBoolean in
            // FillProps parses back.
            ds.Setting.FindByName("bShowFullPath").sValue = bShowFullPath.ToString();
            ds.Setting.FindByName("bLog").sValue = bLog.ToString();
            ds.Setting.FindByName("StdSelected").sValue = StdSelected.ToString();
            ds.Setting.FindByName("StdMode").sValue = ((int) StdMode).ToString();
            ds.Setting.FindByName("UserMode").sValue = ((int) UserMode).ToString();
            try
            {
                // A failed save is ignored; the in-memory settings stay as they are.
                ds.WriteXml(FileServer.BuildPath(FileServer.GetTempDirectory(), "adminSet7.user"));
            }
            catch(Exception){}   
        }

        private static void ReadImp()
        {
            // Merges the file into the shared dataset; PropList is added to, not cleared, before
            // the GUIDs are read.
            ds.ReadXml(FileServer.BuildPath(FileServer.GetTempDirectory(), "adminSet7.user"));
            foreach (dsINI.SelPropRow row in ds.SelProp)
            {
                ((GUIDSet) PropList).Add(row.aGUID);
            }
            FillProps();
        }

        /// <summary>
        /// Modes are stored as integers and cast back to STD.STDPState; a value that cannot be
        /// parsed throws, and when called from ReadImp that leads to Read's default rebuild.
        /// </summary>
        private static void FillProps()
        {
            sLogPath = ds.Setting.FindByName("sLogPath").sValue;
            sAdd1PathU = ds.Setting.FindByName("sAdd1PathU").sValue;
            sAdd1PathS = ds.Setting.FindByName("sAdd1PathS").sValue;
            sCMBStd = ds.Setting.FindByName("sCMBStd").sValue;
            sCMBUser = ds.Setting.FindByName("sCMBUser").sValue;
            bShowFullPath = Convert.ToBoolean(ds.Setting.FindByName("bShowFullPath").sValue);
            bLog = Convert.ToBoolean(ds.Setting.FindByName("bLog").sValue);
            StdSelected = Convert.ToBoolean(ds.Setting.FindByName("StdSelected").sValue);
            StdMode = (STD.STDPState) Convert.ToInt32(ds.Setting.FindByName("StdMode").sValue);
            UserMode = (STD.STDPState) Convert.ToInt32(ds.Setting.FindByName("UserMode").sValue);
        }
    }
}
