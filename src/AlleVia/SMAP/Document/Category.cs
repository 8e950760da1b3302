using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using AlleVia.Common.Streams;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Base.Cad;
using AlleVia.SMAP.Base.DB;

namespace AlleVia.SMAP.Document
{
	/// <summary>A category version: its GUID and part version.</summary>
	public class GUIDVer
	{
		public GUIDVer(string guid, int ver) { GUID = guid ?? ""; Version = ver; }

		public string GUID { get; }
		public int Version { get; }
	}

	public interface I_Category
	{
		int ID { get; set; }
		/// <summary>Tree path, levels separated by '\'.</summary>
		string Branch { get; set; }
		string Specification { get; set; }
		GUIDVer GUIDVer { get; set; }
		/// <summary>Documents of the category (filled when CatDict.LoadDocCounts is set).</summary>
		int DocCount { get; set; }
	}

	/// <summary>
	/// A category (table categories) with its documents, enumerated as DictionaryEntry (id, StdDocument).
	/// It is filled from the catalogue (DB_Load) or from a part file's SMAP stream (ReadSmapInfo); the
	/// documents read from a file get the keys -2, -3, ... until Synchronize writes them to the catalogue.
	/// </summary>
	public class Category : DBDocArray, I_Category, IDisposable
	{
		/// <summary>Set at start-up: the licence for real-size parts is available.</summary>
		public static bool isMRSDALicense { get; set; }

		/// <summary>ReadSmapInfo refuses a file whose version is lower than the one registered for it.</summary>
		public bool CheckVersion { get; set; }

		public int ID { get; set; }
		public string Branch { get; set; } = "";
		public string Specification { get; set; } = "";
		public GUIDVer GUIDVer { get; set; } = new GUIDVer("", 0);
		public int DocCount { get; set; }
		public int Priority { get; set; }
		/// <summary>Code of the category's DXF previews (column dxfcode when the catalogue has one).</summary>
		public string DXFcode { get; set; } = "";

		/// <summary>The category row and its documents.</summary>
		public void DB_Load(int id)
		{
			DB_Load_Cat(id);
			items.Clear();
			Load("id_cat=@p0", id);
		}

		/// <summary>The category row only.</summary>
		public void DB_Load_Cat(int id)
		{
			var t = BaseDB.Select("SELECT * FROM categories WHERE id_cat=@p0", id);
			if (t.Rows.Count > 0) Fill(t.Rows[0]);
		}

		internal void Fill(DataRow r)
		{
			ID = Convert.ToInt32(r["id_cat"]);
			Branch = r["branch"] as string ?? "";
			Specification = r["specification"] as string ?? "";
			GUIDVer = new GUIDVer(r["aGUID"] as string, Convert.ToInt32(r["version"]));
			Priority = Convert.ToInt32(r["priority"]);
			if (r.Table.Columns.Contains("DocCount")) DocCount = Convert.ToInt32(r["DocCount"]);
			if (r.Table.Columns.Contains("dxfcode")) DXFcode = r["dxfcode"] as string ?? "";
		}

		/// <summary>
		/// Reads the SMAP stream of a part file: the category (branch, GUID, version) and a document per
		/// variant with its values; without skipFileProps also the file properties and the material.
		/// multiPart: every variant of a multi-part file becomes a part to generate (source = this file,
		/// file = "name_n" beside it); otherwise the file is one document. changed tells whether there is
		/// anything to synchronize (false: no stream, or with CheckVersion a lower version than registered).
		/// </summary>
		public void ReadSmapInfo(string path, ref bool changed, bool multiPart, bool skipFileProps)
		{
			changed = false;
			string file = FileServer.DownloadForRead(path);
			var si = new SMAPInfo();
			if (!si.TryRead(file)) return;
			var s = si.stream;
			ID = 0;
			Branch = s.Branch.Replace('/', '\\');
			Specification = Branch.Substring(Branch.LastIndexOf('\\') + 1);
			GUIDVer = new GUIDVer(s.GUID, s.Version);
			if (CheckVersion)
			{
				object v = BaseDB.Scalar("SELECT c.version FROM documents d JOIN categories c ON c.id_cat=d.id_cat WHERE d.filepath=@p0 AND c.aGUID=@p1", path, s.GUID);
				if (v != null && Convert.ToInt32(v) > s.Version) return;
			}
			items.Clear();
			var fileProps = skipFileProps ? null : CadServer.CADMan.GetFileProperties(file);
			string material = skipFileProps ? null : CadServer.CADMan.GetMaterial(file);
			bool multi = multiPart && s.nStreamType == STREAM_TYPE.stream_multi;
			var variants = s.Variants.Count > 0 ? s.Variants : new List<Dictionary<string, string>> { new Dictionary<string, string>() };
			for (int n = 0; n < (multi ? variants.Count : 1); n++)
			{
				var d = (StdDocument)NewDoc();
				if (multi)
				{
					d.FilePath = FileServer.BuildPath(FileServer.GetParentFolderName(path),
						FileServer.AddExtension(FileServer.GetFileNameWithoutExtension(path) + "_" + (n + 1), FileServer.GetExtensionName(path)));
					d.SourceFP = path;
					d.StatusID = STATUS.NOT_GENERATED;
				}
				else
				{
					d.FilePath = path;
					d.StatusID = STATUS.GENERATED;
				}
				var read = new List<DocProperties.Read>();
				foreach (var p in s.Properties)
					if (variants[n].TryGetValue(p.GUID, out var val)) read.Add(new DocProperties.Read(p.GUID, p.Name, p.Class, val));
				if (fileProps != null)
				{
					foreach (var fp in fileProps) read.Add(new DocProperties.Read(null, fp.Key, PROP_CLASS.FILE_PROPERTY, fp.Value));
					if (!string.IsNullOrEmpty(material)) read.Add(new DocProperties.Read(null, CAD_ID.MATERIAL.ToString(), PROP_CLASS.CAD_PROPERTY, material));
				}
				d.ReadValues = read;
				d.ReadFileProps = fileProps != null;
				InnerAdd(d);
			}
			changed = true;
		}

