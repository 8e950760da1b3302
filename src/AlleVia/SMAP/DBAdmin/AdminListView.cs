/*
 * Sets up a read-only document grid with list-box row selection, no focus rectangle, borderless
 * cells and lavender alternate rows. It puts a document-type icon into each data row, and reloads
 * the icons whenever the grid's visibility changes or the grid is rebuilt through SetGrid_NEW. The
 * IsSelected column is kept out of exports.
 */
using C1.Win.C1FlexGrid;
using AlleVia.SMAP.Controls;
using System;
using System.Data;

namespace AlleVia.SMAP.DBAdmin
{
	public class AdminListView : DocumentListView
	{

		public AdminListView()
			: base()
		{
			this.overrideColType = true;
			this.IDColumnName = "id_doc";
			this.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle;
			this.ExtendLastCol = true;
			this.FocusRect = FocusRectEnum.None;
			this.SelectionMode = SelectionModeEnum.ListBox;
			this.Styles["Normal"].Border.Style = BorderStyleEnum.None;
			this.Styles["Alternate"].Border.Style = BorderStyleEnum.None;
			this.Styles["Alternate"].BackColor = System.Drawing.Color.Lavender;

			this.NonMovableColumns.Add("DOC_");
            this.AllowEditing = false;
		}

		protected override void OnVisibleChanged(EventArgs e)
		{
			base.OnVisibleChanged(e);
			this.Redraw = false;
			loadIcons();
			this.Redraw = true;
		}

		public void loadIcons()
		{
			int F = 0;
			ctrIconStorage storage = new ctrIconStorage();
			if (this.Cols.Contains("DOC_partname")) F = this.Cols["DOC_partname"].Index;
			// When both columns exist, DOC_filepath wins over DOC_partname because it is checked
			// second; with neither column, icons go into column 0.
			if (this.Cols.Contains("DOC_filepath")) F = this.Cols["DOC_filepath"].Index;
			try
			{
				// Row 0 is the fixed header, so data rows start at 1; any exception, such as a
				// missing DOC_type column, stops the loop silently and leaves the later rows
				// without icons.
				for (int i = 1; i <= this.Rows.Count - 1; i++)
				{
					this.SetCellImage(i, F, storage.GetDocTypeIcon(Convert.ToString(this[i, "DOC_type"])));
				}
			}
			catch (Exception)
			{
			}
		}



		protected override void SetGrid_NEW()
		{
			loadIcons();

			base.SetGrid_NEW();
		}

		protected override bool IsExportColumn(DataColumn dCol)
		{
			return base.IsExportColumn(dCol) && dCol.ColumnName != "IsSelected";
		}

	}
}
