using System;
using System.Collections;
using System.ComponentModel;
using System.Data;

namespace AlleVia.SMAP.Document
{
	/// <summary>
	/// A component that turns its DataSource into a table for grids and trees. It rebuilds the table
	/// when the source tells a change (DBDocArray/CatDict.DataChanged) and then raises ReportDataChanged.
	/// Between BeginInit and EndInit nothing is built.
	/// </summary>
	public abstract class BaseReport : Component, ISupportInitialize
	{
		object dataSource;
		protected bool Initializing { get; private set; }

		protected BaseReport() { }
		protected BaseReport(IContainer container) { container?.Add(this); }

		/// <summary>Raised after the table was rebuilt or changed.</summary>
		public event EventHandler ReportDataChanged;

		[DefaultValue(null)]
		public object DataSource
		{
			get => dataSource;
			set
			{
				Listen(dataSource, false);
				dataSource = value;
				Listen(value, true);
				Rebind();
			}
		}

		void Listen(object source, bool on)
		{
			EventHandler h = OnSourceChanged;
			if (source is DBDocArray a) { if (on) a.DataChanged += h; else a.DataChanged -= h; }
			else if (source is CatDict c) { if (on) c.DataChanged += h; else c.DataChanged -= h; }
		}

		protected virtual void OnSourceChanged(object sender, EventArgs e) { Rebind(); }

		public abstract void Rebind();

		protected void OnReportDataChanged() { ReportDataChanged?.Invoke(this, EventArgs.Empty); }

		public void BeginInit() { Initializing = true; }
		public void EndInit() { Initializing = false; Rebind(); }

		protected override void Dispose(bool disposing)
		{
			if (disposing) Listen(dataSource, false);
			base.Dispose(disposing);
		}
	}

	/// <summary>A report whose result is one DataTable; grids bind it directly (IListSource gives its DefaultView).</summary>
	public abstract class TableReport_NEW : BaseReport, IListSource
	{
		protected TableReport_NEW() { }
		protected TableReport_NEW(IContainer container) : base(container) { }

		[Browsable(false)]
		public abstract DataTable Table { get; }

		bool IListSource.ContainsListCollection => false;
		IList IListSource.GetList() => Table.DefaultView;
	}

	/// <summary>A report over a DataTable given as DataSource (the priority names).</summary>
	public class TableReport : TableReport_NEW
	{
		DataTable table = new DataTable();

		public override DataTable Table => table;
		public DataTable Data => table;

		public override void Rebind()
		{
			if (Initializing) return;
			table = DataSource as DataTable ?? new DataTable();
			OnReportDataChanged();
		}
	}
}
