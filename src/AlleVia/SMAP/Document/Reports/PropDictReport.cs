using System.Collections;
using System.Data;
using System.Linq;
using AlleVia.SMAP.Base;

namespace AlleVia.SMAP.Document
{
	/// <summary>Typed table of the property report: id_prop, id_guid, Name, smap_type, Selected.</summary>
	public class dsPropRep : DataSet
	{
		public class PropDataTable : TypedTable<PropRow>
		{
			public PropDataTable() : base(b => new PropRow(b))
			{
				TableName = "Prop";
				Columns.Add("id_prop", typeof(int));
				Columns.Add("id_guid", typeof(string));
				Columns.Add("Name", typeof(string));
				Columns.Add("smap_type", typeof(int));
				Columns.Add("Selected", typeof(bool)).DefaultValue = false;
				PrimaryKey = new[] { Columns["id_prop"] };
			}
		}

		public class PropRow : DataRow
		{
			internal PropRow(DataRowBuilder builder) : base(builder) { }

			public bool Selected { get => (bool)this["Selected"]; set => this["Selected"] = value; }
		}
	}

	/// <summary>
	/// The properties of a PropsDict (usually DBCache.Properties), one row each with a Selected tick.
	/// Rebind over DBCache.Properties reads the definitions from the catalogue again.
	/// </summary>
	public class PropDictReport : TableReport_NEW
	{
		dsPropRep.PropDataTable table = new dsPropRep.PropDataTable();

		public override DataTable Table => table;

		public override void Rebind()
		{
			if (Initializing) return;
			var dict = DataSource as IDictionary;
			if (dict != null && ReferenceEquals(dict, DBCache.Properties)) DBCache.Reload();
			var t = new dsPropRep.PropDataTable();
			if (dict != null)
				foreach (PropDef p in dict.Values.OfType<PropDef>().OrderBy(p => p.ID))
					t.Rows.Add(p.ID, p.GUIDProp, p.Name, (int)p.SmapType, false);
			t.AcceptChanges();
			table = t;
			OnReportDataChanged();
		}
	}

	/// <summary>The property report with its typed table as Data (the selected-properties dialog).</summary>
	public class TableReportProps : PropDictReport
	{
		public dsPropRep.PropDataTable Data => (dsPropRep.PropDataTable)Table;
	}
}
