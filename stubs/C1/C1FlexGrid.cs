// Stands in for the ComponentOne FlexGrid for WinForms (C1.Win.C1FlexGrid.C1FlexGrid): an owner-drawn grid on
// plain WinForms. It shows a DataTable, a DataView or an IListSource (bound), or its own cells (unbound: ColumnInfo,
// Rows.Count, AddItem); row indices count the fixed header rows (Rows.Fixed), so with one fixed row the data
// starts at row 1. It selects cells, rows, row ranges or ListBox-style marked rows, sorts on a header click,
// toggles check boxes and edits text in place, and draws row styles and cell images.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;

namespace C1.Win.C1FlexGrid
{
	public class C1FlexGrid : Control, ISupportInitialize
	{
		object source;
		internal DataView view;               // the rows shown: the bound view, or the default view of the own table
		DataTable own;                        // the cells of an unbound grid
		internal readonly List<Column> cols = new List<Column>();
		internal int fixedRows = 1, rowHeight, defColWidth = 90;
		readonly Dictionary<DataRow, RowState> states = new Dictionary<DataRow, RowState>();
		readonly Dictionary<int, RowState> fixedStates = new Dictionary<int, RowState>();
		int row = -1, col = -1, rowSel = -1, colSel = -1;   // cursor, and the other end of the selected range
		int topPos, leftPx, pageRows = 1, initCount, ownColNo;
		List<int> vis;                        // grid indices of the visible data rows; null = to be rebuilt
		Rectangle area;                       // where the cells are drawn
		bool redraw = true, dragging, firePending, pendSel;
		Column sortCol; string sortExpr;
		int oldRow, oldCol, pendRow, pendCol; CellRange oldRange, pendRange;
		readonly VScrollBar vsb = new VScrollBar { Visible = false };
		readonly HScrollBar hsb = new HScrollBar { Visible = false };
		CellEditor editor; int editRow, editCol;

		public C1FlexGrid()
		{
			SetStyle(ControlStyles.UserPaint | ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer
				| ControlStyles.ResizeRedraw | ControlStyles.Selectable, true);
			rowHeight = Font.Height + 5;
			Rows = new RowCollection(this);
			Cols = new ColumnCollection(this);
			Styles = new CellStyleCollection();
			vsb.ValueChanged += (s, e) => { if (topPos != vsb.Value) { EndEdit(true); topPos = vsb.Value; Invalidate(); } };
			hsb.ValueChanged += (s, e) => { if (leftPx != hsb.Value) { EndEdit(true); leftPx = hsb.Value; Invalidate(); } };
			Controls.Add(vsb);
			Controls.Add(hsb);
			Bind(null);
		}

		#region Properties
		public RowCollection Rows { get; }
		public ColumnCollection Cols { get; }
		public CellStyleCollection Styles { get; }
		public bool AllowEditing { get; set; } = true;
		public AllowSortingEnum AllowSorting { get; set; }
		/// <summary>
		/// This stub keeps the AllowDragging value but never reads it, so columns and rows cannot
		/// be dragged. The real grid lets the user drag them according to this setting.
		/// </summary>
		public AllowDraggingEnum AllowDragging { get; set; }
		/// <summary>
		/// This stub keeps the AllowResizing value but never reads it, so each column width changes
		/// only in code. The real grid lets the user resize columns and rows by dragging their
		/// edges.
		/// </summary>
		public AllowResizingEnum AllowResizing { get; set; }
		/// <summary>
		/// This stub keeps the AllowFiltering value but never reads it, so no filter buttons or
		/// filter editor appear. The real grid shows a column filter UI when this is true.
		/// </summary>
		public bool AllowFiltering { get; set; }
		/// <summary>
		/// This stub keeps the FocusRect value but never reads it, and OnPaint draws no focus
		/// rectangle around the cursor cell. The real grid draws one in the chosen style.
		/// </summary>
		public FocusRectEnum FocusRect { get; set; }
		public HighLightEnum HighLight { get; set; }
		public SelectionModeEnum SelectionMode { get; set; }
		public global::C1.Util.Localization.Language Language { get; set; }
		public bool ExtendLastCol { get; set; }
		public Util.BaseControls.BorderStyleEnum BorderStyle { get; set; }

		/// <summary>False holds back painting until it is set true again.</summary>
		public bool Redraw { get => redraw; set { redraw = value; if (value) Invalidate(); } }

		/// <summary>A DataTable, DataView or IListSource (whose list is one of those); null makes the grid unbound.</summary>
		public object DataSource { get => source; set => Bind(value); }

