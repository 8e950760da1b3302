using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using AlleVia.Common;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Base.Cad;
using AlleVia.SMAP.Controls;
using AlleVia.SMAP.Document;

namespace AlleVia.SMAP.PartEditor
{
	public delegate void ProgressEventHandler(object sender, ProgressEventArgs e);

	public class ProgressState
	{
		public string Text;
		public int Current;
	}

	/// <summary>Progress of a job: State[0] the whole job (Current 0..5), State[1] the item (Current its number).</summary>
	public class ProgressEventArgs : EventArgs
	{
		public ProgressEventArgs(params ProgressState[] state) { State = state; }
		public ProgressState[] State { get; }
	}

	/// <summary>
	/// Edits the file properties (and material) of several parts at once in a table, one row a part, and
	/// writes the changes to the part files and, read back from them, to the catalogue.
	/// </summary>
	public class MultiEdit
	{
		const int Steps = 5;
		const string NS = "AlleVia.SMAP.PartEditor", IdCol = "#id", PartCol = "#part", MaterialCol = "#material", MaterialProp = "Material";
		DataTable table;
		readonly Dictionary<int, DBDocument> docs = new Dictionary<int, DBDocument>();
		CheckState readOnly = CheckState.Indeterminate;

		public Form OwnerForm { get; set; }
		public Icon Icon { get; set; }
		/// <summary>Owner of the messages Update shows (the progress window).</summary>
		public Form DialogParent { get; set; }

		public event ProgressEventHandler ProgressChanged;

		/// <summary>
		/// Shows the custom file properties of the grid's documents (selectedOnly: of its selected rows) whose
		/// file exists; withMaterial adds the material (the CAD material, else the custom property
		/// "Material"). readOnly is the start state of the read-only choice (Indeterminate: each file keeps
		/// its attribute). Returns the documents to write (changed rows; all when the attribute is to be
		/// set), null when cancelled.
		/// </summary>
		public MultiDocArray RunEditor(Control grid, bool selectedOnly, bool withMaterial, CheckState readOnly)
		{
			var lrs = Singleton<LRS>.Instance;
			object source = (grid as I_ReportViewer)?.DataSource?.DataSource;
			var list = selectedOnly
				? ((ReportGrid)grid).SelectedIDs.Select(id => ((I_DocEnumerable)source)[id])
				: ((IEnumerable)source).Cast<DictionaryEntry>().Select(e => e.Value);
			table = new DataTable();
			docs.Clear();
			table.PrimaryKey = new[] { table.Columns.Add(IdCol, typeof(int)) };
			table.Columns.Add(PartCol).Caption = lrs[NS, "colPart", "Part"];
			if (withMaterial) table.Columns.Add(MaterialCol).Caption = lrs[NS, "colMaterial", "Material"];
			foreach (var d in list.OfType<DBDocument>().Where(d => d.FileExists() && !docs.ContainsKey(d.ID)))
			{
				docs[d.ID] = d;
				var r = table.Rows.Add(d.ID, d.PartName);
				var props = CadServer.CADMan.GetFileProperties(d.FilePath);
				if (withMaterial)
				{
					string m = CadServer.CADMan.GetMaterial(d.FilePath);
					r[MaterialCol] = string.IsNullOrWhiteSpace(m) && props.TryGetValue(MaterialProp, out string c) ? c : m;
					props.Remove(MaterialProp);
				}
				foreach (var p in props)
				{
					if (!table.Columns.Contains(p.Key)) table.Columns.Add(p.Key);
					r[p.Key] = p.Value;
				}
			}
			table.AcceptChanges();

			var view = new DataGridView { Name = "grid", Dock = DockStyle.Fill, AutoGenerateColumns = false, AllowUserToAddRows = false, AllowUserToDeleteRows = false };
			foreach (DataColumn c in table.Columns)
				if (c.ColumnName != IdCol)
					view.Columns.Add(new DataGridViewTextBoxColumn { DataPropertyName = c.ColumnName, HeaderText = c.Caption, ReadOnly = c.ColumnName == PartCol });
			view.DataSource = table;
			var chk = new CheckBox { Text = lrs[NS, "chkReadOnly", "Read-only"], ThreeState = true, CheckState = readOnly, AutoSize = true };
			var ok = new Button { Text = lrs[NS, "btnOK", "OK"], DialogResult = DialogResult.OK };
			var cancel = new Button { Text = lrs[NS, "btnCancel", "Cancel"], DialogResult = DialogResult.Cancel };
			var bottom = new FlowLayoutPanel { Dock = DockStyle.Bottom, FlowDirection = FlowDirection.RightToLeft, AutoSize = true };
			bottom.Controls.AddRange(new Control[] { cancel, ok, chk });
			using (var f = new Form { Text = lrs[NS, "frmMultiEdit.Text", "Edit file properties"], Width = 720, Height = 420, StartPosition = FormStartPosition.CenterParent,
				ShowInTaskbar = false, AcceptButton = ok, CancelButton = cancel })
			{
				if (Icon != null) f.Icon = Icon;
				f.Controls.Add(view);
				f.Controls.Add(bottom);
				if (f.ShowDialog(OwnerForm) != DialogResult.OK) return null;
				view.EndEdit();
			}
			this.readOnly = chk.CheckState;
			var arr = new MultiDocArray();
			foreach (DataRow r in table.Rows)
				if (this.readOnly != CheckState.Indeterminate || table.Columns.Cast<DataColumn>().Any(c => Changed(r, c)))
					arr.InnerAdd(docs[(int)r[IdCol]]);
			return arr;
		}

