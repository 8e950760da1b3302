using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Base.DB;
using AlleVia.SMAP.Document;

namespace AlleVia.SMAP.Controls
{
	/// <summary>Ids of the checked categories.</summary>
	public class CheckedCatIDList : CatListID
	{
		public IEnumerable<int> GetIDs() => this;
	}

	/// <summary>
	/// The category tree of a CatDictReport: a node per level of the categories' branches ('\'
	/// separated); how the categories (versions) sharing a branch are shown follows VersionBranchesMode.
	/// The tree is rebuilt whenever the report changes, keeping the expanded and the selected nodes.
	/// Selecting a node raises CatNodeSelected, and for a node without children EndCategorySelected.
	/// </summary>
	public class CatViewer : TreeView
	{
		/// <summary>How the categories of one branch (its versions) are shown; the order of the values matters.</summary>
		public enum VersionBranchesModeEnum
		{
			/// <summary>One node per branch; a branch of several versions gets a node per version below it.</summary>
			Standard,
			/// <summary>Every category is a node of its own (several versions: the version is added to the name).</summary>
			noBranches,
			/// <summary>Every branch gets a node per version below it.</summary>
			allBranchVersions,
			/// <summary>One node per branch standing for all its versions.</summary>
			noBranchVersions,
		}

		public delegate void CatNodeEventHandler(CatNode cnode);

		public event CatNodeEventHandler CatNodeSelected;
		public event CatNodeEventHandler EndCategorySelected;
		/// <summary>Raised after the user checked or unchecked a node.</summary>
		public event EventHandler AnyCheckedChanged;

		CatDictReport report;
		VersionBranchesModeEnum mode;
		bool checking, editing;
		List<string> state;   // expanded paths, "S|" + the selected path, "I|" + the selected category

		public CatViewer()
		{
			HideSelection = false;
			LabelEdit = true;
		}

		/// <summary>Node keys (upper-case FullPath) to nodes.</summary>
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Hashtable NodesHT { get; } = new Hashtable();

		/// <summary>File (in the settings folder) that keeps the expanded nodes between sessions.</summary>
		public string SaveFileName { get; set; }

		/// <summary>Id of nodes that are no category (branch levels).</summary>
		protected virtual int InnerNodeID => 0;

		public CatDictReport Datasource_NEW
		{
			get => report;
			set
			{
				if (report != null) report.ReportDataChanged -= OnReportChanged;
				report = value;
				if (report != null) report.ReportDataChanged += OnReportChanged;
				Rebuild();
			}
		}

		public VersionBranchesModeEnum VersionBranchesMode
		{
			get => mode;
			set { if (mode != value) { mode = value; if (report != null) Rebuild(); } }
		}

		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public new CatNode SelectedNode { get => base.SelectedNode as CatNode; set => base.SelectedNode = value; }

		void OnReportChanged(object sender, EventArgs e)
		{
			if (IsDisposed) return;
			if (InvokeRequired) BeginInvoke((Action)Rebuild);
			else Rebuild();
		}

		#region building
		void Rebuild()
		{
			var keep = Nodes.Count > 0 ? CaptureState() : state ?? LoadState();
			BeginUpdate();
			base.SelectedNode = null;   // Mono keeps a cleared node selected
			Nodes.Clear();
			NodesHT.Clear();
			if (report != null)
			{
				var rows = report.CatTable.OrderBy(r => r.Branch, StringComparer.OrdinalIgnoreCase).ThenBy(r => r.Version).ThenBy(r => r.id_cat);
				foreach (var g in rows.GroupBy(r => r.Branch.Trim('\\'), StringComparer.OrdinalIgnoreCase))
					AddBranch(g.Key.Split(new[] { '\\' }, StringSplitOptions.RemoveEmptyEntries), g.ToList());
			}
			RestoreState(keep);
			EndUpdate();
		}