		/// <summary>"count,fixed,..,..,..,defaultWidth,Columns:i{Width:w;Name:"n";Caption:"c";}\t..." (unbound columns).</summary>
		public string ColumnInfo
		{
			// Here ColumnInfo can only be set. In the real grid it can also be read back as a
			// string.
			set
			{
				if (string.IsNullOrEmpty(value)) return;
				int p = value.IndexOf("Columns:", StringComparison.Ordinal);
				string[] head = (p < 0 ? value : value.Substring(0, p)).Split(',');
				// Of the comma-separated heading fields, this stub reads only the first (column
				// count) and the sixth (default width) and ignores the others.
				if (head.Length > 5 && int.TryParse(head[5], out int w)) defColWidth = w;
				if (int.TryParse(head[0], out int n)) SetColCount(n);
				if (p < 0) return;
				foreach (string spec in value.Substring(p + 8).Split('\t'))
				{
					int b = spec.IndexOf('{');
					if (b < 0 || !int.TryParse(spec.Substring(0, b), out int i) || i >= cols.Count) continue;
					// Only the Width, Name and Caption keys take effect here. The real grid also
					// applies other column keys found in ColumnInfo strings, such as DataType,
					// TextAlign and AllowSorting.
					foreach (var (key, val) in Pairs(spec.Substring(b + 1).TrimEnd('}')))
						switch (key)
						{
							case "Width": cols[i].Width = int.Parse(val); break;
							case "Name": cols[i].Name = val; break;
							case "Caption": cols[i].Caption = val; break;
						}
				}
			}
		}

		/// <summary>"Name{BackColor:..;ForeColor:..;Font:..;}\t...": creates or updates the named styles.</summary>
		public string StyleInfo
		{
			// Here StyleInfo can only be set. In the real grid it can also be read back.
			set
			{
				if (string.IsNullOrEmpty(value)) return;
				foreach (string spec in value.Split('\t', '\n'))
				{
					int b = spec.IndexOf('{');
					if (b <= 0) continue;
					string name = spec.Substring(0, b).Trim();
					CellStyle st = Styles[name] ?? Styles.Add(name);
					// Only BackColor, ForeColor and Font take effect here. The real grid also
					// applies other style elements, such as TextAlign, Border, Margins and
					// WordWrap.
					foreach (var (key, val) in Pairs(spec.Substring(b + 1).TrimEnd('}')))
						switch (key)
						{
							case "BackColor": st.BackColor = (Color)TypeDescriptor.GetConverter(typeof(Color)).ConvertFromInvariantString(val); break;
							case "ForeColor": st.ForeColor = (Color)TypeDescriptor.GetConverter(typeof(Color)).ConvertFromInvariantString(val); break;
							case "Font": st.Font = (Font)TypeDescriptor.GetConverter(typeof(Font)).ConvertFromInvariantString(val); break;
						}
				}
			}
		}

		static IEnumerable<(string, string)> Pairs(string body)
		{
			foreach (string kv in body.Split(';'))
			{
				int k = kv.IndexOf(':');
				if (k > 0) yield return (kv.Substring(0, k).Trim(), kv.Substring(k + 1).Trim().Trim('"'));
			}
		}

		/// <summary>The cursor row (-1: none).</summary>
		public int Row
		{
			get => row;
			set { Remember(); row = rowSel = value; if (col < 0 && cols.Count > 0) col = colSel = 0; ShowCell(row, col); Fire(false); }
		}

		public int Col
		{
			get => col;
			set { Remember(); col = colSel = value; ShowCell(row, col); Fire(false); }
		}

		/// <summary>The selected range; in the row modes it spans all columns.</summary>
		public CellRange Selection
		{
			get
			{
				bool rows = SelectionMode != SelectionModeEnum.Default;
				return new CellRange(Math.Min(row, rowSel), rows ? 0 : Math.Min(col, colSel),
					Math.Max(row, rowSel), rows ? cols.Count - 1 : Math.Max(col, colSel));
			}
		}

		/// <summary>Cell value (null for an empty cell); on the last fixed row, the column caption.</summary>
		public object this[int r, int c]
		{
			get
			{
				// Fixed rows other than the last hold no values in this stub, so reading them
				// gives null. The real grid keeps a value in every fixed cell.
				if (r < fixedRows) return r == fixedRows - 1 ? cols[c].Caption : null;
				return Value(DataRowAt(r), cols[c]);
			}
			set
			{
				// A write to a fixed row other than the last is dropped here, and a write to the
				// last fixed row only renames the caption. The real grid stores values in fixed
				// cells.
				if (r < fixedRows) { if (r == fixedRows - 1) cols[c].Caption = Convert.ToString(value); return; }
				DataRowAt(r)[cols[c].dc] = value ?? DBNull.Value;
			}
		}

		public object this[int r, string colName]
		{
			get => this[r, ColIndex(colName)];
			set => this[r, ColIndex(colName)] = value;
		}

		int ColIndex(string name) => Cols[name]?.Index ?? throw new ArgumentException("No column named " + name);
		#endregion

