using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using AlleVia.Common.Streams;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Base.Cad;
using AlleVia.SMAP.Base.DB;

namespace AlleVia.SMAP.Document
{
	/// <summary>A document row of the catalogue (table documents).</summary>
	public class DBDocument : I_Document, IDisposable
	{
		string filePath;

		public DBDocument() { }
		public DBDocument(string aFilePath) { FilePath = aFilePath; }
		// the property set is not used (the values are read against DBCache); kept for the callers
		public DBDocument(I_PropArray propDef) { }
		public DBDocument(string aFilePath, I_PropArray propDef) : this(aFilePath) { }

		public int ID { get; protected internal set; }
		public int ID_Cat { get; set; }
		public STATUS StatusID { get; set; }
		/// <summary>Source file of a generated part; "#" when there is none.</summary>
		public string SourceFP { get; set; } = "#";
		public string PartName { get; set; }
		/// <summary>GUID of the document (the part's variant).</summary>
		public string GUID { get; set; }
		public int Priority { get; set; }
		/// <summary>0 standard, 1 user, 2 project document.</summary>
		protected virtual int DocType => 0;

		/// <summary>Setting the path also names the part after the file when it has no name yet.</summary>
		public string FilePath
		{
			get => filePath;
			set
			{
				filePath = value;
				if (string.IsNullOrEmpty(PartName) && value != null) PartName = FileServer.GetFileNameWithoutExtension(value);
			}
		}

		public void SetFilePathOnly(string path) { filePath = path; }

		public string Extension => FileServer.GetExtensionName(FilePath ?? "");

		public string DisplayPath() => FilePath;

		/// <summary>A local copy of the file to view.</summary>
		public string ViewPath() => FileServer.DownloadForRead(FilePath);

		public bool FileExists() => FilePath != null && FileServer.FileExists(FilePath);

		/// <summary>Deletes the file (not the catalogue row).</summary>
		public void Delete()
		{
			if (FileExists()) FileServer.DeleteFile(FilePath, true);
		}

		/// <summary>Removes the document's row (with its property values) from the catalogue.</summary>
		public void DB_Delete()
		{
			if (ID <= 0) return;
			BaseDB.Execute("DELETE FROM docpropvals WHERE id_doc=@p0; DELETE FROM documents WHERE id_doc=@p0", ID);
			ID = 0;
		}

		/// <summary>Writes the document to its catalogue row; a document whose file is gone is marked NOT_EXISTING.</summary>
		public void Synchronize()
		{
			if (!FileExists()) StatusID = STATUS.NOT_EXISTING;
			Save();
			RefreshPropVals();
		}

		/// <summary>Inserts or updates the catalogue row of the document.</summary>
		internal void Save()
		{
			object cat = ID_Cat > 0 ? (object)ID_Cat : null;
			if (ID <= 0)
				ID = BaseDB.Insert("INSERT INTO documents (id_cat, filepath, sourcefilepath, partname, type, status, priority, aGUID, filedate) " +
					"VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8)", cat, FilePath, SourceFP ?? "#", PartName, DocType, (int)StatusID, Priority, GUID, FileDate());
			else
				BaseDB.Execute("UPDATE documents SET id_cat=@p1, filepath=@p2, sourcefilepath=@p3, partname=@p4, status=@p5, aGUID=@p6, filedate=@p7 WHERE id_doc=@p0",
					ID, cat, FilePath, SourceFP ?? "#", PartName, (int)StatusID, GUID, FileDate());
		}

		/// <summary>Rebuilds the document's DocPropVals rows (after the group import they are rebuilt at once).</summary>
		internal void RefreshPropVals()
		{
			if (!Administrative.GroupImport) Administrative.insertDataIntoDocPropVals(ID);
		}

		object FileDate() => FileExists() ? (object)System.IO.File.GetLastWriteTime(FilePath) : null;

		internal virtual void Fill(DataRow r)
		{
			ID = Convert.ToInt32(r["id_doc"]);
			ID_Cat = r.IsNull("id_cat") ? 0 : Convert.ToInt32(r["id_cat"]);
			filePath = r["filepath"] as string;
			SourceFP = r["sourcefilepath"] as string ?? "#";
			PartName = r["partname"] as string;
			StatusID = (STATUS)Convert.ToInt32(r["status"]);
			Priority = Convert.ToInt32(r["priority"]);
			GUID = r["aGUID"] as string;
		}

