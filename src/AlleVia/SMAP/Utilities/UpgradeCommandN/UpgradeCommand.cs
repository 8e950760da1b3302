using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using AlleVia.Common.Streams;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Base.DB;
using AlleVia.SMAP.Base.DB.Executive;
using AlleVia.SMAP.Document;
using AlleVia.SMAP.Utilities.Importing;

namespace AlleVia.SMAP.Utilities.UpgradeCommandN
{
	/// <summary>What an upgrade from the delivered library does, and what PrepareData found for it.</summary>
	public class UpgradeCommandContext
	{
		/// <summary>Update: changed parts only; Synchronize (Sync): add, update and delete; AddUpdate (UpdateAll): add and update.</summary>
		public enum EUpgradeType { Update, Synchronize, AddUpdate, Sync = Synchronize, UpdateAll = AddUpdate }

		/// <summary>Which file property values (classes FILE_PROPERTY and above) of the library the parts get.</summary>
		public enum EPropertyMigration
		{
			DoNotMigrateFileProperties, MigrateAllFileProperties, MigrateSelectedFileProperties,
			NoFileProps = DoNotMigrateFileProperties, AddAllFileProps = MigrateAllFileProperties,
		}

		public EUpgradeType UpgradeType { get; set; }
		/// <summary>Parts generated already are updated too (they are to be generated again).</summary>
		public bool UpdateGeneratedParts { get; set; } = true;
		/// <summary>The library file; empty: the QuickDB of the settings folder.</summary>
		public string MdfFilePath { get; set; }
		public EPropertyMigration PropertyMigration { get; set; }
		/// <summary>Library values replace the parts' own values of the migrated file properties.</summary>
		public bool OverwriteValuesOfFileProperties { get; set; }
		/// <summary>The file properties (by GUID) MigrateSelectedFileProperties migrates.</summary>
		public PropsDict SelectedFileProperties { get; set; } = new PropsDict();
		/// <summary>Catalogue categories the upgrade is limited to; empty: all.</summary>
		public List<int> CategoryIdList { get; } = new List<int>();

		internal readonly List<LibDoc> New = new List<LibDoc>(), Changed = new List<LibDoc>();
		internal readonly List<int> Removed = new List<int>();

		public int AddCount => UpgradeType == EUpgradeType.Update ? 0 : New.Count;
		public int UpdateCount => ToUpdate.Count();
		public int DeleteCount => UpgradeType == EUpgradeType.Synchronize ? Removed.Count : 0;

		internal IEnumerable<LibDoc> ToUpdate => Changed.Where(d => UpdateGeneratedParts || d.Status != STATUS.GENERATED);

		/// <summary>Drops what PrepareData found.</summary>
		public void Clear()
		{
			New.Clear(); Changed.Clear(); Removed.Clear();
		}
	}

	/// <summary>A document of the library with its category, and its catalogue row (DocId 0: none).</summary>
	class LibDoc
	{
		public int LibId, DocId, CatVersion;
		public string FilePath, SourceFP, PartName, GUID, CatBranch, CatSpec, CatGUID;
		public STATUS Status;
	}

	/// <summary>
	/// Upgrades the catalogue from the delivered library (QuickDB): PrepareData compares the two by file
	/// path (library paths are relative to the standard folder); Process adds the library's new parts,
	/// updates the parts whose category (GUID, version) differs, and deletes the library's parts that the
	/// library no longer has, as the UpgradeType says. Progress, stop requests and errors go through Import.
	/// </summary>
	public class UpgradeCommand
	{
		public Import Import { get; } = new Import(true);

		static string DbPath(UpgradeCommandContext ctx) => !string.IsNullOrEmpty(ctx?.MdfFilePath) ? ctx.MdfFilePath : QuickDBTools.GetQuickDBFilePath();

		static LocalDb Library(UpgradeCommandContext ctx) => new LocalDb(DbPath(ctx) ?? throw new FileNotFoundException(QuickDBTools.FileName));

		public bool DbExists() => DbPath(null) != null;

		public string GetQuickDBVersion() =>
			Library(null).Select("SELECT value FROM dbinfo WHERE name='version'").Rows.Cast<DataRow>().Select(r => Convert.ToString(r[0])).FirstOrDefault() ?? "";

		public int GetQuickDBDocumentCount() => Convert.ToInt32(Library(null).Select("SELECT COUNT(*) FROM documents").Rows[0][0]);