		#region Events
		public event RangeEventHandler AfterRowColChange;
		public event RangeEventHandler AfterSelChange;
		public event EventHandler SelChange;
		public event RowColEventHandler AfterEdit;

		protected virtual void OnAfterRowColChange(RangeEventArgs e) => AfterRowColChange?.Invoke(this, e);
		protected virtual void OnAfterSelChange(RangeEventArgs e) => AfterSelChange?.Invoke(this, e);
		protected virtual void OnSelChange(EventArgs e) => SelChange?.Invoke(this, e);
		protected virtual void OnAfterEdit(RowColEventArgs e) => AfterEdit?.Invoke(this, e);

		void Remember() { oldRow = row; oldCol = col; oldRange = Selection; }

		/// <summary>Raises the change events for what differs from the remembered cursor and range.</summary>
		void Fire(bool selChanged)
		{
			Invalidate();
			if (initCount > 0) return;
			if (oldRow != row || oldCol != col)
				OnAfterRowColChange(new RangeEventArgs(new CellRange(oldRow, oldCol, oldRow, oldCol), new CellRange(row, col, row, col)));
			CellRange now = Selection;
			if (selChanged || !now.Same(oldRange))
			{
				OnSelChange(EventArgs.Empty);
				OnAfterSelChange(new RangeEventArgs(oldRange, now));
			}
			if (firePending) { pendRow = row; pendCol = col; pendRange = Selection; }   // listeners know this state now
		}
		#endregion

		#region Data
		void Bind(object ds)
		{
			EndEdit(false);
			if (view != null) view.ListChanged -= OnListChanged;
			DataView v = Resolve(ds);
			source = ds;
			own = v == null ? new DataTable() : null;
			view = v ?? own.DefaultView;
			view.ListChanged += OnListChanged;
			states.Clear();
			cols.Clear();
			sortCol = null;
			if (own == null)
				foreach (DataColumn dc in view.Table.Columns) cols.Add(new Column(this, dc, dc.ColumnName, dc.Caption));
			topPos = leftPx = 0;
			Remember();
			row = rowSel = Rows.Count > fixedRows ? fixedRows : -1;
			col = colSel = cols.Count > 0 ? 0 : -1;
			Changed(true);
			Fire(ds != null);
		}

		static DataView Resolve(object ds)
		{
			switch (ds)
			{
				case null: return null;
				case DataView dv: return dv;
				case DataTable t: return t.DefaultView;
				case IListSource ls: return Resolve(ls.GetList());
				// Only a DataTable, a DataView or an IListSource whose list resolves to one of
				// them is accepted here, and anything else throws. The real grid also binds to
				// other list sources, such as an IList or IBindingList of objects.
				default: throw new ArgumentException("DataSource must be a DataTable, DataView or IListSource: " + ds.GetType());
			}
		}

		void OnListChanged(object sender, ListChangedEventArgs e)
		{
			var t = e.ListChangedType;
			if (own == null && (t == ListChangedType.PropertyDescriptorAdded || t == ListChangedType.PropertyDescriptorDeleted
				|| t == ListChangedType.PropertyDescriptorChanged))
			{
				var old = new List<Column>(cols);
				cols.Clear();
				foreach (DataColumn dc in view.Table.Columns)
					cols.Add(old.Find(c => c.dc == dc) ?? new Column(this, dc, dc.ColumnName, dc.Caption));
			}
			Changed(true);
			if (initCount == 0) FixCursor(t == ListChangedType.ItemDeleted || t == ListChangedType.Reset);
		}

		/// <summary>Keeps the cursor on existing cells after the data changed; the events follow once the change is over.</summary>
		void FixCursor(bool selChanged)
		{
			if (!firePending) { pendRow = row; pendCol = col; pendRange = Selection; }
			int n = Rows.Count;
			if (row >= n) row = n - 1;
			if (rowSel >= n) rowSel = n - 1;
			if (row < fixedRows) row = rowSel = n > fixedRows ? fixedRows : -1;
			if (rowSel < fixedRows) rowSel = row;
			if (col >= cols.Count) col = cols.Count - 1;
			if (col < 0 && cols.Count > 0) col = 0;
			colSel = Math.Min(Math.Max(colSel, col < 0 ? -1 : 0), cols.Count - 1);
			pendSel |= selChanged;
			if (firePending || !IsHandleCreated) return;
			firePending = true;
			BeginInvoke((Action)(() =>
			{
				firePending = false;
				if (IsDisposed) return;
				oldRow = pendRow; oldCol = pendCol; oldRange = pendRange;
				bool sel = pendSel;
				pendSel = false;
				Fire(sel);
			}));
		}

		internal DataRow DataRowAt(int r) => view[r - fixedRows].Row;

		static object Value(DataRow dr, Column c)
		{
			object v = dr[c.dc];
			return v == DBNull.Value ? null : v;
		}

