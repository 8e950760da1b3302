using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Data;
using System.Linq;
using AlleVia.Common.Streams;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Base.Cad;
using AlleVia.SMAP.Base.DB;
using AlleVia.SMAP.Document;
using CadSystem;
using Microsoft.VisualBasic;

namespace AlleVia.SMAP.Utilities.Importing
{
	/// <summary>
	/// Registers files in the catalogue: standard parts by the SMAP stream of their part file (category
	/// and documents, through Category.ReadSmapInfo/Synchronize) and user documents. Every registered
	/// document is logged (entryAddedToDB), every failure too (LV_ERRORS, ErrorOccurred).
	/// </summary>
	public class Import : MainSubProcess
	{
		public delegate void PartEditNeededEventHandler(ref Category category, string path, string message);
		public delegate void UserErrorEventHandler(string file, string message, ref bool abort);
		public delegate void MissingLinkEventHandler(I_Document document, string missing, ref bool abort);
		public delegate void ShatteredLinkEventHandler(I_Document document, ref bool abort);
		public delegate void OrganizerReaderNeededEventHandler(UserDocument document);

		/// <summary>A part file has no SMAP stream: the handler may have it edited (category set) or skip it (null).</summary>
		public event PartEditNeededEventHandler PartEditNeeded;
		/// <summary>A file the user chose does not fit the job (a standard part outside, a user document inside the standard folders).</summary>
		public event UserErrorEventHandler UserError;
		/// <summary>A file the document refers to (an occurrence) is missing.</summary>
		public event MissingLinkEventHandler MissingLink;
		/// <summary>A link file whose target is missing.</summary>
		public event ShatteredLinkEventHandler ShatteredLink;
		public event OrganizerReaderNeededEventHandler OrganizerReaderNeeded;

		readonly bool update;

		/// <param name="update">Updating registered documents: a missing file is then read from its source file or marked as not existing.</param>
		public Import(bool update = false) { this.update = update; }

		#region standard parts
		/// <summary>
		/// Registers the part files (paths, 1-based from start). multiPart: each variant of a multi-part
		/// file becomes a part. A run set up by RegisterStandardOptions.Write keeps its position in the
		/// resume files and deletes them when it ends without being stopped.
		/// </summary>
		public void Import_STD(ICountable files, bool checkVer, bool links, string text, bool multiPart, int start)
		{
			var list = Paths(files);
			var resume = RegisterStandardOptions.Running;
			RegisterStandardOptions.Running = null;
			var done = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
			bool abort = false;
			int n = 0;
			Start(list.Count);
			for (int i = Math.Max(start, 1); i <= list.Count && !abort; i++)
			{
				if (resume != null) RegisterStandardOptions.ProgressPosition = i;
				if (abort = Step(list[i - 1], i)) break;
				try
				{
					if (RegisterStd(list[i - 1], checkVer, links, text, multiPart, done, ref abort)) n++;
				}
				catch (Exception e) { Error(list[i - 1], e.Message); }
			}
			if (resume != null && !abort) RegisterStandardOptions.DeleteDefaultFiles();
			Log.Add(LogEvent.LV_INFO_REGISTER_STD_END, "", text + " " + n + "/" + list.Count);
		}

