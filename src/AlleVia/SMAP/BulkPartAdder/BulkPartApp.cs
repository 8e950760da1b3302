using System;
using System.Collections;
using System.Linq;
using System.Windows.Forms;
using AlleVia.Common;
using AlleVia.Common.Streams;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Base.Cad;
using AlleVia.SMAP.Base.DB;
using AlleVia.SMAP.Document;
using AlleVia.SMAP.PartEditor;

namespace AlleVia.SMAP.BulkPartAdder
{
	/// <summary>
	/// Adds many standard parts at once: the user gives a category, a folder, the number of variants and
	/// their property values. The variants are written as one multi-part source file, read into the
	/// catalogue as parts to generate (Category.ReadSmapInfo/Synchronize) and generated; FilesToAdd then
	/// holds the generated part files, for the host to register.
	/// </summary>
	public class BulkPartApp
	{
		public enum BulkAddResult { OK, Cancel, Failed }

		const string NS = "AlleVia.SMAP.BulkPartAdder";
		readonly Func<MultiDocArray, bool> generate;
		readonly bool keepSourceFiles, openFirstPart;

		/// <param name="generate">Generates the new parts (the host's generation with its progress); null: generated here.</param>
		/// <param name="keepSourceFiles">The multi-part source file stays after all its parts were generated.</param>
		/// <param name="openFirstPart">The first new part is opened in the CAD system.</param>
		public BulkPartApp(Func<MultiDocArray, bool> generate, bool keepSourceFiles, bool openFirstPart)
		{
			this.generate = generate;
			this.keepSourceFiles = keepSourceFiles;
			this.openFirstPart = openFirstPart;
		}

		/// <summary>The generated part files of the last run.</summary>
		public string[] FilesToAdd { get; private set; } = new string[0];

		/// <summary>New parts of a category the user names (a new category, or one of the catalogue by its branch).</summary>
		public BulkAddResult AddParts(IWin32Window owner)
		{
			var def = new PartDef { FilePath = Settings.StandardFolder };
			using (var f = new frmPartEditor(def, Singleton<LRS>.Instance[NS, "lblFolder", "Folder"], true, PartDef.FolderOf))
				if (f.ShowDialog(owner) != DialogResult.OK) return BulkAddResult.Cancel;
			return Create(def, Core.GetLastCat(def.Branch), owner);
		}

		/// <summary>
		/// New variants of the category catId, in the folder of its selected parts (ids): the variants start as
		/// copies of the selected parts (their SMAP stream values, file properties and material).
		/// </summary>
		public BulkAddResult ExtendParts(Form owner, int catId, int[] ids)
		{
			PartDef def = null;
			string name = null;
			foreach (int id in ids)
			{
				var doc = new StdDocument(id);
				if (!doc.FileExists() || !new SMAPInfo().HasStream(doc.FilePath)) continue;
				var t = PartDef.FromFile(doc.FilePath);
				if (def == null) { def = t; name = doc.PartName ?? FileServer.GetFileNameWithoutExtension(doc.FilePath); continue; }
				int v = def.Variants;
				def.SetVariants(v + 1);
				foreach (System.Data.DataRow r in def.Props.Rows)
				{
					var match = t.Props.Rows.Cast<System.Data.DataRow>().FirstOrDefault(x => Equals(x["GUID"], r["GUID"]) && Convert.ToString(r["GUID"]).Length > 0
						|| Convert.ToString(x["Name"]) == Convert.ToString(r["Name"]) && Equals(x["Class"], r["Class"]));
					if (match != null) r[def.Props.Columns.Count - 1] = match["1"];
				}
			}
			if (def == null)
			{
				MessageBox.Show(owner, Singleton<LRS>.Instance[NS, "bpaNoTemplate", "The selected parts have no part file with standard part data."], Branding.AppName,
					MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
				return BulkAddResult.Failed;
			}
			var cat = new Category();
			cat.DB_Load_Cat(catId);
			def.Branch = def.OriginalBranch = cat.Branch;
			def.Specification = cat.Specification;
			def.Guid = cat.GUIDVer.GUID;
			def.Version = cat.GUIDVer.Version;
			def.CategoryFixed = true;
			def.FilePath = FileServer.GetParentFolderName(def.FilePath);
			using (var f = new frmPartEditor(def, Singleton<LRS>.Instance[NS, "lblFolder", "Folder"], true, null))
				if (f.ShowDialog(owner) != DialogResult.OK) return BulkAddResult.Cancel;
			return Create(def, name, owner);
		}

		/// <summary>
		/// Writes the source file "name.ext" in the folder (numbered while it or a variant file "name_n.ext"
		/// exists or is registered), registers its variants as parts to generate, generates them and keeps the
		/// generated files in FilesToAdd. The source file goes when every part was generated (unless kept).
		/// </summary>
		BulkAddResult Create(PartDef def, string name, IWin32Window owner)
		{
			FilesToAdd = new string[0];
			string folder = def.FilePath, ext = PartDef.PartExtension, source = null;
			Func<string, bool> free = f => !FileServer.FileExists(f) && DBDoc.Get_DocID_By_FilePath(f) == 0;
			for (int k = 1; source == null; k++)
			{
				string n = k == 1 ? name : name + "-" + k;
				string s = FileServer.BuildPath(folder, FileServer.AddExtension(n, ext));
				if (free(s) && Enumerable.Range(1, def.Variants).All(v => free(FileServer.BuildPath(folder, FileServer.AddExtension(n + "_" + v, ext)))))
					source = s;
			}
			try
			{
				def.StreamType = STREAM_TYPE.stream_multi;
				def.Create(source);
				var cat = new Category();
				bool changed = false;
				cat.ReadSmapInfo(source, ref changed, true, false);
				cat.Synchronize(ref changed);
				if (def.Specification.Length > 0)
					BaseDB.Execute("UPDATE categories SET specification=@p1 WHERE id_cat=@p0", cat.ID, def.Specification);
				var docs = new MultiDocArray();
				foreach (DictionaryEntry e in cat) docs.InnerAdd((DBDocument)e.Value);
				if (generate != null) generate(docs);
				else
					foreach (DictionaryEntry e in docs) ((StdDocument)e.Value).Generate(new LogMan(), false, null, true);
				var all = docs.Cast<DictionaryEntry>().Select(e => ((DBDocument)e.Value).FilePath).ToList();
				FilesToAdd = all.Where(FileServer.FileExists).ToArray();
				if (!keepSourceFiles && FilesToAdd.Length == all.Count) FileServer.DeleteFile(source, true);
				if (openFirstPart && FilesToAdd.Length > 0)
				{
					CadServer.CADMan.EnsureConnect();
					CadServer.CADMan.DocumentOpen(FilesToAdd[0]);
				}
				return FilesToAdd.Length > 0 ? BulkAddResult.OK : BulkAddResult.Failed;
			}
			catch (Exception e)
			{
				PartEditorApp.Fail(owner, source, e);
				return BulkAddResult.Failed;
			}
		}
	}
}