		static bool Changed(DataRow r, DataColumn c) => Convert.ToString(r[c, DataRowVersion.Original]) != Convert.ToString(r[c, DataRowVersion.Current]);

		/// <summary>
		/// Writes the edited values of the documents to their files: changed custom file properties; the
		/// material when it differs from the value before editing (materials, by file) to the CAD material
		/// and to a custom property "Material" the file has; and the read-only attribute. The catalogue is
		/// then updated from each file. A failure is logged and shown, and the next document follows.
		/// </summary>
		public void Update(MultiDocArray arr, Dictionary<string, string> materials)
		{
			int n = Math.Max(1, arr.Count), i = 0;
			foreach (DictionaryEntry e in arr)
			{
				var doc = (DBDocument)e.Value;
				string file = doc.FilePath;
				ProgressChanged?.Invoke(this, new ProgressEventArgs(new ProgressState { Text = doc.PartName, Current = i * Steps / n }, new ProgressState { Text = file, Current = ++i }));
				DataRow r = table.Rows.Find(doc.ID);
				if (r == null) continue;
				try
				{
					var props = table.Columns.Cast<DataColumn>().Where(c => !c.ColumnName.StartsWith("#") && Changed(r, c))
						.ToDictionary(c => c.ColumnName, c => Convert.ToString(r[c]));
					bool ro = FileServer.IsReadOnly(file);
					if (ro) FileServer.ClearReadOnly(file);
					try
					{
						if (table.Columns.Contains(MaterialCol))
						{
							string m = Convert.ToString(r[MaterialCol]);
							materials.TryGetValue(file, out string old);
							if (m != (old ?? ""))
							{
								CadServer.CADMan.SetMaterial(file, m);
								if (CadServer.CADMan.GetFileProperties(file).ContainsKey(MaterialProp)) props[MaterialProp] = m;
							}
						}
						if (props.Count > 0) CadServer.CADMan.SetFileProperties(file, props);
					}
					finally
					{
						if (readOnly == CheckState.Checked || readOnly == CheckState.Indeterminate && ro) FileServer.SetReadOnly(file);
					}
					var cat = new Category();
					bool changed = false;
					cat.ReadSmapInfo(file, ref changed, false, false);
					cat.Synchronize(ref changed);
				}
				catch (Exception ex)
				{
					PartEditorApp.Fail(DialogParent, file, ex);
				}
			}
			ProgressChanged?.Invoke(this, new ProgressEventArgs(new ProgressState { Text = "", Current = Steps }, new ProgressState { Text = "", Current = i }));
		}
	}
}