		void AddBranch(string[] levels, List<repTable.CatRow> cats)
		{
			if (levels.Length == 0) levels = new[] { "" };
			TreeNodeCollection parent = Nodes;
			var path = new List<CatNode>();
			for (int i = 0; i < levels.Length - 1; i++)
			{
				var n = parent.Cast<CatNode>().FirstOrDefault(c => c.Nodes.Count > 0 && c.ID == InnerNodeID && string.Equals(c.Text, levels[i], StringComparison.OrdinalIgnoreCase))
					?? Add(parent, new CatNode(levels[i]) { ID = InnerNodeID, Specification = levels[i] });
				path.Add(n);
				parent = n.Nodes;
			}
			string name = levels[levels.Length - 1];
			var last = cats[cats.Count - 1];
			if (mode == VersionBranchesModeEnum.noBranchVersions || cats.Count == 1 && mode != VersionBranchesModeEnum.allBranchVersions)
				Add(parent, Leaf(name, last, cats));
			else if (mode == VersionBranchesModeEnum.noBranches)
				foreach (var c in cats) Add(parent, Leaf(name + " (" + c.Version + ")", c, new List<repTable.CatRow> { c }));
			else
			{
				var b = Add(parent, new CatNode(name) { ID = InnerNodeID, Specification = last.Specification, nPartVersion = last.Version, DocCount = cats.Sum(c => c.DocCount) });
				foreach (var c in cats)
				{
					var v = Leaf(name, c, new List<repTable.CatRow> { c });
					v.IsVersionNode = true;
					v.Text = VersionText(v);
					Add(b.Nodes, v);
				}
			}
			foreach (var n in path) n.DocCount += cats.Sum(c => c.DocCount);
		}

		CatNode Leaf(string text, repTable.CatRow c, List<repTable.CatRow> cats) => new CatNode(text)
		{
			ID = c.id_cat, Ids = cats.Select(r => r.id_cat).ToArray(), Specification = c.Specification,
			nPartVersion = c.Version, DocCount = cats.Sum(r => r.DocCount)
		};

		static string VersionText(CatNode n) => n.Specification + " (" + n.nPartVersion + ")";

		CatNode Add(TreeNodeCollection parent, CatNode n)
		{
			parent.Add(n);
			NodesHT[n.FullPath.ToUpper()] = n;
			return n;
		}
		#endregion

		#region expansion and selection state
		List<string> CaptureState()
		{
			var s = NodesHT.Values.Cast<CatNode>().Where(n => n.IsExpanded).Select(n => n.FullPath.ToUpper()).ToList();
			if (SelectedNode != null) s.Add("S|" + SelectedNode.FullPath.ToUpper());
			if (SelectedNode?.ID > 0) s.Add("I|" + SelectedNode.ID);
			return s;
		}

		void RestoreState(List<string> s)
		{
			if (s == null) return;
			foreach (string k in s.Where(k => k.Length < 2 || k[1] != '|')) (NodesHT[k] as CatNode)?.Expand();
			// the selected node again; for a category, the end node that now holds it
			string sel = s.FirstOrDefault(k => k.StartsWith("S|"))?.Substring(2), id = s.FirstOrDefault(k => k.StartsWith("I|"))?.Substring(2);
			var n = sel != null ? NodesHT[sel] as CatNode : null;
			if ((n == null || n.Nodes.Count > 0) && int.TryParse(id, out int cat))
				n = NodesHT.Values.Cast<CatNode>().FirstOrDefault(c => c.Nodes.Count == 0 && c.Ids.Contains(cat)) ?? n;
			if (n != null) { SelectedNode = n; n.EnsureVisible(); }
		}

		string StateFile => string.IsNullOrEmpty(SaveFileName) ? null : Path.Combine(Settings.SettingsFolder, SaveFileName);

		List<string> LoadState()
		{
			try { return StateFile != null && File.Exists(StateFile) ? File.ReadAllLines(StateFile).ToList() : null; }
			catch (IOException) { return null; }
		}

		/// <summary>Stores the expanded and the selected nodes (in SaveFileName, restored when the tree is built next).</summary>
		public void SaveExpansion()
		{
			state = CaptureState();
			try { if (StateFile != null) File.WriteAllLines(StateFile, state); }
			catch (IOException) { }
			catch (UnauthorizedAccessException) { }
		}
		#endregion