		internal RowState State(int r, bool create)
		{
			RowState s;
			if (r < fixedRows)
			{
				if (!fixedStates.TryGetValue(r, out s) && create) fixedStates[r] = s = new RowState();
				return s;
			}
			DataRow dr = DataRowAt(r);
			if (!states.TryGetValue(dr, out s) && create) states[dr] = s = new RowState();
			return s;
		}

		internal bool IsRowSelected(int r)
		{
			if (r < fixedRows || r >= Rows.Count) return false;
			if (SelectionMode == SelectionModeEnum.ListBox) return State(r, false)?.Selected ?? false;
			return row >= fixedRows && r >= Math.Min(row, rowSel) && r <= Math.Max(row, rowSel);
		}

		/// <summary>Whether a selected row's cell in column c is selected (the row modes select every column).</summary>
		bool IsColSelected(int c) => SelectionMode != SelectionModeEnum.Default || (c >= Math.Min(col, colSel) && c <= Math.Max(col, colSel));

		int IndexOf(DataRow dr)
		{
			for (int i = 0; i < view.Count; i++) if (view[i].Row == dr) return i + fixedRows;
			return -1;
		}

		internal void SetColCount(int n)
		{
			if (own == null) Bind(null);
			while (cols.Count < n)
				cols.Add(new Column(this, own.Columns.Add("c" + ownColNo++, typeof(object)), "", ""));
			while (cols.Count > n)
			{
				Column c = cols[cols.Count - 1];
				if (c == sortCol) { own.DefaultView.Sort = ""; sortCol = null; }
				cols.Remove(c);
				own.Columns.Remove(c.dc);
			}
			Changed(false);
		}

		internal void SetRowCount(int n)
		{
			int target = Math.Max(0, n - fixedRows);
			while (view.Count > target) view[view.Count - 1].Delete();
			for (int k = view.Count; k < target; k++) view.Table.Rows.Add(view.Table.NewRow());
		}

		/// <summary>An unbound grid keeps its total row count, as the fixed rows are part of it.</summary>
		internal void SetFixed(int n)
		{
			int total = Rows.Count;
			fixedRows = n;
			fixedStates.Clear();
			if (own != null) SetRowCount(total);
			Changed(true);
			if (initCount == 0) FixCursor(true);
		}

		/// <summary>Adds a data row with the given cell values, in column order.</summary>
		public Row AddItem(params object[] items)
		{
			// Each argument fills one cell in this stub, so a single string goes whole into the
			// first column. The real grid's AddItem(string) splits such a string on its clip
			// separator (tab) across the columns.
			DataRow dr = view.Table.NewRow();
			for (int i = 0; i < items.Length && i < cols.Count; i++) dr[cols[i].dc] = items[i] ?? DBNull.Value;
			view.Table.Rows.Add(dr);
			int r = IndexOf(dr);
			return r < 0 ? null : Rows[r];
		}

		public void Sort(SortFlags flags, int col)
		{
			EndEdit(true);
			DataRow cur = row >= fixedRows && row < Rows.Count ? DataRowAt(row) : null;
			sortCol = cols[col];
			sortExpr = "[" + sortCol.dc.ColumnName.Replace("]", "\\]") + "]" + ((flags & SortFlags.Descending) != 0 ? " DESC" : "");
			view.Sort = sortExpr;
			if (cur == null) return;
			Remember();
			row = rowSel = IndexOf(cur);
			ShowCell(row, this.col);
			Fire(false);
		}

		public void SetCellImage(int r, int c, Image img)
		{
			RowState s = State(r, true);
			(s.Images ?? (s.Images = new Dictionary<Column, Image>()))[cols[c]] = img;
			Invalidate();
		}

		/// <summary>Moves the cursor (and the selection) to a cell; in ListBox mode only that row stays marked.</summary>
		public void Select(int r, int c)
		{
			Remember();
			row = rowSel = r;
			col = colSel = c;
			if (SelectionMode == SelectionModeEnum.ListBox)
			{
				UnmarkAll();
				if (r >= fixedRows && r < Rows.Count) State(r, true).Selected = true;
			}
			ShowCell(r, c);
			Fire(SelectionMode == SelectionModeEnum.ListBox);
		}

		void UnmarkAll() { foreach (RowState s in states.Values) s.Selected = false; }

		public virtual void BeginInit() => initCount++;

		public virtual void EndInit()
		{
			if (initCount > 0) initCount--;
			if (initCount > 0) return;
			Changed(true);
			FixCursor(true);
		}
		#endregion

		#region Layout and drawing
		internal void Changed(bool rows)
		{
			if (rows) vis = null;
			Invalidate();
		}