		/// <summary>Loads the row of the document with this id; false when there is none.</summary>
		protected bool DB_Load(string where, object arg)
		{
			var t = BaseDB.Select("SELECT * FROM documents WHERE " + where + " LIMIT 1", arg);
			if (t.Rows.Count == 0) return false;
			Fill(t.Rows[0]);
			return true;
		}

		public virtual void Dispose() { }
	}

	/// <summary>A document that is a file of its own, possibly reached through a link file.</summary>
	public class FileDocument : DBDocument
	{
		public const string LinkPrefix = "LNK_";

		public FileDocument() { }
		public FileDocument(string aFilePath) : base(aFilePath) { }
		public FileDocument(I_PropArray propDef) : base(propDef) { }

		/// <summary>The name of the file a link file "LNK_name" stands for; null for a file that is no link.</summary>
		public static string NCF_GetLinkName(string fileName)
		{
			fileName = FileServer.GetFileName(fileName ?? "");
			return fileName.Length > LinkPrefix.Length && fileName.StartsWith(LinkPrefix, StringComparison.OrdinalIgnoreCase)
				? fileName.Substring(LinkPrefix.Length) : null;
		}
	}

	/// <summary>A user's own part file registered in the catalogue.</summary>
	public class UserDocument : FileDocument
	{
		public UserDocument() { }
		public UserDocument(string aFilePath) : base(aFilePath) { }
		protected override int DocType => 1;
	}

	/// <summary>A standard part: a document of a category, with property values, that can be generated.</summary>
	public class StdDocument : FileDocument
	{
		DocProperties props;

		public StdDocument(I_PropArray propDef) : base(propDef) { }

		/// <summary>The catalogue document with this id.</summary>
		public StdDocument(int id) { DB_Load("id_doc=@p0", id); }

		/// <summary>The catalogue document of this file, or a new document for it.</summary>
		public StdDocument(string path)
		{
			if (!DB_Load("filepath=@p0", path)) FilePath = path;
		}

		/// <summary>The property values of the document (its own over those of its category).</summary>
		public DocProperties Properties
		{
			get
			{
				if (props == null)
				{
					props = new DocProperties();
					if (ID > 0) DocProperties.LoadValues(new List<StdDocument> { this }, "d.id_doc=@p0", ID);
				}
				return props;
			}
			internal set => props = value;
		}

		public override void Dispose() { props = null; }

		/// <summary>Values read from the part file (Category.ReadSmapInfo) that WriteValues stores.</summary>
		internal List<DocProperties.Read> ReadValues;
		internal bool ReadFileProps;

		/// <summary>Replaces the document's values in the catalogue by those read from its file (custom values stay).</summary>
		internal void WriteValues()
		{
			if (ReadValues == null) return;
			BaseDB.Execute("DELETE v FROM docpropvalues v JOIN properties p ON p.id_prop=v.id_prop WHERE v.id_doc=@p0 AND p.smap_type<>@p1" +
				(ReadFileProps ? "" : " AND p.smap_type NOT IN (@p2, @p3, @p4)"), ID, (int)PROP_CLASS.INPUT_USER,
				(int)PROP_CLASS.FILE_PROPERTY, (int)PROP_CLASS.CAD_PROPERTY, (int)PROP_CLASS.CUSTOM_PROPERTY);
			foreach (var r in ReadValues)
			{
				object id = r.Guid != null
					? BaseDB.Scalar("SELECT id_prop FROM properties WHERE id_guid=@p0", r.Guid)
					: BaseDB.Scalar("SELECT id_prop FROM properties WHERE name=@p0 AND smap_type=@p1", r.Name, (int)r.Class);
				int idProp = id != null ? Convert.ToInt32(id) : BaseDB.Insert("INSERT INTO properties (name, id_guid, smap_type) VALUES (@p0, @p1, @p2)",
					r.Name, r.Guid ?? Guid.NewGuid().ToString("N"), (int)r.Class);
				BaseDB.Execute("INSERT INTO docpropvalues (id_doc, id_prop, value) VALUES (@p0, @p1, @p2) ON DUPLICATE KEY UPDATE value=@p2", ID, idProp, r.Value);
			}
			ReadValues = null;
			props = null;
			RefreshPropVals();
		}

