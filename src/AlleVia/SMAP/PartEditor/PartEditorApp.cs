using System;
using System.Windows.Forms;
using AlleVia.Common;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Base.DB;
using AlleVia.SMAP.Base.Licensing;
using AlleVia.SMAP.Document;
using CadSystem;

namespace AlleVia.SMAP.PartEditor
{
	/// <summary>Kinds of standard part the editor creates (the CAD kinds: part, frame profile, piping part, fastener system).</summary>
	public enum PART_TYPE
	{
		UNDEFINED,
		/// <summary>The part keeps the kind its file has.</summary>
		Assigned,
		PART_PENG_N,
		STRUCT_N,
		PIPE_N,
		BUNCH_OF_PARTS_N,
	}

	public enum EDIT_MODE
	{
		/// <summary>A catalogue document: the changes go to its file and to the catalogue.</summary>
		DB_EDIT,
		/// <summary>A file being registered: the changes go to the file only (the registration reads it).</summary>
		Manual,
	}

	public enum EDIT_RESULT
	{
		eOk = 0,
		eCancel = -1,
		eFailed = -2,
	}

	/// <summary>
	/// The part editor: edits the category and properties of a part file (its SMAP stream, file
	/// properties and material) and creates new standard part files from the CAD selection.
	/// </summary>
	public class PartEditorApp : IDisposable
	{
		/// <summary>The licence of the host program, under which the editor runs.</summary>
		public static LicenseClient lic;

		readonly IWin32Window owner;

		public PartEditorApp() { }
		public PartEditorApp(object owner) { this.owner = owner as IWin32Window; }

		/// <summary>The category of the last successful edit (read from the written file).</summary>
		public Category LastEditedCategory { get; private set; }

		/// <summary>
		/// Edits the part file of the document (a document not generated yet: its source file). The file
		/// gets the edited SMAP stream, file properties and material; with DB_EDIT the catalogue is
		/// updated from the file (category found or added, specification set). defaultBranch is the
		/// category proposed for a file without one ("" : the file's folder below the standard folder).
		/// The part type does not change an existing part's kind.
		/// </summary>
		public EDIT_RESULT Edit(DBDocument doc, EDIT_MODE mode, PART_TYPE type, string defaultBranch)
		{
			LastEditedCategory = null;
			string file = doc.FilePath;
			bool multi = !FileServer.FileExists(file) && FileServer.FileExists(doc.SourceFP);
			if (multi) file = doc.SourceFP;
			try
			{
				var def = PartDef.FromFile(file);
				if (def.Branch.Length == 0)
					def.Branch = !string.IsNullOrEmpty(defaultBranch) ? defaultBranch : BranchOf(file);
				if (doc.ID_Cat > 0)
				{
					var c = new Category();
					c.DB_Load_Cat(doc.ID_Cat);
					if (c.Specification.Length > 0) def.Specification = c.Specification;
				}
				using (var f = new frmPartEditor(def, Singleton<LRS>.Instance["AlleVia.SMAP.PartEditor", "lblFile", "File"], false, null))
					if (f.ShowDialog(owner) != DialogResult.OK) return EDIT_RESULT.eCancel;

				def.Save(file);
				var cat = new Category();
				bool changed = false;
				cat.ReadSmapInfo(file, ref changed, multi, false);
				if (mode == EDIT_MODE.DB_EDIT)
				{
					cat.Synchronize(ref changed);
					if (def.Specification.Length > 0)
						BaseDB.Execute("UPDATE categories SET specification=@p1 WHERE id_cat=@p0", cat.ID, def.Specification);
				}
				cat.Specification = def.Specification.Length > 0 ? def.Specification : cat.Specification;
				LastEditedCategory = cat;
				return EDIT_RESULT.eOk;
			}
			catch (Exception e)
			{
				Fail(owner, file, e);
				return EDIT_RESULT.eFailed;
			}
		}

		/// <summary>
		/// Creates a standard part file from the part file in path (the selected occurrence): the kind of
		/// the part type, count variants (a fastener system: one per part it holds), the source's
		/// properties, material and, for a fastener system, its parts. The editor proposes the category
		/// and a file below the standard folder; path then holds the new file. False when cancelled or failed.
		/// </summary>
		public bool AddSinglePart(ref string path, PART_TYPE type, int count)
		{
			string source = path;
			try
			{
				var src = PartFile.Load(source);
				var def = PartDef.FromFile(source);
				if (def.Branch.Length == 0) def.Branch = FileServer.GetFileNameWithoutExtension(source);
				def.SetVariants(count);
				string stem = FileServer.GetFileNameWithoutExtension(source);
				// a free file name in the branch's folder: stem, stem-2, ...
				Func<string, string> pathOf = b =>
				{
					string p = null;
					for (int k = 1; p == null || FileServer.FileExists(p); k++)
						p = FileServer.BuildPath(PartDef.FolderOf(b), FileServer.AddExtension(k == 1 ? stem : stem + "-" + k, PartDef.PartExtension));
					return p;
				};
				def.FilePath = pathOf(def.Branch);
				using (var f = new frmPartEditor(def, Singleton<LRS>.Instance["AlleVia.SMAP.PartEditor", "lblFile", "File"], true, pathOf))
					if (f.ShowDialog(owner) != DialogResult.OK) return false;

				def.Create(def.FilePath);
				string kind = type == PART_TYPE.PART_PENG_N ? "part" : type == PART_TYPE.STRUCT_N ? "frame" : type == PART_TYPE.PIPE_N ? "pipe"
					: type == PART_TYPE.BUNCH_OF_PARTS_N ? "fastener" : src.Kind;
				if (kind != "part")
				{
					var made = PartFile.Load(def.FilePath);
					made.Kind = kind;
					if (kind == "fastener") made.Occurrences.AddRange(src.Occurrences);
					made.Save(def.FilePath);
				}
				path = def.FilePath;
				return true;
			}
			catch (Exception e)
			{
				Fail(owner, source, e);
				return false;
			}
		}

		/// <summary>The folder of the file below the standard folder, as a branch (else the file name).</summary>
		static string BranchOf(string file)
		{
			string folder = FileServer.GetParentFolderName(file).Replace('\\', '/'), std = Settings.StandardFolder.Replace('\\', '/') + "/";
			if (folder.StartsWith(std, StringComparison.OrdinalIgnoreCase))
				return folder.Substring(std.Length).Trim('/').Replace('/', '\\');
			return FileServer.GetFileNameWithoutExtension(file);
		}

		/// <summary>Logs the failure with the file as an error and shows it in a message box.</summary>
		internal static void Fail(IWin32Window owner, string file, Exception e)
		{
			Log.Add(LogEvent.LV_ERRORS, file, e.Message);
			MessageBox.Show(owner, file + "\n" + e.Message, Branding.AppName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
		}

		public void Dispose() { LastEditedCategory = null; }
	}
}
