// Stands in for the ComponentOne FlexGrid helper types (C1.Win.C1FlexGrid): rows, columns, styles, ranges,
// event arguments and enums, as far as the program uses them. The grid itself is in C1FlexGrid.cs.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Drawing;

namespace C1.Win.C1FlexGrid
{
	public enum AllowDraggingEnum { None }
	public enum AllowResizingEnum { None }
	public enum AllowSortingEnum { SingleColumn, None }
	public enum AllowFiltering { ByValue }
	public enum FocusRectEnum { None }
	public enum HighLightEnum { Always, Never }
	public enum SelectionModeEnum { Default, Row, RowRange, ListBox }
	public enum BorderStyleEnum { Flat, None, Single }
	[Flags] public enum SortFlags { Ascending = 1, Descending = 2 }

	public struct CellRange
	{
		public int r1, c1, r2, c2;
		public CellRange(int r1, int c1, int r2, int c2) { this.r1 = r1; this.c1 = c1; this.r2 = r2; this.c2 = c2; }
		internal bool Same(CellRange o) => r1 == o.r1 && c1 == o.c1 && r2 == o.r2 && c2 == o.c2;
	}

	public class RangeEventArgs : EventArgs
	{
		public RangeEventArgs(CellRange oldRange, CellRange newRange) { OldRange = oldRange; NewRange = newRange; }
		public CellRange OldRange { get; }
		public CellRange NewRange { get; }
	}
	public delegate void RangeEventHandler(object sender, RangeEventArgs e);

	public class RowColEventArgs : EventArgs
	{
		public RowColEventArgs(int row, int col) { Row = row; Col = col; }
		public int Row { get; }
		public int Col { get; }
	}
	public delegate void RowColEventHandler(object sender, RowColEventArgs e);

	public class HitTestInfo
	{
		internal HitTestInfo(int row, int col) { Row = row; Column = col; }
		public int Row { get; }
		public int Column { get; }
	}

	public class CellBorder
	{
		BorderStyleEnum style = BorderStyleEnum.Flat;
		Color color = Color.FromArgb(0xD4, 0xD4, 0xD4);
		internal bool set;   // a row style's border replaces the grid's only once it was given
		public BorderStyleEnum Style { get => style; set { style = value; set = true; } }
		public Color Color { get => color; set { color = value; set = true; } }
	}

	/// <summary>A named look; empty colours and a null font inherit from the grid's base style.</summary>
	public class CellStyle
	{
		internal CellStyle(string name) { Name = name; }
		public string Name { get; }
		public Color BackColor { get; set; }
		public Color ForeColor { get; set; }
		public Font Font { get; set; }
		public CellBorder Border { get; } = new CellBorder();
	}

	public class CellStyleCollection
	{
		readonly Dictionary<string, CellStyle> styles = new Dictionary<string, CellStyle>(StringComparer.OrdinalIgnoreCase);
		internal CellStyleCollection()
		{
			Set(Add("Normal"), SystemColors.Window, SystemColors.WindowText);
			Add("Alternate");
			Set(Add("Fixed"), SystemColors.Control, SystemColors.ControlText).Border.Color = SystemColors.ControlDark;
			Set(Add("Highlight"), SystemColors.Highlight, SystemColors.HighlightText);
		}
		static CellStyle Set(CellStyle s, Color back, Color fore) { s.BackColor = back; s.ForeColor = fore; return s; }
		internal IEnumerable<CellStyle> All => styles.Values;

		/// <summary>The named style, or null when there is none.</summary>
		public CellStyle this[string name] => styles.TryGetValue(name, out var s) ? s : null;

		public CellStyle Add(string name) => styles[name] = new CellStyle(name);
	}

	public class Column
	{
		readonly C1FlexGrid grid;
		internal readonly DataColumn dc;   // where the cells live (the bound column, or one of the grid's own)
		internal int width = -1;
		bool visible = true;
		string caption;
		internal Column(C1FlexGrid grid, DataColumn dc, string name, string caption) { this.grid = grid; this.dc = dc; Name = name; this.caption = caption; }

		public string Name { get; set; }
		public string Caption { get => caption; set { caption = value; grid.Invalidate(); } }
		public int Index => grid.cols.IndexOf(this);
		public int Width { get => width < 0 ? grid.defColWidth : width; set { width = value; grid.Changed(false); } }
		public bool Visible { get => visible; set { visible = value; grid.Changed(false); } }
		public bool AllowEditing { get; set; } = true;
		public bool AllowSorting { get; set; } = true;
		public bool AllowResizing { get; set; } = true;
		public AllowFiltering AllowFiltering { get; set; }
	}

	public class ColumnCollection : IEnumerable<Column>
	{
		readonly C1FlexGrid grid;
		internal ColumnCollection(C1FlexGrid grid) { this.grid = grid; }

		/// <summary>Setting the count turns a bound grid into an unbound one with that many empty columns.</summary>
		public int Count { get => grid.cols.Count; set => grid.SetColCount(value); }
		public Column this[int index] => grid.cols[index];
		/// <summary>The column of that name (an exact match first, else ignoring case), or null.</summary>
		public Column this[string name] => grid.cols.Find(c => c.Name == name) ?? grid.cols.Find(c => string.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase));
		public bool Contains(string name) => this[name] != null;
		public IEnumerator<Column> GetEnumerator() => ((IEnumerable<Column>)grid.cols.ToArray()).GetEnumerator();
		IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
	}

	/// <summary>A view of one grid row; index 0 .. Rows.Fixed-1 are the fixed (header) rows.</summary>
	public class Row
	{
		readonly C1FlexGrid grid;
		internal Row(C1FlexGrid grid, int index) { this.grid = grid; Index = index; }

		public int Index { get; }
		public object this[int col] { get => grid[Index, col]; set => grid[Index, col] = value; }
		public object this[string col] { get => grid[Index, col]; set => grid[Index, col] = value; }

		/// <summary>ListBox mode: the row's own mark. Other modes: whether the row lies in the selected range.</summary>
		public bool Selected
		{
			get => grid.IsRowSelected(Index);
			set { if (Index >= grid.fixedRows) { grid.State(Index, true).Selected = value; grid.Invalidate(); } }
		}
		public bool Visible
		{
			get => grid.State(Index, false)?.Visible ?? true;
			set { grid.State(Index, true).Visible = value; grid.Changed(true); }
		}
		public CellStyle Style
		{
			get => grid.State(Index, false)?.Style;
			set { grid.State(Index, true).Style = value; grid.Invalidate(); }
		}
	}

	public class RowCollection : IEnumerable<Row>
	{
		readonly C1FlexGrid grid;
		internal RowCollection(C1FlexGrid grid) { this.grid = grid; }

		/// <summary>Fixed rows plus data rows.</summary>
		public int Count { get => grid.fixedRows + grid.view.Count; set => grid.SetRowCount(value); }
		public int Fixed { get => grid.fixedRows; set => grid.SetFixed(value); }
		public int DefaultSize { get => grid.rowHeight; set { grid.rowHeight = value; grid.Changed(false); } }
		public Row this[int index] => new Row(grid, index);
		/// <summary>Removes a data row from the grid's data (the bound table's row is deleted).</summary>
		public void Remove(int index) => grid.DataRowAt(index).Delete();
		public IEnumerator<Row> GetEnumerator() { for (int i = 0; i < Count; i++) yield return this[i]; }
		IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
	}

	/// <summary>What the grid keeps per row beyond the data: marks, style, visibility and cell images.</summary>
	class RowState
	{
		public bool Selected, Visible = true;
		public CellStyle Style;
		public Dictionary<Column, Image> Images;
	}
}