		/// <summary>
		/// Writes what ReadSmapInfo read to the catalogue: the category row (found by GUID and version,
		/// else added) and the documents (found by file path, else added) with their property values.
		/// </summary>
		public void Synchronize(ref bool changed)
		{
			if (!changed) return;
			object id = BaseDB.Scalar("SELECT id_cat FROM categories WHERE aGUID=@p0 AND version=@p1", GUIDVer.GUID, GUIDVer.Version);
			if (id == null)
				ID = BaseDB.Insert("INSERT INTO categories (branch, specification, version, aGUID) VALUES (@p0, @p1, @p2, @p3)", Branch, Specification, GUIDVer.Version, GUIDVer.GUID);
			else
			{
				ID = Convert.ToInt32(id);
				// a specification given in the catalogue (e.g. a renamed version) stays
				BaseDB.Execute("UPDATE categories SET branch=@p1, specification=COALESCE(NULLIF(specification, ''), @p2) WHERE id_cat=@p0", ID, Branch, Specification);
			}
			var docs = items.Values.Cast<DBDocument>().ToList();
			items.Clear();
			foreach (var d in docs)
			{
				d.ID_Cat = ID;
				var t = BaseDB.Select("SELECT id_doc, status FROM documents WHERE filepath=@p0 LIMIT 1", d.FilePath);
				if (t.Rows.Count > 0)
				{
					d.ID = Convert.ToInt32(t.Rows[0][0]);
					var old = (STATUS)Convert.ToInt32(t.Rows[0][1]);
					if (old != STATUS.NOT_GENERATED && old != STATUS.NOT_EXISTING && d.StatusID == STATUS.GENERATED) d.StatusID = old;
				}
				d.Save();
				(d as StdDocument)?.WriteValues();
				InnerAdd(d);
			}
		}

		public void Dispose() { items.Clear(); }
	}

	/// <summary>The categories of the catalogue by id_cat, enumerated in branch order.</summary>
	public class CatDict : IEnumerable<I_Category>
	{
		readonly Dictionary<int, I_Category> cats = new Dictionary<int, I_Category>();
		readonly List<I_Category> order = new List<I_Category>();

		/// <summary>Raised when the categories were (re)loaded or removed.</summary>
		public event EventHandler DataChanged;

		/// <summary>DB_Load also counts the documents of each category.</summary>
		public bool LoadDocCounts { get; set; }

		public ICollection Data => order;
		public int Count => order.Count;

		public void DB_Load()
		{
			if (!listening) { DBCat.CategoriesDeleted += Removed; listening = true; }
			cats.Clear(); order.Clear();
			string sql = LoadDocCounts
				? "SELECT c.*, (SELECT COUNT(*) FROM documents d WHERE d.id_cat=c.id_cat) AS DocCount FROM categories c ORDER BY c.branch, c.version"
				: "SELECT * FROM categories ORDER BY branch, version";
			foreach (DataRow r in BaseDB.Select(sql).Rows)
			{
				var c = new Category();
				c.Fill(r);
				Add(c);
			}
			DataChanged?.Invoke(this, EventArgs.Empty);
		}

		bool listening;

		/// <summary>Drops the categories removed from the catalogue (DBCat.CategoriesDeleted).</summary>
		void Removed(int[] ids)
		{
			foreach (int id in ids)
				if (cats.TryGetValue(id, out var c)) { cats.Remove(id); order.Remove(c); }
			DataChanged?.Invoke(this, EventArgs.Empty);
		}

		public bool Contains(int id) => cats.ContainsKey(id);

		public I_Category this[int id] => cats.TryGetValue(id, out var c) ? c : null;

		public I_Category getNew() => new Category();

		public void Add(I_Category cat)
		{
			if (cats.TryGetValue(cat.ID, out var old)) order.Remove(old);
			cats[cat.ID] = cat;
			order.Add(cat);
		}

		public IEnumerator<I_Category> GetEnumerator() => order.GetEnumerator();
		IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
	}
}
