using System.Linq;
using System.Windows.Forms;
using AlleVia.Common;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Base.Licensing;
using AlleVia.SMAP.Document;

namespace AlleVia.SMAP.PartFinderLib
{
	public static class PFCore
	{
		/// <summary>Kinds of document (documents.type) the part finder shows.</summary>
		public enum StandardUserEnum { STD = 0 }

		/// <summary>The licence of the host program, under which the part finder runs.</summary>
		public static LicenseClient License { get; set; }
	}

	/// <summary>
	/// Chooses documents of the catalogue: those that meet DocumentFilter and are of the kind
	/// StandardUserFilter, listed by part name and file. The PFForm it sits in loads it when shown.
	/// </summary>
	public class ActionSelect : UserControl
	{
		readonly ListView list = new ListView { Dock = DockStyle.Fill, View = View.Details, FullRowSelect = true, HideSelection = false };

		public ActionSelect()
		{
			var lrs = Singleton<LRS>.Instance;
			list.Columns.Add(lrs["AlleVia.SMAP.PartFinderLib", "colPart", "Part"], 200);
			list.Columns.Add(lrs["AlleVia.SMAP.PartFinderLib", "colFile", "File"], 400);
			Controls.Add(list);
		}

		public DocDNFTerm DocumentFilter { get; set; } = new DocDNFTerm();
		public bool AllowMultiSelect { get => list.MultiSelect; set => list.MultiSelect = value; }
		public PFCore.StandardUserEnum StandardUserFilter { get; set; }

		/// <summary>The documents chosen when the form was closed with OK; null otherwise.</summary>
		public DBDocument[] SelectedDocuments { get; private set; }

		internal void Reload()
		{
			SelectedDocuments = null;
			var term = new DocDNFTerm();
			term.Clauses.AddRange(DocumentFilter?.Clauses ?? Enumerable.Empty<DocDNFTerm.Clause>());
			term.AddDocClause(DOCATTRIB.DOC_type, Comparation.EQ, (int)StandardUserFilter);
			var docs = new MultiDocArray();
			docs.Filter.DocFilter.Add(term);
			docs.onFilterChanged();
			list.BeginUpdate();
			list.Items.Clear();
			foreach (System.Collections.DictionaryEntry e in docs)
			{
				var d = (DBDocument)e.Value;
				list.Items.Add(new ListViewItem(new[] { d.PartName, d.FilePath }) { Tag = d });
			}
			list.EndUpdate();
		}

		internal void Commit() { SelectedDocuments = list.SelectedItems.Cast<ListViewItem>().Select(i => (DBDocument)i.Tag).ToArray(); }
	}

	/// <summary>The part finder window: shows its action control (a document choice) with OK and Cancel.</summary>
	public class PFForm : Form
	{
		ActionSelect action;

		public PFForm()
		{
			var lrs = Singleton<LRS>.Instance;
			Text = lrs["AlleVia.SMAP.PartFinderLib", "PFForm.Text", "Part finder"];
			Width = 680; Height = 460;
			StartPosition = FormStartPosition.CenterParent;
			var ok = new Button { Text = lrs["AlleVia.SMAP.PartFinderLib", "btnOK", "OK"], DialogResult = DialogResult.OK };
			var cancel = new Button { Text = lrs["AlleVia.SMAP.PartFinderLib", "btnCancel", "Cancel"], DialogResult = DialogResult.Cancel };
			var bottom = new FlowLayoutPanel { Dock = DockStyle.Bottom, FlowDirection = FlowDirection.RightToLeft, AutoSize = true };
			bottom.Controls.AddRange(new Control[] { cancel, ok });
			Controls.Add(bottom);
			AcceptButton = ok; CancelButton = cancel;
		}

		public ActionSelect ActionControl
		{
			get => action;
			set
			{
				if (action != null) Controls.Remove(action);
				action = value;
				if (value == null) return;
				value.Dock = DockStyle.Fill;
				Controls.Add(value);
				value.BringToFront();
			}
		}

		protected override void OnShown(System.EventArgs e)
		{
			base.OnShown(e);
			action?.Reload();
		}

		protected override void OnFormClosing(FormClosingEventArgs e)
		{
			base.OnFormClosing(e);
			if (DialogResult == DialogResult.OK && !e.Cancel) action?.Commit();
		}
	}
}