		void UpdateLayout()
		{
			if (vis == null)
			{
				vis = new List<int>();
				int n = Rows.Count;
				for (int i = fixedRows; i < n; i++) if (State(i, false)?.Visible ?? true) vis.Add(i);
			}
			int b = 1, hdr = fixedRows * rowHeight, totalW = 0;
			foreach (Column c in cols) if (c.Visible) totalW += c.Width;
			int w = Math.Max(0, ClientSize.Width - 2 * b), h = Math.Max(0, ClientSize.Height - 2 * b);
			bool needV = hdr + vis.Count * rowHeight > h;
			if (needV) w -= vsb.Width;
			bool needH = totalW > w;
			if (needH) h -= hsb.Height;
			if (!needV && hdr + vis.Count * rowHeight > h) { needV = true; w -= vsb.Width; }
			area = new Rectangle(b, b, Math.Max(0, w), Math.Max(0, h));
			pageRows = Math.Max(1, (h - hdr) / rowHeight);
			topPos = Math.Max(0, Math.Min(topPos, vis.Count - pageRows));
			leftPx = Math.Max(0, Math.Min(leftPx, totalW - w));
			vsb.Visible = needV;
			if (needV)
			{
				vsb.Bounds = new Rectangle(area.Right, b, vsb.Width, h);
				vsb.Maximum = Math.Max(0, vis.Count - 1);
				vsb.LargeChange = pageRows;
				vsb.Value = topPos;
			}
			hsb.Visible = needH;
			if (needH)
			{
				hsb.Bounds = new Rectangle(b, area.Bottom, w, hsb.Height);
				hsb.Maximum = Math.Max(0, totalW - 1);
				hsb.LargeChange = Math.Max(1, w);
				hsb.Value = leftPx;
			}
		}

		/// <summary>Visible columns with their index, x and display width; ExtendLastCol widens the last one to the edge.</summary>
		List<(Column c, int i, int x, int w)> ColumnLayout()
		{
			var list = new List<(Column, int, int, int)>();
			int x = area.Left - leftPx, last = cols.FindLastIndex(c => c.Visible);
			for (int i = 0; i <= last; i++)
			{
				Column c = cols[i];
				if (!c.Visible) continue;
				int w = c.Width;
				if (i == last && ExtendLastCol) w = Math.Max(w, area.Right - x);
				list.Add((c, i, x, w));
				x += w;
			}
			return list;
		}

		int RowY(int r)
		{
			if (r < fixedRows) return area.Top + r * rowHeight;
			int p = vis.BinarySearch(r);
			return p < 0 ? int.MinValue : area.Top + (fixedRows + p - topPos) * rowHeight;
		}

		Rectangle CellRect(int r, int c)
		{
			UpdateLayout();
			int y = RowY(r);
			foreach (var (_, i, x, w) in ColumnLayout())
				if (i == c && y != int.MinValue) return Rectangle.Intersect(new Rectangle(x, y, w, rowHeight), area);
			return Rectangle.Empty;
		}

		protected override void OnPaint(PaintEventArgs e)
		{
			if (!redraw) return;
			UpdateLayout();
			Graphics g = e.Graphics;
			g.FillRectangle(SystemBrushes.AppWorkspace, ClientRectangle);
			var layout = ColumnLayout();
			g.SetClip(area);
			for (int r = 0; r < fixedRows; r++) DrawRow(g, r, -1, layout);
			g.SetClip(Rectangle.FromLTRB(area.Left, area.Top + fixedRows * rowHeight, area.Right, area.Bottom));
			for (int p = topPos; p < vis.Count && p < topPos + pageRows + 1; p++) DrawRow(g, vis[p], p, layout);
			g.ResetClip();
			var outer = new Rectangle(0, 0, ClientSize.Width, ClientSize.Height);
			if (BorderStyle == Util.BaseControls.BorderStyleEnum.Light3D) ControlPaint.DrawBorder3D(g, outer, Border3DStyle.SunkenOuter);
			else ControlPaint.DrawBorder(g, outer, SystemColors.ControlDark, ButtonBorderStyle.Solid);
		}

