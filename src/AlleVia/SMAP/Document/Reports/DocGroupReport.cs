using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Linq;
using AlleVia.SMAP.Base;

namespace AlleVia.SMAP.Document
{
	/// <summary>The document attributes a report shows as columns.</summary>
	public class DocAttribList : List<DOCATTRIB>
	{
		public void AddFrom(IEnumerable<DOCATTRIB> attribs) { if (attribs != null) AddRange(attribs); }
	}

	/// <summary>
	/// The document grid's table: one row per document of the DataSource (a document array), with a
	/// column per attribute of DAfilter (named after the DOCATTRIB; id_doc is always there) and a column
	/// per property (named by id_prop, caption the property name). The properties are those of Pfilter;
	/// with a PropertyStorage they are its visible rows (all of them when Pfilter is empty, else those
	/// of Pfilter). While not Enabled the table is left as it is.
	/// </summary>
	public class DocGroupReport : TableReport_NEW
	{
		DataTable table = new DataTable("Documents");
		List<int> propIds = new List<int>();
		PropertyStorage storage;
		bool enabled = true;

		public DocGroupReport() { }
		public DocGroupReport(IContainer container) : base(container) { }

		public DocAttribList DAfilter { get; } = new DocAttribList();
		public PropertyIDList Pfilter { get; } = new PropertyIDList();

		/// <summary>Captions of property columns carry the unit, "Name [unit]".</summary>
		[DefaultValue(false)]
		public bool DisplayUnits { get; set; }

		[DefaultValue(null)]
		public PropertyStorage PropertyStorage
		{
			get => storage;
			set { storage = value; storage?.Sync(); }
		}

		[DefaultValue(true)]
		public bool Enabled
		{
			get => enabled;
			set { bool was = enabled; enabled = value; if (value && !was) Rebind(); }
		}

		public override DataTable Table => table;

		public void onRepFilterChanged() { Rebind(); }

		public override void Rebind()
		{
			if (Initializing || !enabled) return;
			var ignored = new List<int>();
			if (storage == null) propIds = Pfilter.Distinct().ToList();
			else
			{
				var rows = storage.Prop.ToList();
				propIds = (Pfilter.Count > 0 ? Pfilter.Distinct() : rows.Select(r => r.ID_Prop)).ToList();
				ignored.AddRange(rows.Where(r => !r.Visible).Select(r => r.ID_Prop));
			}
			table = new DataTable("Documents");
			SetUpColumns(ignored);
			var docs = new List<object>();
			if (DataSource is IEnumerable src)
				foreach (object o in src)
					docs.Add(o is DictionaryEntry e ? e.Value : o);
			table.BeginLoadData();
			IEnumerator en = docs.GetEnumerator();
			while (en.MoveNext())
			{
				DataRow r = table.NewRow();
				Fill(r, en.Current as DBDocument);
				BeforeNewRowAdded(r, en);
				table.Rows.Add(r);
			}
			table.EndLoadData();
			table.AcceptChanges();
			OnReportDataChanged();
		}

		void Fill(DataRow r, DBDocument d)
		{
			if (d == null) return;
			foreach (DataColumn c in table.Columns)
			{
				if (c.ExtendedProperties["id_prop"] is int id)
					r[c] = (object)(d as StdDocument)?.Properties[id] ?? DBNull.Value;
				else if (c.ExtendedProperties["attrib"] is DOCATTRIB a)
					r[c] = Value(d, a) ?? DBNull.Value;
			}
		}

		static object Value(DBDocument d, DOCATTRIB a)
		{
			switch (a)
			{
				case DOCATTRIB.id_doc: return d.ID;
				case DOCATTRIB.DOC_partname: return d.PartName;
				case DOCATTRIB.DOC_filepath: return d.DisplayPath();
				case DOCATTRIB.DOC_type: return d.Extension;
				default: return d.ID_Cat;
			}
		}

		/// <summary>Called for each new row before it is added; enumDoc.Current is its document.</summary>
		protected virtual void BeforeNewRowAdded(DataRow R, IEnumerator enumDoc) { }

		/// <summary>Adds the attribute columns (id_doc first) and the property columns, except ignoredColumnIDs.</summary>
		protected virtual void SetUpColumns(List<int> ignoredColumnIDs)
		{
			var attribs = new List<DOCATTRIB> { DOCATTRIB.id_doc };
			attribs.AddRange(DAfilter.Where(a => a != DOCATTRIB.id_doc).Distinct());
			foreach (var a in attribs)
				AddCol(a.ToString(), a == DOCATTRIB.id_doc || a == DOCATTRIB.CATEGORY ? typeof(int) : typeof(string)).ExtendedProperties["attrib"] = a;
			foreach (int id in propIds)
			{
				PropDef p = ignoredColumnIDs.Contains(id) ? null : DBCache.Find(id);
				if (p == null || table.Columns.Contains(id.ToString())) continue;
				DataColumn c = AddCol(id.ToString(), typeof(string));
				c.Caption = DisplayUnits && !string.IsNullOrEmpty(p.Unit) ? p.Name + " [" + p.Unit + "]" : p.Name;
				c.ExtendedProperties["id_prop"] = id;
				c.ExtendedProperties["smap_type"] = p.SmapType;
			}
		}

		protected DataColumn AddCol(string name, Type type)
		{
			return table.Columns.Add(name, type);
		}
	}
}