		/// <summary>
		/// Generates the part file of the document through the CAD system: the SMAP stream of its
		/// category with its values, its file properties and material. The document becomes GENERATED.
		/// A failure is logged (LV_ERRORS) and leaves the status as it was.
		/// </summary>
		public void Generate(LogMan log, bool visible, object owner, bool silent)
		{
			try
			{
				var cat = new Category();
				cat.DB_Load_Cat(ID_Cat);
				var s = new SMAPStream { nStreamType = STREAM_TYPE.stream_single, Branch = cat.Branch.Replace('\\', '/'), GUID = cat.GUIDVer.GUID, Version = cat.GUIDVer.Version };
				var values = new Dictionary<string, string>();
				var fileProps = new Dictionary<string, string>();
				string material = null;
				foreach (var kv in Properties.Values)
				{
					var d = DBCache.Find(kv.Key);
					if (d == null || d.SmapType == PROP_CLASS.INPUT_USER) continue;
					if (d.SmapType == PROP_CLASS.CAD_PROPERTY) { if (DocProperties.IsCad(d, CAD_ID.MATERIAL)) material = kv.Value; }
					else if (d.SmapType == PROP_CLASS.FILE_PROPERTY || d.SmapType == PROP_CLASS.CUSTOM_PROPERTY) fileProps[d.Name] = kv.Value;
					else
					{
						s.Properties.Add(new SMAPProp { GUID = d.GUIDProp, Name = d.Name, Class = d.SmapType, Format = VAL_FORMAT.FreeForm });
						values[d.GUIDProp] = kv.Value;
					}
				}
				s.Variants.Add(values);
				CadServer.CADMan.GeneratePart(FilePath, s, fileProps, material);
				StatusID = STATUS.GENERATED;
				Save();
				RefreshPropVals();
			}
			catch (Exception e)
			{
				Log.Add(LogEvent.LV_ERRORS, FilePath, e.Message);
			}
		}
	}

	/// <summary>Property values of one document, keyed by id_prop.</summary>
	public class DocProperties
	{
		internal readonly Dictionary<int, string> Values = new Dictionary<int, string>();

		public string this[int idProp] => Values.TryGetValue(idProp, out var v) ? v : null;

		public bool Has(CAD_ID id) => Find(d => IsCad(d, id)) != null;
		public string GetCad(CAD_ID id) => Find(d => IsCad(d, id));
		public bool HasCustom(string name) => Find(d => IsCustom(d, name)) != null;
		public string GetCustom(string name) => Find(d => IsCustom(d, name));

		/// <summary>A property the CAD system keeps itself: class CAD_PROPERTY, named after its CAD_ID (e.g. "Material").</summary>
		internal static bool IsCad(PropDef d, CAD_ID id) => d.SmapType == PROP_CLASS.CAD_PROPERTY && string.Equals(d.Name, id.ToString(), StringComparison.OrdinalIgnoreCase);
		/// <summary>A custom property: added in the catalogue (INPUT_USER) or a custom file property.</summary>
		static bool IsCustom(PropDef d, string name) => (d.SmapType == PROP_CLASS.INPUT_USER || d.SmapType == PROP_CLASS.FILE_PROPERTY || d.SmapType == PROP_CLASS.CUSTOM_PROPERTY)
			&& string.Equals(d.Name, name, StringComparison.OrdinalIgnoreCase);

		/// <summary>A value read from a part file: property GUID (null for a file property), name, class.</summary>
		internal class Read
		{
			public Read(string guid, string name, PROP_CLASS cls, string value) { Guid = guid; Name = name; Class = cls; Value = value; }
			public readonly string Guid, Name, Value;
			public readonly PROP_CLASS Class;
		}

		string Find(Func<PropDef, bool> match)
		{
			foreach (var kv in Values)
				if (DBCache.Find(kv.Key) is PropDef d && match(d)) return kv.Value ?? "";
			return null;
		}

		/// <summary>Loads the values of the documents (d) that meet the condition: a document's own value wins over its category's.</summary>
		internal static void LoadValues(List<StdDocument> docs, string where, params object[] args)
		{
			var byId = docs.ToDictionary(d => d.ID);
			foreach (var d in docs) d.Properties = new DocProperties();
			var t = BaseDB.Select("SELECT d.id_doc, v.id_prop, v.value, 1 AS own FROM docpropvalues v JOIN documents d ON d.id_doc=v.id_doc WHERE " + where +
				" UNION ALL SELECT d.id_doc, v.id_prop, v.value, 0 FROM catpropvalues v JOIN documents d ON d.id_cat=v.id_cat WHERE " + where, args);
			foreach (DataRow r in t.Rows)
			{
				if (!byId.TryGetValue(Convert.ToInt32(r[0]), out var doc)) continue;
				int p = Convert.ToInt32(r[1]);
				var dp = doc.Properties;
				if (Convert.ToInt32(r[3]) == 1 || !dp.Values.ContainsKey(p)) dp.Values[p] = r[2] as string;
			}
		}
	}
}