		void DrawRow(Graphics g, int r, int pos, List<(Column c, int i, int x, int w)> layout)
		{
			int y = RowY(r);
			bool fixedRow = r < fixedRows;
			RowState st = State(r, false);
			CellStyle rs = st?.Style, bs = fixedRow ? Styles["Fixed"] : Styles["Normal"];
			Color back0 = bs.BackColor, fore0 = bs.ForeColor;
			if (!fixedRow && pos % 2 == 1 && !Styles["Alternate"].BackColor.IsEmpty) back0 = Styles["Alternate"].BackColor;
			if (rs != null && !rs.BackColor.IsEmpty) back0 = rs.BackColor;
			if (rs != null && !rs.ForeColor.IsEmpty) fore0 = rs.ForeColor;
			Font font = rs?.Font ?? bs.Font ?? Font;
			CellBorder bd = rs != null && rs.Border.set ? rs.Border : bs.Border;
			bool selRow = !fixedRow && HighLight != HighLightEnum.Never && IsRowSelected(r);
			DataRow dr = fixedRow ? null : DataRowAt(r);
			foreach (var (c, i, x, w) in layout)
			{
				var rc = new Rectangle(x, y, w, rowHeight);
				if (rc.Right < area.Left || rc.Left > area.Right) continue;
				Color back = back0, fore = fore0;
				if (selRow && IsColSelected(i))
				{
					back = Styles["Highlight"].BackColor;
					fore = Styles["Highlight"].ForeColor;
				}
				using (var br = new SolidBrush(back)) g.FillRectangle(br, rc);
				if (bd.Style != BorderStyleEnum.None)
					using (var pen = new Pen(bd.Color))
					{
						g.DrawLine(pen, rc.Right - 1, rc.Top, rc.Right - 1, rc.Bottom - 1);
						g.DrawLine(pen, rc.Left, rc.Bottom - 1, rc.Right - 1, rc.Bottom - 1);
					}
				Rectangle tr = Rectangle.Inflate(rc, -3, 0);
				Image img = null;
				if (st?.Images != null && st.Images.TryGetValue(c, out img) && img != null)
				{
					int s = rowHeight - 2;
					g.DrawImage(img, new Rectangle(tr.Left, rc.Top + 1, s, s));
					tr = Rectangle.FromLTRB(tr.Left + s + 2, tr.Top, tr.Right, tr.Bottom);
				}
				object v = fixedRow ? (r == fixedRows - 1 ? c.Caption : null) : Value(dr, c);
				if (!fixedRow && (v is bool || c.dc.DataType == typeof(bool)))
				{
					ControlPaint.DrawCheckBox(g, new Rectangle(rc.Left + (rc.Width - 13) / 2, rc.Top + (rc.Height - 13) / 2, 13, 13),
						v is bool on && on ? ButtonState.Checked | ButtonState.Flat : ButtonState.Flat);
					continue;
				}
				bool num = v is int || v is long || v is short || v is double || v is decimal || v is float;
				if (fixedRow && c == sortCol && view.Sort == sortExpr)
				{
					int mx = tr.Right - 6, my = rc.Top + rc.Height / 2;
					Point[] tri = sortExpr.EndsWith(" DESC")
						? new[] { new Point(mx - 4, my - 2), new Point(mx + 4, my - 2), new Point(mx, my + 3) }
						: new[] { new Point(mx - 4, my + 2), new Point(mx + 4, my + 2), new Point(mx, my - 3) };
					g.FillPolygon(SystemBrushes.ControlDarkDark, tri);
					tr.Width -= 12;
				}
				TextRenderer.DrawText(g, Convert.ToString(v, CultureInfo.CurrentCulture), font, tr, fore,
					TextFormatFlags.VerticalCenter | TextFormatFlags.SingleLine | TextFormatFlags.EndEllipsis | TextFormatFlags.NoPrefix
					| (num ? TextFormatFlags.Right : TextFormatFlags.Left));
			}
		}

		/// <summary>Scrolls so that the cell is in view.</summary>
		void ShowCell(int r, int c)
		{
			UpdateLayout();
			int p = r < fixedRows ? -1 : vis.BinarySearch(r);
			if (p >= 0)
			{
				if (p < topPos) SetTop(p);
				else if (p >= topPos + pageRows) SetTop(p - pageRows + 1);
			}
			if (c < 0 || c >= cols.Count || !cols[c].Visible) return;
			int x = 0;
			for (int i = 0; i < c; i++) if (cols[i].Visible) x += cols[i].Width;
			if (x < leftPx) leftPx = x;
			else if (x + cols[c].Width > leftPx + area.Width) leftPx = Math.Max(0, x + cols[c].Width - area.Width);
			if (hsb.Visible) hsb.Value = Math.Min(leftPx, hsb.Maximum);
			Invalidate();
		}

		void SetTop(int p)
		{
			p = Math.Max(0, Math.Min(p, vis.Count - pageRows));
			if (p == topPos) return;
			topPos = p;
			if (vsb.Visible) vsb.Value = p;
			Invalidate();
		}

		public void AutoSizeCols()
		{
			using (var bmp = new Bitmap(1, 1))
			using (Graphics g = Graphics.FromImage(bmp))
				foreach (Column c in cols)
				{
					if (!c.Visible) continue;
					int w = TextRenderer.MeasureText(g, c.Caption ?? "", Font).Width + 12;
					for (int r = fixedRows; r < Rows.Count; r++)
					{
						object v = this[r, c.Index];
						RowState st = State(r, false);
						int cw = v is bool ? 16 : TextRenderer.MeasureText(g, Convert.ToString(v, CultureInfo.CurrentCulture), st?.Style?.Font ?? Font).Width;
						if (st?.Images != null && st.Images.ContainsKey(c)) cw += rowHeight;
						w = Math.Max(w, cw + 8);
					}
					c.width = w;
				}
			Changed(false);
		}

