using System.Drawing;
using System.Windows.Forms;

namespace AlleVia.SMAP.Controls.Visibility
{
	/// <summary>The category tree of the dialogs: branch-level nodes have the ID -1; the '/' key can collapse a node.</summary>
	public class CatViewer : Controls.CatViewer
	{
		protected override int InnerNodeID => -1;

		/// <summary>The '/' key collapses the selected node with its subnodes.</summary>
		public bool CollapseCategoryOnSlash { get; set; }

		public Size MinSize { get => MinimumSize; set => MinimumSize = value; }

		protected override void OnKeyDown(KeyEventArgs e)
		{
			if (CollapseCategoryOnSlash && (e.KeyCode == Keys.Divide || e.KeyCode == Keys.OemQuestion) && SelectedNode != null)
			{
				CollapseSelectedNode(true);
				e.Handled = true;
			}
			base.OnKeyDown(e);
		}
	}
}
