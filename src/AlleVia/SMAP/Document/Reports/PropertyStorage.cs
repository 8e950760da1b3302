using System;
using System.ComponentModel;
using System.Data;
using System.IO;
using System.Linq;
using AlleVia.SMAP.Base;

namespace AlleVia.SMAP.Document
{
	/// <summary>Typed DataSet of the grid's property column choice: table Prop (ID_Prop, GUID, Visible).</summary>
	public class PropertyStorageSet : DataSet
	{
		public PropertyStorageSet() { DataSetName = "PropertyStorageSet"; Tables.Add(new PropDataTable()); }

		public PropDataTable Prop => (PropDataTable)Tables["Prop"];

		public class PropDataTable : TypedTable<PropRow>
		{
			public PropDataTable() : base(b => new PropRow(b))
			{
				TableName = "Prop";
				Columns.Add("ID_Prop", typeof(int));
				Columns.Add("GUID", typeof(string));
				Columns.Add("Visible", typeof(bool)).DefaultValue = true;
				PrimaryKey = new[] { Columns["ID_Prop"] };
			}

			public PropRow FindByID_Prop(int id) => (PropRow)Rows.Find(id);
		}

		public class PropRow : DataRow
		{
			internal PropRow(DataRowBuilder builder) : base(builder) { }

			public int ID_Prop { get => (int)this["ID_Prop"]; set => this["ID_Prop"] = value; }
			public string GUID { get => this["GUID"] as string; set => this["GUID"] = value; }
			public bool Visible { get => (bool)this["Visible"]; set => this["Visible"] = value; }
		}
	}

	/// <summary>
	/// Which properties the document grid shows, one Prop row per catalogue property (kept in step with
	/// DBCache when a report takes the storage). EndInit reads the choice from SourceFileName, Store
	/// writes it there (a name without folder is kept in the temp folder).
	/// </summary>
	public class PropertyStorage : PropertyStorageSet, ISupportInitialize
	{
		[DefaultValue(null)]
		public string SourceFileName { get; set; }

		string FilePath(object file) => FileServer.InTempDirectory(file as string ?? SourceFileName);

		void ISupportInitialize.BeginInit() { BeginInit(); }

		void ISupportInitialize.EndInit()
		{
			EndInit();
			string f = FilePath(null);
			if (f == null || !File.Exists(f)) return;
			try { Prop.Clear(); ReadXml(f, XmlReadMode.IgnoreSchema); AcceptChanges(); }
			catch (Exception) { Prop.Clear(); }
		}

		/// <summary>Writes the rows to the file (null: SourceFileName).</summary>
		public void Store(object file)
		{
			string f = FilePath(file);
			if (f != null) WriteXml(f);
		}

		/// <summary>A row for every catalogue property, read afresh (new ones visible); rows of properties no longer there go.</summary>
		internal void Sync()
		{
			var props = DBCache.Reload().Values.OrderBy(p => p.ID).ToList();
			var ids = props.Select(p => p.ID).ToList();
			foreach (var r in Prop.Where(r => !ids.Contains(r.ID_Prop)).ToList())
				Prop.Rows.Remove(r);
			foreach (var p in props)
			{
				var r = Prop.FindByID_Prop(p.ID);
				if (r == null) { r = (PropRow)Prop.NewRow(); r.ID_Prop = p.ID; r.GUID = p.GUIDProp; Prop.Rows.Add(r); }
				else if (r.GUID != p.GUIDProp) r.GUID = p.GUIDProp;
			}
			AcceptChanges();
		}
	}
}