		static string Abs(string rel) =>
			rel == null || rel.StartsWith("#") ? "#" : Path.Combine(Settings.StandardFolder, rel.Replace('\\', Path.DirectorySeparatorChar));

		public void PrepareData(UpgradeCommandContext ctx)
		{
			ctx.Clear();
			var lib = Library(ctx);
			var cmp = StringComparer.OrdinalIgnoreCase;
			HashSet<string> scope = null;
			if (ctx.CategoryIdList.Count > 0)
				scope = new HashSet<string>(BaseDB.Select("SELECT aGUID FROM categories WHERE FIND_IN_SET(id_cat, @p0)", string.Join(",", ctx.CategoryIdList))
					.Rows.Cast<DataRow>().Select(r => r[0] as string ?? ""), cmp);
			var rows = BaseDB.Select("SELECT d.id_doc, d.filepath, d.status, d.id_cat, c.aGUID, c.version FROM documents d " +
				"LEFT JOIN categories c ON c.id_cat=d.id_cat WHERE d.type=0").Rows.Cast<DataRow>().ToList();
			var byPath = new Dictionary<string, DataRow>(cmp);
			foreach (var r in rows) if (!byPath.ContainsKey((string)r["filepath"])) byPath.Add((string)r["filepath"], r);
			var libGuids = new HashSet<string>(cmp);
			var libPaths = new HashSet<string>(cmp);
			foreach (DataRow r in lib.Select("SELECT d.id_doc, d.filepath, d.sourcefilepath, d.partname, d.aguid, c.branch, c.specification, c.version, c.aguid " +
				"FROM documents d JOIN categories c ON c.id_cat=d.id_cat ORDER BY d.id_doc").Rows)
			{
				var d = new LibDoc
				{
					LibId = Convert.ToInt32(r[0]), FilePath = Abs((string)r[1]), SourceFP = Abs(r[2] as string), PartName = r[3] as string, GUID = r[4] as string,
					CatBranch = (string)r[5], CatSpec = r[6] as string, CatVersion = Convert.ToInt32(r[7]), CatGUID = r[8] as string ?? "",
				};
				if (scope != null && !scope.Contains(d.CatGUID)) continue;
				libGuids.Add(d.CatGUID);
				libPaths.Add(d.FilePath);
				if (!byPath.TryGetValue(d.FilePath, out var own)) { ctx.New.Add(d); continue; }
				d.DocId = Convert.ToInt32(own["id_doc"]);
				d.Status = (STATUS)Convert.ToInt32(own["status"]);
				if (!cmp.Equals(own["aGUID"] as string ?? "", d.CatGUID) || own.IsNull("version") || Convert.ToInt32(own["version"]) != d.CatVersion)
					ctx.Changed.Add(d);
			}
			foreach (var r in rows)
				if (libGuids.Contains(r["aGUID"] as string ?? "\0") && !libPaths.Contains((string)r["filepath"]) &&
					(ctx.CategoryIdList.Count == 0 || ctx.CategoryIdList.Contains(Convert.ToInt32(r["id_cat"]))))
					ctx.Removed.Add(Convert.ToInt32(r["id_doc"]));
		}

		/// <summary>Applies what PrepareData found, as the context's options say; stops when Import's AbortEnable asks to.</summary>
		public void Process(UpgradeCommandContext ctx)
		{
			var lib = Library(ctx);
			var work = (ctx.UpgradeType == UpgradeCommandContext.EUpgradeType.Update ? new List<LibDoc>() : ctx.New).Concat(ctx.ToUpdate).ToList();
			var removed = ctx.UpgradeType == UpgradeCommandContext.EUpgradeType.Synchronize ? ctx.Removed : new List<int>();
			var props = lib.Select("SELECT id_prop, id_guid, name, smap_type FROM properties").Rows.Cast<DataRow>()
				.ToDictionary(r => Convert.ToInt32(r[0]), r => r);
			var values = lib.Select("SELECT id_doc, id_prop, value FROM docpropvalues").Rows.Cast<DataRow>()
				.ToLookup(r => Convert.ToInt32(r[0]));
			var propIds = new Dictionary<int, int>();
			bool group = Administrative.GroupImport;
			Administrative.setGroupImport(true);
			try
			{
				Import.Start(work.Count + removed.Count);
				int i = 0;
				foreach (var d in work)
				{
					if (Import.Step(d.FilePath, ++i)) return;
					try
					{
						Apply(ctx, d, values[d.LibId], props, propIds);
						Log.Add(LogEvent.entryAddedToDB, d.FilePath, "");
					}
					catch (Exception e) { Import.Error(d.FilePath, e.Message); }
				}
				foreach (int id in removed)
				{
					var doc = new StdDocument(id);
					if (Import.Step(doc.FilePath, ++i)) return;
					try { doc.DB_Delete(); }
					catch (Exception e) { Import.Error(doc.FilePath, e.Message); }
				}
			}
			finally
			{
				Administrative.setGroupImport(group);
				if (!group)
				{
					Administrative.deleteDataInDocPropVals();
					Administrative.insertDataIntoDocPropVals();
				}
			}
		}

