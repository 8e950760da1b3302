/*
 * Runs administrative jobs from command-line arguments. resolveArgs dispatches on the first
 * argument. An import switch recognised by resolveML imports every following file or folder, using
 * Import_STD for STRUCT and Import_EXIST for SAVED, and then rebuilds the document property
 * values. A /u switch re-imports stored standard and user documents, /t starts an upgrade command
 * under the CATIA branding, and anything else is read as a script of import lines. The static
 * Import is created in resolveArgs, so con_processTXTfile, UpdateStd and UpdateUser need
 * resolveArgs to have set it first.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.Specialized;
using Microsoft.VisualBasic;
using AlleVia.SMAP.Utilities;
using AlleVia.SMAP.Base.DB;
using AlleVia.SMAP.Document;
using AlleVia.SMAP.Utilities.Importing;
using MySql.Data.MySqlClient;
using AlleVia.SMAP.Utilities.UpgradeCommandN;

namespace AlleVia.SMAP.DBAdmin
{
	public class silent
	{
		
		static Import imp;

		internal static void resolveArgs(string[] ar)
		{
			imp = new Import(true);

			int i = 0;
			AlleVia.SMAP.Base.CountableWrapStringDict files = new AlleVia.SMAP.Base.CountableWrapStringDict(new StringDictionary());
			// Mode keeps its zero value for /au switches, because resolveML sets a mode only for
			// the 's' and 'e' letters.
			ImportMode impMode = 0; bool impLinks = false;

			if (AlleVia.SMAP.Base.Branding.BrandingType == Base.BRANDING_TYPE.PARTSERV_CATIA)
				AlleVia.SMAP.Base.DB.Administrative.DBInfo.ReadSEApps = true;
			
			// ar[0] must exist, so an empty argument array throws here.
			if (resolveML(ar[0], ref impLinks, ref impMode))
			{
				i = 1;
				for (; i <= ar.Length - 1; i++)
				{
					// Stripping quotes and the trailing slash lets quoted and unquoted forms of a
					// path map to one dictionary key, so a file named twice is added once; folders
					// are expanded by LoadFiles into the same dictionary.
					ar[i] = ar[i].Trim(new char[] { '"' });
					ar[i] = AlleVia.SMAP.Base.FileServer.TrimSlashRight(ar[i]);

					if (AlleVia.SMAP.Base.FileServer.FileExists(ar[i]) && !files.Dictionary.ContainsKey(ar[i])) files.Dictionary.Add(ar[i], ar[i]);

					if (AlleVia.SMAP.Base.FileServer.DirectoryExists(ar[i])) imp.LoadFiles(files.Dictionary, ar[i], true, "*", impMode);
				}
				
				// Group-import mode brackets the import calls; afterwards the property value table
				// is cleared and filled again.
				AlleVia.SMAP.Base.DB.Administrative.setGroupImport(true);

				// Other modes, such as CADENAS set by /ae in PF mode, import nothing here, but the
				// property rebuild below still runs.
				switch (impMode)
				{
					case ImportMode.STRUCT:
						imp.Import_STD(new AlleVia.SMAP.Base.CountableWrapStringDict(FilterFiles(files.Dictionary)), true, impLinks, AlleVia.SMAP.Base.LocalLRS.GetStr("strAdding"), false, 1);
						break;
					case ImportMode.SAVED:
						imp.Import_EXIST(new AlleVia.SMAP.Base.CountableWrapStringDict(FilterFiles(files.Dictionary)), AlleVia.SMAP.Base.LocalLRS.GetStr("strImpFile"), impLinks);
						break;
				}

				AlleVia.SMAP.Base.DB.Administrative.setGroupImport(false);
				AlleVia.SMAP.Base.DB.Administrative.deleteDataInDocPropVals();
				AlleVia.SMAP.Base.DB.Administrative.insertDataIntoDocPropVals();
				return;
			}

			// Reached as well for /au switches in RT mode, where resolveML returns false; those
			// match no case below and are passed on as a script path.
			switch (ar[0])
			{
				case "/ua":
				case "/ual":
				case "/uu":
				case "/uul":
				case "/us":
				case "/usl":
					Update(ar[0]);
					break;
				case "/t":
					if (AlleVia.SMAP.Base.Branding.BrandingType == Base.BRANDING_TYPE.PARTSERV_CATIA)
						StartUpgradeCommand(ar);
					break;
				default:
					con_processTXTfile(ar[0]);
					break;
			}
			
		}

		/// <summary>
		/// Builds an UpgradeCommandContext from flag/value pairs found anywhere in ar and collects
		/// problems in errors; any error returns before the command runs. /t and /d are mandatory,
		/// /p and /l are optional, and /updategenerated is a bare flag.
		/// </summary>
		static void StartUpgradeCommand(string[] ar)
		{
			UpgradeCommandContext context = new UpgradeCommandContext();
			List<string> errors = new List<string>();
			string commandType = GetCommandValue("/t", ar, errors, true);
			string dbFile = GetCommandValue("/d", ar, errors, true);
			string props = GetCommandValue("/p", ar, errors, false);
			string logPath = GetCommandValue("/l", ar, errors, false);
			bool updateAlreadyGeneratedParts = CheckCommand("/updategenerated", ar);

			//validate commandType
			if (commandType != null)
			{
				switch (commandType.ToLower())
				{
					case "update":
						context.UpgradeType = UpgradeCommandContext.EUpgradeType.Update;
						break;
					case "sync":
						context.UpgradeType = UpgradeCommandContext.EUpgradeType.Sync;
						break;
					case "updateall":
						context.UpgradeType = UpgradeCommandContext.EUpgradeType.UpdateAll;
						break;
					default:
						errors.Add("Invalid Value: /t " + commandType);
						break;
				}
			}

			//setdbFile
			if (dbFile != null) context.MdfFilePath = dbFile;

			//validate command value and build SelectedFileProperties
			if (props != null)
			{
				// Any /p value selects the file properties; a value other than all or
				// allandoverwrite leaves PropertyMigration and the overwrite flag at the context's
				// defaults.
				switch (props.ToLower())
				{
					case "all":
						context.PropertyMigration = UpgradeCommandContext.EPropertyMigration.AddAllFileProps;
						context.OverwriteValuesOfFileProperties = false;
						break;
					case "allandoverwrite":
						context.PropertyMigration = UpgradeCommandContext.EPropertyMigration.AddAllFileProps;
						context.OverwriteValuesOfFileProperties = true;
						break;
				}

				PropsDict selectedProps = new PropsDict();
				foreach (DictionaryEntry item in (PropsDict)DBCache.Properties)
				{
					Base.I_Property prop = item.Value as Base.I_Property;
					// Only properties whose SmapType is 300, 350 or 400 are passed on.
					if ((int)prop.SmapType == 400 || (int)prop.SmapType == 300 || (int)prop.SmapType == 350)
						selectedProps.Add(prop);
				}
				context.SelectedFileProperties = selectedProps;
			}
			else
			{
				context.PropertyMigration = UpgradeCommandContext.EPropertyMigration.NoFileProps;
				context.OverwriteValuesOfFileProperties = false;
			}

			context.UpdateGeneratedParts = updateAlreadyGeneratedParts;

			if (logPath != null)
			{
				// Errors gathered so far are written before returning at the count check; an
				// invalid log path adds an error that is never written but still stops the run.
				if (Base.FileServer.IsValidPath(logPath))
				{
					System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(logPath));
					System.IO.File.AppendAllLines(logPath, errors);
				}
				else
				{
					errors.Add("Invalid Path: /t " + logPath);
				}
			}

			if (errors.Count > 0) return;

			UpgradeCommand cmd = new UpgradeCommand();
			if (logPath != null)
				cmd.Import.ErrorOccurred += (file, message) => System.IO.File.AppendAllText(logPath, file + ", " + message + Environment.NewLine);

			try
			{
				// The add, update and delete counts are read from the context after PrepareData
				// and logged before Process runs; an exception is logged only when /l was given
				// and is swallowed otherwise.
				cmd.PrepareData(context);
				if (logPath != null)
				{
					System.IO.File.AppendAllText(logPath, string.Format("Add: {0}{1}", context.AddCount, Environment.NewLine));
					System.IO.File.AppendAllText(logPath, string.Format("Update: {0}{1}", context.UpdateCount, Environment.NewLine));
					System.IO.File.AppendAllText(logPath, "Delete: " + context.DeleteCount + Environment.NewLine);
				}

				cmd.Process(context);
			}
			catch (Exception ex)
			{
				if (logPath != null)	System.IO.File.AppendAllText(logPath, ex.ToString() + Environment.NewLine);
			}

		}

		static bool CheckCommand(string command, string[] ar)
		{
			string commandLower = command.ToLower();
			return Array.Find(ar, x => x.ToLower() == commandLower) != null; 
		}

		/// <summary>
		/// Returns the argument after the first case-insensitive match of command, e.g.
		/// {"/t","sync","/d","x.mdf"} with "/d" gives "x.mdf". A flag in the last position adds an
		/// error and returns null, and the next argument is taken even if it is itself a flag.
		/// </summary>
		static string GetCommandValue(string command, string[] ar, List<string> errors, bool mandatory)
		{
			string commandLower = command.ToLower();
			string element = Array.Find(ar, x => x.ToLower() == commandLower);
			if (element == null)
			{
				if (mandatory) errors.Add(command + " not found");
			}
			else
			{
				int index = Array.IndexOf(ar, element);
				if (index + 1 >= ar.Length) errors.Add("missing command value for " + element);
				else return ar[index+1];
			}

			return null;
		}

		/// <summary>
		/// Reads a script whose lines hold a switch without its slash and then a path, e.g. "as
		/// C:\parts" goes to resolveML("/as") and a STRUCT import of that path. Lines starting with
		/// # are skipped, and a file that cannot be opened ends the method silently.
		/// </summary>
		static void con_processTXTfile(string sPath)
		{
			System.IO.TextReader reader = null;


			try
			{
				reader = new System.IO.StreamReader(Base.FileServer.DownloadForRead(sPath));
			}
			catch
			{
				return;
			}

			// Only CRLF pairs end lines, because they are turned into '*' before the split.
			string[] lines = reader.ReadToEnd().Replace("\r\n", "*").Split('*');
			reader.Close();

			int i = 0;
			string[] spLine = null;
			// iModa is not reset for each line, so an "au" line keeps the mode left by the line
			// before it, or STRUCT at the start.
			ImportMode iModa = ImportMode.STRUCT; bool withlinks = false;

			i = 0;
			for (; i <= lines.Length - 1; i++)
			{
				if (!lines[i].Trim().StartsWith("#"))
				{
					spLine = lines[i].Split(new char[] { ' ' }, 2);
					withlinks = false;
					if (resolveML("/" + spLine[0], ref withlinks, ref iModa))
					{
						if (spLine.Length > 1)
						{
							spLine[1] = spLine[1].Trim(new char[] { '"' });
							spLine[1] = AlleVia.SMAP.Base.FileServer.TrimSlashRight(spLine[1]);

							// The whole condition reduces to iModa being STRUCT, so lines that
							// resolve to any other mode are skipped in every admin mode.
							if (!((frmAdmin.Mode == frmAdmin.SMAP_MODE.RT) && ((int)iModa != (int)ImportMode.STRUCT)) && iModa == ImportMode.STRUCT)
								imp.Import_STD(new AlleVia.SMAP.Base.CountableWrapStringDict(Files(imp, spLine[1], ImportMode.STRUCT)), true, withlinks, AlleVia.SMAP.Base.LocalLRS.GetStr("strAdding"), false, 1);
						}
					}
				}
			}
		}

		/// <summary>
		/// Copies the text after the first space of psw, db and srv lines into the ref arguments,
		/// with later lines overwriting earlier ones. The arguments stay unchanged when the file is
		/// absent or unreadable, and a key line with no space throws.
		/// </summary>
		public static void con_processTXTfilePasswd(string sPath, ref string password, ref string cmdDbName, ref string cmdServer)
		{
			System.IO.TextReader reader = null;

			if (!System.IO.File.Exists(sPath)) return;

			try
			{
				reader = new System.IO.StreamReader(Base.FileServer.DownloadForRead(sPath));
			}
			catch
			{
				return;
			}

			List<string> lines = new List<string>();
			string line = null;
			while (reader.Peek() >= 0)
			{
				line = reader.ReadLine();
				if (line.StartsWith("psw"))
				{
					password = line.Split(new char[] { ' ' }, 2)[1];
				}
				else if (line.StartsWith("db"))
				{
					cmdDbName = line.Split(new char[] { ' ' }, 2)[1];
				}
				else if (line.StartsWith("srv"))
				{
					cmdServer = line.Split(new char[] { ' ' }, 2)[1];
				}
				else
				{
					lines.Add(line);
				}
			}

			reader.Close();
		}

		/// <summary>
		/// Recognises import switches: a trailing l turns links on, and the third character picks
		/// the mode. "/asl" gives STRUCT with links; "/ae" gives SAVED, or CADENAS in PF mode, with
		/// links forced on in PFA mode. /au switches leave the mode unchanged and are rejected in
		/// RT mode. withlinks is only ever set to true here, so callers must reset it.
		/// </summary>
		static bool resolveML(string line, ref bool withlinks, ref ImportMode mode)
		{
			switch (line)
			{
				case "/au":
				case "/aul":
				case "/as":
				case "/asl":
				case "/ae":
				case "/ausn":
				case "/ausy":
				case "/ausnl":
				case "/ausyl":
					if (Strings.LCase(line[line.Length - 1]) == 'l') withlinks = true;

					switch (Strings.LCase(line[2]))
					{
						case 's':
							mode = ImportMode.STRUCT;
							break;
						case 'u':
							if (frmAdmin.Mode == frmAdmin.SMAP_MODE.RT) return false;
							break;
						case 'e':
							mode = ImportMode.SAVED;
							if (frmAdmin.Mode == frmAdmin.SMAP_MODE.PFA) withlinks = true;
							if (frmAdmin.Mode == frmAdmin.SMAP_MODE.PF) mode = ImportMode.CADENAS;
							break;
					}

					return true;
				default:
					return false;
			}
		}

		/// <summary>
		/// In PF mode only, imports either a folder's CADENAS-mode files or a single file as
		/// existing documents.
		/// </summary>
		static void Userproc(AlleVia.SMAP.Utilities.Importing.Import imp, string path, bool links)
		{
			if (AlleVia.SMAP.Base.FileServer.DirectoryExists(path))
			{
				if (frmAdmin.Mode == frmAdmin.SMAP_MODE.PF) imp.Import_EXIST(new AlleVia.SMAP.Base.CountableWrapStringDict(imp.LoadFiles(path, true, "*", ImportMode.CADENAS)), AlleVia.SMAP.Base.LocalLRS.GetStr("strImpFile"), links);
			}

			if (AlleVia.SMAP.Base.FileServer.FileExists(path))
			{
				if (frmAdmin.Mode == frmAdmin.SMAP_MODE.PF) imp.Import_EXIST(path, AlleVia.SMAP.Base.LocalLRS.GetStr("strImpFile"), links);
			}
		}

		/// <summary>
		/// A path can be a folder, expanded by LoadFiles, or a single file; either way the result
		/// passes through FilterFiles.
		/// </summary>
		static StringDictionary Files(Import imp, string path, ImportMode imm)
		{
			StringDictionary files = new StringDictionary();

			if (AlleVia.SMAP.Base.FileServer.DirectoryExists(path)) imp.LoadFiles(files, path, true, "*", imm);

			if (AlleVia.SMAP.Base.FileServer.FileExists(path)) files.Add(path, path);
			

			return FilterFiles(files);
		}

		/// <summary>
		/// Drops files whose lower-cased path starts with the standard folder's Navigation
		/// subfolder or, when it is non-empty, the preview path; the kept entries use the path in
		/// its original case as both key and value.
		/// </summary>
		static StringDictionary FilterFiles(StringDictionary fls)
		{
			StringDictionary returnValue = new StringDictionary();
			string NavigationAbsPath = "", PreviewAbsPath = "";

			if (AlleVia.SMAP.Base.Settings.StandardFolder != null) NavigationAbsPath = Strings.LCase(AlleVia.SMAP.Base.FileServer.BuildPath(AlleVia.SMAP.Base.Settings.StandardFolder, "Navigation"));
			if (AlleVia.SMAP.Base.Settings.StandardFolder != null) PreviewAbsPath = Strings.LCase(AlleVia.SMAP.Base.Utils.GetPreviewPath());


			foreach (DictionaryEntry de in fls)
			{
				string strFile = Convert.ToString(de.Value);
				string strFile1 = Strings.LCase(strFile);
				if ((!string.IsNullOrEmpty(PreviewAbsPath) && strFile1.StartsWith(PreviewAbsPath)) | strFile1.StartsWith(NavigationAbsPath)) { }
				else returnValue.Add(strFile, strFile);
			}

			return returnValue;
		}

		/// <summary>
		/// L is /u plus a scope letter and an optional trailing l, so a length of 4 means links.
		/// "/ual" updates generated standard documents, then the other standard ones, then user
		/// documents outside RT mode; "/us" updates standard documents only and "/uu" user
		/// documents only.
		/// </summary>
		static void Update(string L)
		{
			bool links = L.Length == 4;

			switch (L[2])
			{
				case 'a':
					UpdateStd(true, links);
					UpdateStd(false, links);
					if (frmAdmin.Mode != frmAdmin.SMAP_MODE.RT) UpdateUser(links);
					break;
				case 's':
					UpdateStd(true, links);
					UpdateStd(false, links);
					break;
				case 'u':
					if (frmAdmin.Mode != frmAdmin.SMAP_MODE.RT) UpdateUser(links);
					break;
			}
		}

		/// <summary>
		/// Re-imports the standard documents with GENERATED or NONE status; the fifth argument is
		/// true only for the non-generated pass, and nothing runs when no documents are found.
		/// </summary>
		static void UpdateStd(bool generated, bool links)
		{
			Base.STATUS mode = generated ? Base.STATUS.GENERATED : Base.STATUS.NONE;
			Base.ICountable docIDs = null;

			docIDs = AlleVia.SMAP.Base.DB.DBDoc.u_GetStdDocs(mode);

			if (docIDs.Count > 0)
				imp.Import_STD(docIDs, true, links, AlleVia.SMAP.Base.LocalLRS.GetStr("strUpdating"), generated == false, 1);
		}



		/// <summary>
		/// Re-imports the stored user documents as existing ones; nothing runs when none are found.
		/// </summary>
		static void UpdateUser(bool links)
		{
			Base.ICountable docIDs = null;

			docIDs = AlleVia.SMAP.Base.DB.DBDoc.u_GetUserDocs();

			if (docIDs.Count > 0)
				imp.Import_EXIST(docIDs, AlleVia.SMAP.Base.LocalLRS.GetStr("strUpdating"), links);
		}

	}
}
