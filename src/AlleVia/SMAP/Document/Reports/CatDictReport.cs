using System;
using System.ComponentModel;
using System.Data;
using AlleVia.SMAP.Base;

namespace AlleVia.SMAP.Document
{
	/// <summary>Typed table of the category report: one row per category.</summary>
	public class repTable : DataSet
	{
		public class CatDataTable : TypedTable<CatRow>
		{
			public CatDataTable() : base(b => new CatRow(b))
			{
				TableName = "Cat";
				Columns.Add("id_cat", typeof(int));
				Columns.Add("Branch", typeof(string));
				Columns.Add("Specification", typeof(string));
				Columns.Add("GUID", typeof(string));
				Columns.Add("Version", typeof(int));
				Columns.Add("DocCount", typeof(int)).DefaultValue = 0;
				PrimaryKey = new[] { Columns["id_cat"] };
			}

			public CatRow FindByid_cat(int id_cat) => (CatRow)Rows.Find(id_cat);
			public void RemoveCatRow(CatRow row) { Rows.Remove(row); }

			internal CatRow AddCatRow(I_Category c)
			{
				var r = (CatRow)NewRow();
				r.id_cat = c.ID; r.Branch = c.Branch; r.Specification = c.Specification;
				r.GUID = c.GUIDVer?.GUID; r.Version = c.GUIDVer?.Version ?? 0; r.DocCount = c.DocCount;
				Rows.Add(r);
				return r;
			}
		}

		public class CatRow : DataRow
		{
			internal CatRow(DataRowBuilder builder) : base(builder) { }

			public int id_cat { get => (int)this["id_cat"]; set => this["id_cat"] = value; }
			/// <summary>Tree path, levels separated by '\'.</summary>
			public string Branch { get => this["Branch"] as string ?? ""; set => this["Branch"] = value; }
			public string Specification { get => this["Specification"] as string ?? ""; set => this["Specification"] = value; }
			public string GUID { get => this["GUID"] as string ?? ""; set => this["GUID"] = value; }
			public int Version { get => (int)this["Version"]; set => this["Version"] = value; }
			public int DocCount { get => (int)this["DocCount"]; set => this["DocCount"] = value; }
		}
	}

	/// <summary>
	/// The categories of a CatDict as a table (id_cat, Branch, Specification, GUID, Version, DocCount)
	/// for the category tree. The table is rebuilt when the CatDict is set or reloaded; changes made to
	/// the rows by the program are told with NotifyBeforeDataChange/NotifyAfterDataChange.
	/// </summary>
	public class CatDictReport : TableReport_NEW
	{
		repTable.CatDataTable table = new repTable.CatDataTable();

		public CatDictReport() { }
		public CatDictReport(IContainer container) : base(container) { }

		/// <summary>Raised before the table changes (listeners keep their state, e.g. the tree expansion).</summary>
		public event EventHandler BeforeDataChange;

		public new CatDict DataSource { get => base.DataSource as CatDict; set => base.DataSource = value; }

		public repTable.CatDataTable CatTable => table;
		public override DataTable Table => table;

		public void NotifyBeforeDataChange() { BeforeDataChange?.Invoke(this, EventArgs.Empty); }
		public void NotifyAfterDataChange() { OnReportDataChanged(); }

		protected override void OnSourceChanged(object sender, EventArgs e)
		{
			NotifyBeforeDataChange();
			Rebind();
		}

		public override void Rebind()
		{
			if (Initializing) return;
			var t = new repTable.CatDataTable();
			if (DataSource != null)
				foreach (I_Category c in DataSource)
					t.AddCatRow(c);
			t.AcceptChanges();
			table = t;
			NotifyAfterDataChange();
		}
	}
}