		/// <summary>Sets the row height to fit the tallest font in use.</summary>
		public void AutoSizeRows()
		{
			// This stub sets one height for every row, taken from the tallest font among the
			// styles. The real AutoSizeRows sizes each row to fit its own contents.
			int h = Font.Height;
			foreach (CellStyle s in Styles.All) if (s.Font != null) h = Math.Max(h, s.Font.Height);
			rowHeight = h + 5;
			Changed(false);
		}

		public HitTestInfo HitTest(int x, int y)
		{
			UpdateLayout();
			if (!area.Contains(x, y)) return new HitTestInfo(-1, -1);
			int c = -1, slot = (y - area.Top) / rowHeight, r;
			foreach (var (_, i, cx, w) in ColumnLayout()) if (x >= cx && x < cx + w) c = i;
			if (slot < fixedRows) r = slot;
			else
			{
				int p = topPos + slot - fixedRows;
				r = p < vis.Count ? vis[p] : -1;
			}
			return new HitTestInfo(r, c);
		}
		#endregion

		#region User input
		/// <summary>Moves cursor and selection as a click or key does; Shift extends, Control toggles a ListBox mark.</summary>
		void UserSelect(int r, int c, Keys mods)
		{
			Remember();
			bool listBox = SelectionMode == SelectionModeEnum.ListBox;
			bool shift = (mods & Keys.Shift) != 0 && SelectionMode != SelectionModeEnum.Row && row >= fixedRows;
			if (shift) { rowSel = r; colSel = c; }
			else { row = rowSel = r; col = colSel = c; }
			if (listBox)
			{
				if ((mods & Keys.Control) != 0 && !shift)
				{
					RowState s = State(r, true);
					s.Selected = !s.Selected;
				}
				else
				{
					UnmarkAll();
					for (int i = Math.Min(row, rowSel); i <= Math.Max(row, rowSel); i++)
						if (State(i, false)?.Visible ?? true) State(i, true).Selected = true;
				}
			}
			ShowCell(rowSel, colSel);
			Fire(listBox);
		}

		bool CanEdit(int r, int c) => AllowEditing && r >= fixedRows && r < Rows.Count && c >= 0 && c < cols.Count
			&& cols[c].AllowEditing && !cols[c].dc.ReadOnly;

		bool IsBoolCell(int r, int c) => cols[c].dc.DataType == typeof(bool) || this[r, c] is bool;

		void Toggle(int r, int c)
		{
			this[r, c] = !(this[r, c] is bool on && on);
			OnAfterEdit(new RowColEventArgs(r, c));
		}

		protected override void OnMouseDown(MouseEventArgs e)
		{
			base.OnMouseDown(e);
			EndEdit(true);
			if (!Focused) Focus();
			HitTestInfo ht = HitTest(e.X, e.Y);
			if (ht.Row < 0 || ht.Column < 0) return;
			if (ht.Row < fixedRows)
			{
				Column c = cols[ht.Column];
				if (e.Button == MouseButtons.Left && AllowSorting != AllowSortingEnum.None && c.AllowSorting)
					Sort(c == sortCol && view.Sort == sortExpr && !sortExpr.EndsWith(" DESC") ? SortFlags.Descending : SortFlags.Ascending, ht.Column);
				return;
			}
			if (e.Button == MouseButtons.Right && IsRowSelected(ht.Row)) return;   // keeps the selection for a context menu
			UserSelect(ht.Row, ht.Column, ModifierKeys);
			dragging = e.Button == MouseButtons.Left;
			if (e.Button == MouseButtons.Left && CanEdit(ht.Row, ht.Column) && IsBoolCell(ht.Row, ht.Column)) Toggle(ht.Row, ht.Column);
		}

		protected override void OnMouseMove(MouseEventArgs e)
		{
			base.OnMouseMove(e);
			if (!dragging || SelectionMode == SelectionModeEnum.Row || e.Button != MouseButtons.Left) return;
			HitTestInfo ht = HitTest(e.X, e.Y);
			if (ht.Row >= fixedRows && ht.Column >= 0 && (ht.Row != rowSel || ht.Column != colSel)) UserSelect(ht.Row, ht.Column, Keys.Shift);
		}

		protected override void OnMouseUp(MouseEventArgs e)
		{
			base.OnMouseUp(e);
			dragging = false;
		}

		protected override void OnDoubleClick(EventArgs e)
		{
			base.OnDoubleClick(e);
			HitTestInfo ht = HitTest(PointToClient(MousePosition).X, PointToClient(MousePosition).Y);
			if (CanEdit(ht.Row, ht.Column) && !IsBoolCell(ht.Row, ht.Column)) BeginEdit(ht.Row, ht.Column, null);
		}

