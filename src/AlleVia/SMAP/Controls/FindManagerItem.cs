/*
 * Shows a search text box, a find button, a next-group button and two option check boxes on one
 * panel hosted as a ribbon item. Find tells a new search from a repeated one by comparing the
 * query and options with the last search and the last result count, and raises FindFirst or
 * FindNext to match. FindDocumentsInDB is the static search a FindFirst handler can run. A SQL
 * LIKE narrows the candidates and a regex then checks them exactly. Categories whose branch (from
 * GetCatBranch) matches add all their documents.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using AlleVia.Common;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Base.DB;
using AlleVia.SMAP.Document;
using DevComponents.DotNetBar;

namespace AlleVia.SMAP.Controls
{
	/// <summary>
	/// The ribbon search box. Enter (or the find button) raises FindFirst for a new query and FindNext
	/// for the same query again; the "next group" button raises FindNext with SkipGroup.
	/// </summary>
	public class FindManagerItem : BaseItem
	{
		public class FindEventArgs : EventArgs
		{
			public string Query { get; set; }
			public bool WholeWord { get; set; }
			public bool CaseSensitive { get; set; }
			public bool SkipGroup { get; set; }
			/// <summary>Set by the FindFirst handler: the number of documents found.</summary>
			public int ResultsFound { get; set; }
		}

		public delegate void FindEventHandler(object sender, FindEventArgs e);

		public event FindEventHandler FindFirst;
		public event FindEventHandler FindNext;
		public event EventHandler LostFocus;
		public event EventHandler GotFocus;

		/// <summary>Branch of a category as the program shows it; lets a search match category names.</summary>
		public static Func<int, string> GetCatBranch;

		readonly TextBox txtQuery = new TextBox { Bounds = new Rectangle(0, 1, 124, 20) };
		readonly CheckBox chkWhole = new CheckBox { Location = new Point(0, 25), AutoSize = true };
		readonly CheckBox chkCase = new CheckBox { AutoSize = true };
		readonly Panel panel = new Panel { Size = new Size(196, 48), BackColor = Color.Transparent };
		readonly ToolTip tips = new ToolTip();
		/// <summary>
		/// lastKey and found persist between presses; a count of zero or less makes the next press
		/// run FindFirst again, even for the same query.
		/// </summary>
		string lastKey;
		int found;

		public FindManagerItem()
		{
			var lrs = Singleton<LRS>.Instance;
			chkWhole.Text = lrs["AlleVia.SMAP.Controls", "FindManager.chkWhole", "Whole word"];
			chkCase.Text = lrs["AlleVia.SMAP.Controls", "FindManager.chkCase", "Aa"];
			var btnFind = new Button { Text = ">", Bounds = new Rectangle(126, 0, 32, 22), Padding = Padding.Empty };
			var btnGroup = new Button { Text = ">>", Bounds = new Rectangle(160, 0, 36, 22), Padding = Padding.Empty };
			tips.SetToolTip(btnFind, lrs["AlleVia.SMAP.Controls", "FindManager.btnFind", "Find / find next"]);
			tips.SetToolTip(chkCase, lrs["AlleVia.SMAP.Controls", "FindManager.chkCase.Tooltip", "Match case"]);
			tips.SetToolTip(btnGroup, lrs["AlleVia.SMAP.Controls", "FindManager.btnGroup", "Find in the next category"]);
			panel.Controls.AddRange(new Control[] { txtQuery, btnFind, btnGroup, chkWhole, chkCase });
			panel.Layout += (s, e) => chkCase.Location = new Point(chkWhole.Right + 6, 25);
			btnFind.Click += (s, e) => Find(false);
			btnGroup.Click += (s, e) => Find(true);
			txtQuery.KeyDown += (s, e) => { if (e.KeyCode == Keys.Enter) { e.SuppressKeyPress = true; Find(false); } };
			txtQuery.GotFocus += (s, e) => GotFocus?.Invoke(this, EventArgs.Empty);
			txtQuery.LostFocus += (s, e) => LostFocus?.Invoke(this, EventArgs.Empty);
		}

		public override string Text { get => txtQuery.Text; set => txtQuery.Text = value; }

		protected override ToolStripItem CreateView(bool inMenu) =>
			inMenu ? base.CreateView(true) : new ToolStripControlHost(panel) { AutoSize = false, Size = panel.Size };

		void Find(bool skipGroup)
		{
			string q = txtQuery.Text.Trim();
			if (q.Length == 0) return;
			// The options are part of the key, so "bolt" searched again with "Whole word" newly
			// checked counts as a new query ("bolt\nTrueFalse" against "bolt\nFalseFalse").
			string key = q + "\n" + chkWhole.Checked + chkCase.Checked;
			var e = new FindEventArgs { Query = q, WholeWord = chkWhole.Checked, CaseSensitive = chkCase.Checked, SkipGroup = skipGroup };
			Cursor.Current = Cursors.WaitCursor;
			if (key != lastKey || found <= 0)
			{
				FindFirst?.Invoke(this, e);
				lastKey = key;
				// ResultsFound stays 0 when no handler sets it, so the box turns pink and the next
				// press searches afresh.
				found = e.ResultsFound;
				// the box turns pink when nothing was found; its tool tip tells the count
				txtQuery.BackColor = found > 0 ? SystemColors.Window : Color.MistyRose;
				tips.SetToolTip(txtQuery, found > 0 ? string.Format(Singleton<LRS>.Instance["AlleVia.SMAP.Controls", "FindManager.Found", "{0} found"], found)
					: Singleton<LRS>.Instance["AlleVia.SMAP.Controls", "FindManager.NotFound", "Not found"]);
			}
			else
				FindNext?.Invoke(this, e);
			Cursor.Current = Cursors.Default;
		}

		/// <summary>
		/// Documents of the categories whose part name, file name, property value (own or of the
		/// category) or category branch (through GetCatBranch) contains the query; each with the key
		/// id_cat * 10000000000 + category version.
		/// </summary>
		public static Dictionary<DBDocument, long> FindDocumentsInDB(string query, bool wholeWord, bool caseSens)
		{
			var result = new Dictionary<DBDocument, long>();
			if (string.IsNullOrEmpty(query)) return result;
			string pat = Regex.Escape(query);
			// Lookarounds instead of \b also work when the query itself begins or ends with a
			// non-word character, as in "M8-".
			if (wholeWord) pat = @"(?<!\w)" + pat + @"(?!\w)";
			var rx = new Regex(pat, caseSens ? RegexOptions.None : RegexOptions.IgnoreCase);
			// Backslash, % and _ are escaped so they match literally, and the query is wrapped for
			// a contains-match: "50%" becomes "%50\%%".
			string like = "%" + query.Replace("\\", "\\\\").Replace("%", "\\%").Replace("_", "\\_") + "%";

			// candidates by a case-insensitive LIKE, checked exactly below
			var ids = new HashSet<int>();
			const string cat = "documents d WHERE d.id_cat IS NOT NULL AND ";
			// The third column marks file path rows (1), whose text is narrowed to the file name
			// before the regex check; the regex also applies the case and whole-word options that
			// LIKE cannot.
			var t = BaseDB.Select("SELECT d.id_doc, d.partname, 0 FROM " + cat + "d.partname LIKE @p0 " +
				"UNION ALL SELECT d.id_doc, d.filepath, 1 FROM " + cat + "d.filepath LIKE @p0 " +
				"UNION ALL SELECT d.id_doc, v.value, 0 FROM docpropvalues v JOIN " + cat + "d.id_doc=v.id_doc AND v.value LIKE @p0 " +
				"UNION ALL SELECT d.id_doc, v.value, 0 FROM catpropvalues v JOIN " + cat + "d.id_cat=v.id_cat AND v.value LIKE @p0", like);
			foreach (DataRow r in t.Rows)
			{
				string s = r[1] as string ?? "";
				// A path that matched only through a folder name is dropped here.
				if (Convert.ToInt32(r[2]) == 1) s = FileServer.GetFileName(s);   // the file name only
				if (rx.IsMatch(s)) ids.Add(Convert.ToInt32(r[0]));
			}
			var cats = new List<int>();
			// Without GetCatBranch, no category is matched by its branch; with it, every
			// category's branch is tested in memory.
			if (GetCatBranch != null)
				foreach (DataRow r in BaseDB.Select("SELECT id_cat FROM categories").Rows)
				{
					int id = Convert.ToInt32(r[0]);
					if (rx.IsMatch(GetCatBranch(id) ?? "")) cats.Add(id);
				}
			if (ids.Count == 0 && cats.Count == 0) return result;

			// FIND_IN_SET takes the comma-joined id lists; a document is returned if it matched
			// itself or its category did, and an empty list matches nothing.
			foreach (DataRow r in BaseDB.Select("SELECT d.*, c.version AS cat_version FROM documents d JOIN categories c ON c.id_cat=d.id_cat " +
				"WHERE FIND_IN_SET(d.id_doc, @p0) OR FIND_IN_SET(d.id_cat, @p1) ORDER BY c.branch, c.version, d.partname, d.id_doc",
				string.Join(",", ids), string.Join(",", cats)).Rows)
			{
				var d = new DBDocument();
				d.Fill(r);
				// Example: id_cat 12 with version 3 gives 120000000003, so the keys sort by
				// category and then by version.
				result[d] = d.ID_Cat * 10000000000L + Convert.ToInt64(r["cat_version"]);
			}
			return result;
		}
	}
}
