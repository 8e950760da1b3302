using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using AlleVia.Common;
using AlleVia.Common.Streams;
using AlleVia.SMAP.Document;
using C1.Win.C1FlexGrid;

namespace AlleVia.SMAP.Controls
{
	/// <summary>A grid that shows a report.</summary>
	public interface I_ReportViewer
	{
		BaseReport DataSource { get; }
	}

	/// <summary>
	/// A grid bound to a report (or a table): it binds the report's table again whenever the report
	/// changes. Rows are identified by the IDColumnName column; Ctrl+C copies the selected rows.
	/// Has a named style per property class (PROP_CLASS name) for rows of properties.
	/// </summary>
	public class ReportGrid : C1FlexGrid
	{
		static readonly Dictionary<PROP_CLASS, Color> classColors = new Dictionary<PROP_CLASS, Color>
		{
			{ PROP_CLASS.type_of_none, SystemColors.Window }, { PROP_CLASS.INPUT, Color.LightYellow },
			{ PROP_CLASS.INPUT_USER, Color.Honeydew }, { PROP_CLASS.OUTPUT, Color.AliceBlue },
			{ PROP_CLASS.ATTRIBUTE, Color.Lavender }, { PROP_CLASS.FILE_PROPERTY, Color.MistyRose },
			{ PROP_CLASS.CAD_PROPERTY, Color.Linen }, { PROP_CLASS.CUSTOM_PROPERTY, Color.Beige },
		};

		BaseReport report;
		object source;

		public ReportGrid()
		{
			foreach (var p in classColors)
			{
				CellStyle s = Styles.Add(p.Key.ToString());
				s.BackColor = p.Value;
				s.ForeColor = SystemColors.WindowText;
			}
		}

		/// <summary>Column that holds a row's ID (SelectedIDs); null: the first column.</summary>
		public string IDColumnName { get; set; }
		/// <summary>Columns never shown.</summary>
		public StringCollection HideColumns { get; set; } = new StringCollection();
		/// <summary>True: the columns share the grid's width.</summary>
		public bool ExtendAllCollsIfLast { get; set; }

		/// <summary>A report (followed when it changes), a DataTable or a DataView.</summary>
		public new object DataSource
		{
			get => source;
			set
			{
				source = value;
				if (report != null) report.ReportDataChanged -= OnReportDataChanged;
				report = value as BaseReport;
				if (report != null) report.ReportDataChanged += OnReportDataChanged;
				Rebind(value);
			}
		}

		protected BaseReport Report => report;

		/// <summary>The table the grid shows.</summary>
		protected DataTable BoundTable => base.DataSource as DataTable ?? (base.DataSource as DataView)?.Table;

		void OnReportDataChanged(object sender, EventArgs e)
		{
			if (IsDisposed) return;
			if (InvokeRequired) BeginInvoke((Action)Rebind);
			else Rebind();
		}

		/// <summary>Binds the current table of the data source (also after Cols.Count made the grid unbound) again (keeping the selected rows) and sets the columns up.</summary>
		public void Rebind()
		{
			int[] sel = Rows.Count > Rows.Fixed && Cols.Count > 0 ? SelectedIDs : new int[0];
			Rebind(source);
			if (sel.Length > 0) SelectedIDs = sel;
		}

		void Rebind(object source)
		{
			Redraw = false;
			base.DataSource = source is TableReport_NEW t ? t.Table : source;
			SetGrid_NEW();
			Redraw = true;
		}

		/// <summary>Sets the bound columns up; called after each binding.</summary>
		protected virtual void SetGrid_NEW()
		{
			foreach (Column c in Cols)
				if (HideColumns?.Contains(c.Name) == true) c.Visible = false;
			var shown = Cols.Where(c => c.Visible).ToList();
			if (ExtendAllCollsIfLast && shown.Count > 0)
				foreach (Column c in shown) c.Width = Math.Max(20, (ClientSize.Width - 4) / shown.Count);
		}

		int IDCol => IDColumnName != null && Cols.Contains(IDColumnName) ? Cols[IDColumnName].Index : 0;

		/// <summary>ID of a data row (0 when it has none).</summary>
		protected int RowID(int r) => Cols.Count > 0 && int.TryParse(Convert.ToString(this[r, IDCol]), out int id) ? id : 0;

		/// <summary>IDs of the selected (and shown) rows; setting selects exactly the rows of these IDs.</summary>
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public int[] SelectedIDs
		{
			get
			{
				var ids = new List<int>();
				for (int r = Rows.Fixed; r < Rows.Count; r++)
					if (Rows[r].Selected && Rows[r].Visible) ids.Add(RowID(r));
				return ids.ToArray();
			}
			set
			{
				var set = new HashSet<int>(value ?? new int[0]);
				var rows = Enumerable.Range(Rows.Fixed, Math.Max(0, Rows.Count - Rows.Fixed)).Where(r => set.Contains(RowID(r))).ToList();
				if (rows.Count > 0 && !rows.Contains(Row)) Select(rows[0], Math.Max(0, Col));
				if (SelectionMode == SelectionModeEnum.ListBox)
					for (int r = Rows.Fixed; r < Rows.Count; r++) Rows[r].Selected = rows.Contains(r);
			}
		}