		bool RegisterStd(string file, bool checkVer, bool links, string text, bool multiPart, HashSet<string> done, ref bool abort)
		{
			if (!FileServer.FileExists(file))
			{
				if (!update) { Error(file, LocalLRS.GetStr("strFileNotFound")); return false; }
				// a part not generated yet is read again from its source file; else its row is marked missing
				var doc = new StdDocument(file);
				if (doc.ID > 0 && FileServer.FileExists(doc.SourceFP)) { file = doc.SourceFP; multiPart = true; }
				else
				{
					if (doc.ID > 0) doc.Synchronize();
					return false;
				}
			}
			if (!done.Add(file)) return false;
			if (!FileServer.IsStdFolder(file))
			{
				Refuse(file, LocalLRS.GetStr("strChooseSTD"), ref abort);
				return false;
			}
			if (!new SMAPInfo().HasStream(file))
			{
				Category edited = null;
				if (PartEditNeeded == null) { Error(file, LocalLRS.GetStr("strNoSmapStream")); return false; }
				PartEditNeeded(ref edited, file, LocalLRS.GetStr("strNoSmapStream"));
				if (edited == null || !new SMAPInfo().HasStream(file)) return false;
			}
			if (links) ScanLinks(new FileDocument(file), ref abort);
			var cat = new Category { CheckVersion = checkVer };
			bool changed = false;
			cat.ReadSmapInfo(file, ref changed, multiPart, false);
			if (!changed)
			{
				Log.Add(LogEvent.entryAddedToDB, file, LocalLRS.GetStr("strOlderVersion"));
				return false;
			}
			cat.Synchronize(ref changed);
			SubStep(cat.Branch, cat.Count);
			foreach (DictionaryEntry e in cat) Log.Add(LogEvent.entryAddedToDB, ((DBDocument)e.Value).FilePath, text);
			return true;
		}

		/// <summary>Registers the multi-part files the Smart Installer chose.</summary>
		public void Import_Smart(Collection files, bool checkVer, string text)
		{
			Import_STD(new CountableWrapStringDict(files.Cast<object>().Select(Convert.ToString).ToArray()), checkVer, false, text, true, 1);
		}
		#endregion

		#region user documents
		public void Import_EXIST(string path, string text, bool links) => Import_EXIST(new CountableWrapStringDict(new[] { path }), text, links);

		/// <summary>Registers (or updates) the files as user documents; links: checks their links first.</summary>
		public void Import_EXIST(ICountable files, string text, bool links)
		{
			var list = Paths(files);
			bool abort = false;
			Start(list.Count);
			for (int i = 1; i <= list.Count && !abort; i++)
			{
				string file = list[i - 1];
				if (abort = Step(file, i)) break;
				try
				{
					bool exists = FileServer.FileExists(file);
					if (!exists && !update) { Error(file, LocalLRS.GetStr("strFileNotFound")); continue; }
					if (FileServer.IsStdFolder(file)) { Refuse(file, LocalLRS.GetStr("strChooseNotSTD"), ref abort); continue; }
					var doc = new UserDocument(file) { ID = DBDoc.Get_DocID_By_FilePath(file) };
					OrganizerReaderNeeded?.Invoke(doc);
					if (links && exists) ScanLinks(doc, ref abort);
					doc.Synchronize();
					Log.Add(LogEvent.entryAddedToDB, file, text);
				}
				catch (Exception e) { Error(file, e.Message); }
			}
		}
		#endregion

		void Refuse(string file, string message, ref bool abort)
		{
			if (UserError == null) Error(file, message);
			else
			{
				Log.Add(LogEvent.LV_ERRORS, file, message);
				UserError(file, message, ref abort);
			}
		}

		/// <summary>A link file must have its target beside it, a document the files it holds (occurrences).</summary>
		void ScanLinks(I_Document doc, ref bool abort)
		{
			string file = doc.FilePath, target = FileDocument.NCF_GetLinkName(file);
			if (target != null)
			{
				if (FileServer.FileExists(FileServer.BuildPath(FileServer.GetParentFolderName(file), target))) return;
				if (ShatteredLink == null) Error(file, LocalLRS.GetStr("strShatteredLinks"));
				else ShatteredLink(doc, ref abort);
				return;
			}
			if (!PartFile.IsPartFile(file)) return;
			foreach (string occ in PartFile.Load(file).Occurrences)
			{
				if (FileServer.FileExists(occ)) continue;
				if (MissingLink == null) Error(file, string.Format(LocalLRS.GetStr("strIMMissingLinks"), occ));
				else MissingLink(doc, occ, ref abort);
				if (abort) return;
			}
		}

		static List<string> Paths(ICountable files) => files.Cast<object>().Select(Convert.ToString).ToList();

