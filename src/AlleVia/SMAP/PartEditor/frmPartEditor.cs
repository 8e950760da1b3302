/*
 * Shows a PartDef's category, path, variant count and material in a top table, and its Props table
 * in a grid bound directly to it. Cell edits therefore change the PartDef's rows at once, while
 * the text fields are written back only when OK closes the form. Changing the variant count
 * resizes the PartDef's value columns and rebuilds the grid. When a path function is given, the
 * path box follows the branch box until the user types into it, and OK with an empty category or
 * path keeps the form open.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Linq;
using System.Windows.Forms;
using AlleVia.Common;
using AlleVia.SMAP.Base.Cad;

namespace AlleVia.SMAP.PartEditor
{
	/// <summary>
	/// Edits a PartDef: category (branch, specification, version), file or folder, number of variants,
	/// material and the property table. OK writes the fields back into the PartDef.
	/// </summary>
	internal class frmPartEditor : Form
	{
		const string NS = "AlleVia.SMAP.PartEditor";
		readonly PartDef def;
		/// <summary>
		/// May be null, as Edit passes; the path then never follows the branch.
		/// </summary>
		readonly Func<string, string> pathOfBranch;
		readonly TextBox txtBranch = new TextBox { Name = "txtBranch" }, txtSpec = new TextBox { Name = "txtSpec" }, txtPath = new TextBox { Name = "txtPath" };
		readonly NumericUpDown nudVersion = new NumericUpDown { Name = "nudVersion", Maximum = 100000 }, nudVariants = new NumericUpDown { Name = "nudVariants", Minimum = 1, Maximum = 1000 };
		readonly ComboBox cmbMaterial = new ComboBox { Name = "cmbMaterial" };
		readonly DataGridView grid = new DataGridView { Name = "grid", Dock = DockStyle.Fill, AutoGenerateColumns = false };
		/// <summary>
		/// Set on each path change from whether the path box has focus, so only the user's own
		/// typing stops the path from following the branch.
		/// </summary>
		bool pathEdited;

		/// <param name="newParts">The path and the number of variants can be changed (new part files).</param>
		/// <param name="pathOfBranch">Gives the path for a branch; the path follows the branch until the user edits it.</param>
		internal frmPartEditor(PartDef def, string pathCaption, bool newParts, Func<string, string> pathOfBranch)
		{
			this.def = def;
			this.pathOfBranch = pathOfBranch;
			var lrs = Singleton<LRS>.Instance;
			Text = lrs[NS, "frmPartEditor.Text", "Part editor"];
			Width = 640; Height = 520;
			StartPosition = FormStartPosition.CenterParent;
			ShowInTaskbar = false;

			txtBranch.Text = def.Branch; txtSpec.Text = def.Specification;
			txtBranch.ReadOnly = def.CategoryFixed;
			nudVersion.Enabled = !def.CategoryFixed;
			// A negative version is raised to 0, since a NumericUpDown throws for a value below
			// its Minimum, which defaults to 0.
			nudVersion.Value = Math.Max(0, def.Version);
			txtPath.Text = def.FilePath; txtPath.ReadOnly = !newParts;
			// Set before the ValueChanged handler is attached, so filling the form does not call
			// SetVariants.
			nudVariants.Value = def.Variants; nudVariants.Enabled = newParts;
			cmbMaterial.Items.AddRange(CadServer.CADMan.GetMaterialList(false));
			cmbMaterial.Text = def.Material;

			var top = new TableLayoutPanel { Dock = DockStyle.Top, ColumnCount = 2, AutoSize = true };
			top.ColumnStyles.Add(new ColumnStyle(SizeType.AutoSize));
			top.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100));
			void Row(string key, string caption, Control c)
			{
				top.Controls.Add(new Label { Text = lrs[NS, key, caption], AutoSize = true, Anchor = AnchorStyles.Left });
				c.Dock = DockStyle.Fill;
				top.Controls.Add(c);
			}
			Row("lblBranch", "Category", txtBranch);
			Row("lblSpecification", "Specification", txtSpec);
			Row("lblVersion", "Version", nudVersion);
			Row("lblPath", pathCaption, txtPath);
			Row("lblVariants", "Variants", nudVariants);
			Row("lblMaterial", "Material", cmbMaterial);

			var ok = new Button { Text = lrs[NS, "btnOK", "OK"], DialogResult = DialogResult.OK };
			var cancel = new Button { Text = lrs[NS, "btnCancel", "Cancel"], DialogResult = DialogResult.Cancel };
			var buttons = new FlowLayoutPanel { Dock = DockStyle.Bottom, FlowDirection = FlowDirection.RightToLeft, AutoSize = true };
			buttons.Controls.AddRange(new Control[] { cancel, ok });
			AcceptButton = ok; CancelButton = cancel;

			Controls.Add(grid);
			Controls.Add(top);
			Controls.Add(buttons);
			// Grid data errors do not throw an exception.
			grid.DataError += (s, e) => e.ThrowException = false;
			BindGrid();

			txtBranch.TextChanged += (s, e) => { if (!pathEdited && pathOfBranch != null) txtPath.Text = pathOfBranch(txtBranch.Text); };
			txtPath.TextChanged += (s, e) => pathEdited = txtPath.Focused;
			// EndEdit commits a cell being edited before its column can be removed; for 2 to 4
			// variants SetVariants adds columns "3" and "4" as copies of "1", then BindGrid shows
			// them.
			nudVariants.ValueChanged += (s, e) => { grid.EndEdit(); def.SetVariants((int)nudVariants.Value); BindGrid(); };
		}

		/// <summary>Columns: name, class (a choice), one value column per variant.</summary>
		void BindGrid()
		{
			// The data source is cleared before the columns so the old bound columns are not kept
			// while the set is rebuilt.
			grid.DataSource = null;
			grid.Columns.Clear();
			grid.Columns.Add(new DataGridViewTextBoxColumn { DataPropertyName = "Name", HeaderText = Singleton<LRS>.Instance[NS, "colName", "Name"] });
			var cls = new DataGridViewComboBoxColumn { DataPropertyName = "Class", HeaderText = Singleton<LRS>.Instance[NS, "colClass", "Class"] };
			// The choices are the fixed classes plus every class the rows already hold, so a row
			// with another class, such as CUSTOM_PROPERTY, still has a valid value.
			cls.Items.AddRange(PartDef.Classes.Select(c => c.ToString()).Union(def.Props.Rows.Cast<DataRow>().Select(r => Convert.ToString(r["Class"]))).Distinct().ToArray());
			grid.Columns.Add(cls);
			for (int v = 1; v <= def.Variants; v++)
				grid.Columns.Add(new DataGridViewTextBoxColumn { DataPropertyName = v.ToString(), HeaderText = v.ToString() });
			grid.DataSource = def.Props;
		}

		/// <summary>OK needs a category and a path; then the fields go back into the PartDef.</summary>
		protected override void OnFormClosing(FormClosingEventArgs e)
		{
			base.OnFormClosing(e);
			if (DialogResult != DialogResult.OK) return;
			// Separators are trimmed first, so a category of only slashes counts as empty.
			if (txtBranch.Text.Trim().Trim('\\', '/').Length == 0 || txtPath.Text.Trim().Length == 0)
			{
				e.Cancel = true;
				return;
			}
			// Commits a pending cell edit into Props before the form closes.
			grid.EndEdit();
			// Stored with backslashes and no outer separators: " /Bolts/M8/ " becomes "Bolts\M8".
			def.Branch = txtBranch.Text.Trim().Trim('\\', '/').Replace('/', '\\');
			def.Specification = txtSpec.Text.Trim();
			def.Version = (int)nudVersion.Value;
			def.FilePath = txtPath.Text.Trim();
			def.Material = cmbMaterial.Text.Trim();
		}
	}
}