		/// <summary>Selects the end node of category cat (of version ver when several nodes hold it); null when there is none.</summary>
		public CatNode SelectNode(int cat, int ver)
		{
			var found = NodesHT.Values.Cast<CatNode>().Where(n => n.Nodes.Count == 0 && n.Ids.Contains(cat))
				.OrderBy(n => n.nPartVersion == ver ? 0 : 1).FirstOrDefault();
			if (found != null)
			{
				SelectedNode = found;
				found.EnsureVisible();
			}
			return found;
		}

		public void ExpandSelectedNode(bool expandSubnodes)
		{
			if (SelectedNode == null) return;
			if (expandSubnodes) SelectedNode.ExpandAll();
			else SelectedNode.Expand();
		}

		public void CollapseSelectedNode(bool collapseSubnodes) { SelectedNode?.Collapse(!collapseSubnodes); }

		#region renaming a version
		/// <summary>Starts editing the name (specification) of the selected version node.</summary>
		public void EditSelectedCategory()
		{
			var n = SelectedNode;
			if (n == null || !n.IsVersionNode || n.ID <= 0) return;
			editing = true;
			n.Text = n.Specification;
			n.BeginEdit();
		}

		protected override void OnBeforeLabelEdit(NodeLabelEditEventArgs e)
		{
			if (!editing) e.CancelEdit = true;
			base.OnBeforeLabelEdit(e);
		}

		/// <summary>A new name is written to the category's specification in the catalogue.</summary>
		protected override void OnAfterLabelEdit(NodeLabelEditEventArgs e)
		{
			base.OnAfterLabelEdit(e);
			editing = false;
			var n = e.Node as CatNode;
			if (n == null) return;
			string name = e.Label?.Trim();
			if (!string.IsNullOrEmpty(name) && name != n.Specification)
			{
				BaseDB.Execute("UPDATE categories SET specification=@p1 WHERE id_cat=@p0", n.ID, name);
				n.Specification = name;
				var row = report?.CatTable.FindByid_cat(n.ID);
				if (row != null) row.Specification = name;
				var cat = report?.DataSource?[n.ID];
				if (cat != null) cat.Specification = name;
			}
			e.CancelEdit = true;
			n.Text = VersionText(n);
			BeginInvoke((Action)(() => n.Text = VersionText(n)));
		}
		#endregion

		#region selection and check boxes
		protected override void OnAfterSelect(TreeViewEventArgs e)
		{
			base.OnAfterSelect(e);
			if (!(e.Node is CatNode n)) return;
			CatNodeSelected?.Invoke(n);
			if (n.Nodes.Count == 0) EndCategorySelected?.Invoke(n);
		}

		protected override void OnAfterCheck(TreeViewEventArgs e)
		{
			base.OnAfterCheck(e);
			if (checking) return;
			checking = true;
			foreach (var n in Below(e.Node)) n.Checked = e.Node.Checked;
			checking = false;
			AnyCheckedChanged?.Invoke(this, EventArgs.Empty);
		}

		static IEnumerable<TreeNode> Below(TreeNode n)
		{
			foreach (TreeNode c in n.Nodes)
			{
				yield return c;
				foreach (var d in Below(c)) yield return d;
			}
		}

		[Browsable(false)]
		public bool AnyNodeChecked => NodesHT.Values.Cast<CatNode>().Any(n => n.Checked);

		/// <summary>The categories of the checked end nodes.</summary>
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public CheckedCatIDList CheckedCatIDs
		{
			get
			{
				var l = new CheckedCatIDList();
				foreach (CatNode n in NodesHT.Values)
					if (n.Checked && n.Nodes.Count == 0) l.AddRange(n.Ids.Where(id => !l.Contains(id)));
				return l;
			}
		}
		#endregion

		protected override void Dispose(bool disposing)
		{
			if (disposing && report != null) report.ReportDataChanged -= OnReportChanged;
			base.Dispose(disposing);
		}
	}
}