		#region files and folders
		/// <summary>
		/// Adds to dict the CAD documents (no drawings) of folder, with its sub-folders when sub is set.
		/// pattern: "*", or the extensions ("PRT ASM", "*.prt"). Standard modes (all but SAVED and
		/// CADENAS) keep only files in the standard folders.
		/// </summary>
		public void LoadFiles(StringDictionary dict, string folder, bool sub, string pattern, ImportMode mode)
		{
			var exts = (pattern ?? "").Split(new[] { ' ', ';', ',' }, StringSplitOptions.RemoveEmptyEntries).Select(p => p.TrimStart('*').TrimStart('.')).ToList();
			bool all = exts.Count == 0 || exts.Any(e => e.Length == 0 || e.IndexOfAny(new[] { '*', '?' }) >= 0);
			bool std = mode != ImportMode.SAVED && mode != ImportMode.CADENAS;
			foreach (string f in FileServer.GetFiles(folder, "*", sub))
			{
				string ext = FileServer.GetExtensionName(f);
				if (!CadServer.CADMan.IsExtensionSupported(ext) || CadServer.CADMan.isExtNotToImport(ext)) continue;
				if (!all && !exts.Contains(ext, StringComparer.OrdinalIgnoreCase)) continue;
				if (std && !FileServer.IsStdFolder(f)) continue;
				if (!dict.ContainsKey(f)) dict.Add(f, f);
			}
		}

		public StringDictionary LoadFiles(string folder, bool sub, string pattern, ImportMode mode)
		{
			var dict = new StringDictionary();
			LoadFiles(dict, folder, sub, pattern, mode);
			return dict;
		}

		/// <summary>
		/// Stores the folders in the paths table (as roots shown by "Change paths"), each once;
		/// skipSubFolders: a folder below a stored one is not stored either.
		/// </summary>
		public void SavePaths2DB(ICountable folders, bool skipSubFolders = false)
		{
			var stored = BaseDB.Select("SELECT Path FROM paths").Rows.Cast<DataRow>().Select(r => FileServer.TrimSlashRight((string)r[0])).ToList();
			foreach (string f in Paths(folders))
			{
				string p = FileServer.TrimSlashRight(f);
				if (string.IsNullOrEmpty(p) || stored.Any(s => string.Equals(s, p, StringComparison.OrdinalIgnoreCase) ||
					skipSubFolders && (p.StartsWith(s + "/", StringComparison.OrdinalIgnoreCase) || p.StartsWith(s + "\\", StringComparison.OrdinalIgnoreCase))))
					continue;
				BaseDB.Execute("INSERT INTO paths (Path, Type) VALUES (@p0, 1)", p);
				stored.Add(p);
			}
		}
		#endregion
	}

	/// <summary>Gives the standard documents that have no GUID one.</summary>
	public class Guidator : MainSubProcess
	{
		/// <summary>
		/// The new GUID goes to the catalogue and, as file property "GUID", to the part file; a read-only
		/// file is written only with forceRO (it stays read-only) and is reported otherwise.
		/// </summary>
		public void Assing_STD_GUIDS(bool forceRO)
		{
			var rows = BaseDB.Select("SELECT id_doc, filepath FROM documents WHERE type=0 AND (aGUID IS NULL OR aGUID='')").Rows;
			Start(rows.Count);
			for (int i = 0; i < rows.Count; i++)
			{
				string file = (string)rows[i][1], guid = Guid.NewGuid().ToString("N");
				if (Step(file, i + 1)) return;
				try
				{
					if (FileServer.FileExists(file))
					{
						bool ro = FileServer.IsReadOnly(file);
						if (ro && !forceRO) { Error(file, LocalLRS.GetStr("strReadOnly")); continue; }
						if (ro) FileServer.ClearReadOnly(file);
						CadServer.CADMan.SetFileProperties(file, new Dictionary<string, string> { { "GUID", guid } });
						if (ro) FileServer.SetReadOnly(file);
					}
					BaseDB.Execute("UPDATE documents SET aGUID=@p1 WHERE id_doc=@p0", rows[i][0], guid);
				}
				catch (Exception e) { Error(file, e.Message); }
			}
		}
	}
}