		protected override void OnMouseWheel(MouseEventArgs e)
		{
			base.OnMouseWheel(e);
			EndEdit(true);
			UpdateLayout();
			SetTop(topPos - e.Delta / 120 * 3);
		}

		protected override bool IsInputKey(Keys keyData)
		{
			switch (keyData & Keys.KeyCode)
			{
				case Keys.Up: case Keys.Down: case Keys.Left: case Keys.Right:
				case Keys.PageUp: case Keys.PageDown: case Keys.Home: case Keys.End: return true;
			}
			return base.IsInputKey(keyData);
		}

		protected override void OnKeyDown(KeyEventArgs e)
		{
			base.OnKeyDown(e);
			if (e.Handled || Rows.Count <= fixedRows || cols.Count == 0) return;
			UpdateLayout();
			int p = Math.Max(0, vis.BinarySearch(rowSel)), c = Math.Max(0, colSel);
			switch (e.KeyCode)
			{
				case Keys.Up: p--; break;
				case Keys.Down: p++; break;
				case Keys.PageUp: p -= pageRows; break;
				case Keys.PageDown: p += pageRows; break;
				case Keys.Home: p = 0; break;
				case Keys.End: p = vis.Count - 1; break;
				case Keys.Left: do c--; while (c > 0 && !cols[c].Visible); break;
				case Keys.Right: do c++; while (c < cols.Count - 1 && !cols[c].Visible); break;
				case Keys.Space:
					if (CanEdit(row, col) && IsBoolCell(row, col)) Toggle(row, col);
					e.Handled = true;
					return;
				case Keys.F2: BeginEdit(row, col, null); return;
				default: return;
			}
			if (vis.Count == 0) return;
			c = Math.Max(0, Math.Min(c, cols.Count - 1));
			UserSelect(vis[Math.Max(0, Math.Min(p, vis.Count - 1))], c, e.Modifiers & Keys.Shift);
			e.Handled = true;
		}

		protected override void OnKeyPress(KeyPressEventArgs e)
		{
			base.OnKeyPress(e);
			if (!e.Handled && !char.IsControl(e.KeyChar) && e.KeyChar != ' ' && CanEdit(row, col) && !IsBoolCell(row, col))
			{
				BeginEdit(row, col, e.KeyChar.ToString());
				e.Handled = true;
			}
		}

		class CellEditor : TextBox
		{
			protected override bool IsInputKey(Keys keyData) => keyData == Keys.Enter || keyData == Keys.Escape || base.IsInputKey(keyData);
		}

		void BeginEdit(int r, int c, string text)
		{
			if (!CanEdit(r, c) || IsBoolCell(r, c)) return;
			ShowCell(r, c);
			Rectangle rc = CellRect(r, c);
			if (rc.IsEmpty) return;
			if (editor == null)
			{
				editor = new CellEditor { BorderStyle = System.Windows.Forms.BorderStyle.None, Visible = false };
				editor.KeyDown += (s, e) =>
				{
					if (e.KeyCode != Keys.Enter && e.KeyCode != Keys.Escape) return;
					e.Handled = e.SuppressKeyPress = true;
					EndEdit(e.KeyCode == Keys.Enter);
				};
				editor.LostFocus += (s, e) => EndEdit(true);
				Controls.Add(editor);
			}
			editRow = r;
			editCol = c;
			editor.Bounds = Rectangle.Inflate(rc, -1, -1);
			editor.Font = Font;
			editor.Text = text ?? Convert.ToString(this[r, c], CultureInfo.CurrentCulture);
			editor.Visible = true;
			editor.Focus();
			if (text == null) editor.SelectAll(); else editor.SelectionStart = editor.Text.Length;
		}

		/// <summary>Ends in-place editing; a commit stores the text converted to the column's type (a bad value is dropped).</summary>
		void EndEdit(bool commit)
		{
			if (editor == null || !editor.Visible) return;
			bool refocus = editor.Focused;   // not when the editor lost the focus to another control
			editor.Visible = false;
			if (commit && editRow < Rows.Count)
			{
				DataColumn dc = cols[editCol].dc;
				string text = editor.Text;
				try
				{
					object v = text;
					if (text.Length == 0 && dc.AllowDBNull && dc.DataType != typeof(string)) v = null;
					else if (dc.DataType != typeof(object) && dc.DataType != typeof(string))
						v = Convert.ChangeType(text, dc.DataType, CultureInfo.CurrentCulture);
					this[editRow, editCol] = v;
					OnAfterEdit(new RowColEventArgs(editRow, editCol));
				}
				catch (FormatException) { }
				catch (InvalidCastException) { }
				catch (OverflowException) { }
			}
			if (refocus) Focus();
		}
		#endregion
	}
}