		/// <summary>
		/// Writes a library document: its category (by GUID and version, else added), its row (to be
		/// generated) and its values. Characteristics are replaced; the file properties chosen for
		/// migration are added, over the part's own values only with OverwriteValuesOfFileProperties.
		/// </summary>
		static void Apply(UpgradeCommandContext ctx, LibDoc d, IEnumerable<DataRow> values, Dictionary<int, DataRow> props, Dictionary<int, int> propIds)
		{
			object cat = BaseDB.Scalar("SELECT id_cat FROM categories WHERE aGUID=@p0 AND version=@p1", d.CatGUID, d.CatVersion);
			int idCat = cat != null ? Convert.ToInt32(cat) : BaseDB.Insert("INSERT INTO categories (branch, specification, version, aGUID) VALUES (@p0, @p1, @p2, @p3)",
				d.CatBranch, d.CatSpec, d.CatVersion, d.CatGUID);
			if (d.DocId == 0)
				d.DocId = BaseDB.Insert("INSERT INTO documents (id_cat, filepath, sourcefilepath, partname, type, status, aGUID) VALUES (@p0, @p1, @p2, @p3, 0, @p4, @p5)",
					idCat, d.FilePath, d.SourceFP, d.PartName, (int)STATUS.NOT_GENERATED, d.GUID);
			else
				BaseDB.Execute("UPDATE documents SET id_cat=@p1, sourcefilepath=@p2, partname=@p3, status=@p4, aGUID=@p5 WHERE id_doc=@p0",
					d.DocId, idCat, d.SourceFP, d.PartName, (int)STATUS.NOT_GENERATED, d.GUID);
			BaseDB.Execute("DELETE v FROM docpropvalues v JOIN properties p ON p.id_prop=v.id_prop WHERE v.id_doc=@p0 AND p.smap_type<@p1",
				d.DocId, (int)PROP_CLASS.FILE_PROPERTY);
			foreach (var v in values)
			{
				var p = props[Convert.ToInt32(v[1])];
				string guid = (string)p["id_guid"];
				bool fileProp = Convert.ToInt32(p["smap_type"]) >= (int)PROP_CLASS.FILE_PROPERTY;
				if (fileProp && !(ctx.PropertyMigration == UpgradeCommandContext.EPropertyMigration.MigrateAllFileProperties ||
					ctx.PropertyMigration == UpgradeCommandContext.EPropertyMigration.MigrateSelectedFileProperties && ctx.SelectedFileProperties.ContainsKey(guid)))
					continue;
				if (!propIds.TryGetValue(Convert.ToInt32(v[1]), out int idProp))
				{
					object o = BaseDB.Scalar("SELECT id_prop FROM properties WHERE id_guid=@p0", guid);
					if (o == null)
					{
						o = BaseDB.Insert("INSERT INTO properties (name, id_guid, smap_type) VALUES (@p0, @p1, @p2)", p["name"], guid, Convert.ToInt32(p["smap_type"]));
						DBProp.OnPropertiesChanged();
					}
					idProp = propIds[Convert.ToInt32(v[1])] = Convert.ToInt32(o);
				}
				BaseDB.Execute("INSERT INTO docpropvalues (id_doc, id_prop, value) VALUES (@p0, @p1, @p2)" +
					(fileProp && !ctx.OverwriteValuesOfFileProperties ? " ON DUPLICATE KEY UPDATE value=value" : " ON DUPLICATE KEY UPDATE value=@p2"),
					d.DocId, idProp, v[2] as string);
			}
		}
	}
}