		/// <summary>Whether the column of the bound table is copied with the rows.</summary>
		protected virtual bool IsExportColumn(DataColumn dCol) => Cols.Contains(dCol.ColumnName) && Cols[dCol.ColumnName].Visible;

		/// <summary>Copies the selected rows (export columns, with a caption line) to the clipboard as tab-separated text.</summary>
		protected override void OnKeyDown(KeyEventArgs e)
		{
			if (e.Control && e.KeyCode == Keys.C)
			{
				var cols = BoundTable?.Columns.Cast<DataColumn>().Where(IsExportColumn).ToList();
				if (cols != null && cols.Count > 0)
				{
					var sb = new StringBuilder(string.Join("\t", cols.Select(c => Cols.Contains(c.ColumnName) ? Cols[c.ColumnName].Caption : c.Caption))).Append("\r\n");
					for (int r = Rows.Fixed; r < Rows.Count; r++)
						if (Rows[r].Selected && Rows[r].Visible)
							sb.Append(string.Join("\t", cols.Select(c => Convert.ToString(this[r, c.ColumnName])))).Append("\r\n");
					Clipboard.SetText(sb.ToString());
				}
				e.Handled = true;
			}
			base.OnKeyDown(e);
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing && report != null) report.ReportDataChanged -= OnReportDataChanged;
			base.Dispose(disposing);
		}
	}

	/// <summary>
	/// The document grid over a DocGroupReport: the ID column and the property columns of
	/// HidePropClasses are hidden; a double click on a selected row calls OnSelectedDoubleClick.
	/// </summary>
	public class DocumentListView : ReportGrid, I_ReportViewer
	{
		/// <summary>True: the columns are set up from the report's column types (captions, property classes).</summary>
		protected bool overrideColType;

		/// <summary>Columns (name prefixes) whose place is fixed; this grid moves no columns.</summary>
		public List<string> NonMovableColumns { get; } = new List<string>();
		/// <summary>Property classes whose columns are hidden.</summary>
		public PROP_CLASS[] HidePropClasses { get; set; } = new PROP_CLASS[0];
		/// <summary>Columns copied with the rows even when hidden.</summary>
		public string[] ExtraExportableColumns { get; set; } = new string[0];

		public DocGroupReport DataSource_NEW
		{
			get => Report as DocGroupReport;
			set => DataSource = value;
		}

		BaseReport I_ReportViewer.DataSource => Report;

		protected override void SetGrid_NEW()
		{
			if (overrideColType && BoundTable != null)
				foreach (DataColumn dc in BoundTable.Columns)
				{
					Column c = Cols[dc.ColumnName];
					if (c == null) continue;
					c.Caption = dc.Caption;
					if (dc.ColumnName == IDColumnName || dc.ExtendedProperties["smap_type"] is PROP_CLASS pc && HidePropClasses.Contains(pc))
						c.Visible = false;
				}
			else if (IDColumnName != null && Cols.Contains(IDColumnName))
				Cols[IDColumnName].Visible = false;
			foreach (var a in AttribCaptions)
				if (Cols[a.Key] is Column c && c.Caption == a.Key) c.Caption = Singleton<LRS>.Instance["AlleVia.SMAP.Controls", a.Key, a.Value];
			base.SetGrid_NEW();
		}

		static readonly Dictionary<string, string> AttribCaptions = new Dictionary<string, string>
		{
			{ "DOC_partname", "Part name" }, { "DOC_filepath", "File path" }, { "DOC_type", "Type" },
		};

		protected override bool IsExportColumn(DataColumn dCol) => base.IsExportColumn(dCol) || ExtraExportableColumns.Contains(dCol.ColumnName);

		/// <summary>ID of the cursor row (0 when it is no data row).</summary>
		[Browsable(false)]
		public int SelectedID
		{
			get => Row >= Rows.Fixed && Row < Rows.Count && IDColumnName != null && Cols.Contains(IDColumnName) ? RowID(Row) : 0;
		}

		/// <summary>Selects the row of the first of these IDs the grid shows and returns that ID (0: none shown).</summary>
		public int SelectDoc(int[] ids)
		{
			foreach (int id in ids)
				for (int r = Rows.Fixed; r < Rows.Count; r++)
					if (Rows[r].Visible && RowID(r) == id)
					{
						Select(r, Math.Max(0, Col));
						return id;
					}
			return 0;
		}

		public void Sort(string colName, SortFlags flags)
		{
			Column c = Cols[colName];
			if (c != null) Sort(flags, c.Index);
		}

		protected override void OnDoubleClick(EventArgs e)
		{
			base.OnDoubleClick(e);
			Point p = PointToClient(MousePosition);
			HitTestInfo ht = HitTest(p.X, p.Y);
			if (ht.Row >= Rows.Fixed && Rows[ht.Row].Selected) OnSelectedDoubleClick(e);
		}

		/// <summary>A selected row was double-clicked.</summary>
		protected virtual void OnSelectedDoubleClick(EventArgs e) { }
	}
}
