using System.Windows.Forms;

namespace AlleVia.SMAP.Controls.Visibility
{
	/// <summary>A tab control whose page selection can be switched off (while its pages are rebuilt).</summary>
	public class TabControl : System.Windows.Forms.TabControl
	{
		/// <summary>False: the user cannot switch pages, and no page changes are reported.</summary>
		public bool AllowPageSelection { get; set; } = true;

		protected override void OnSelecting(TabControlCancelEventArgs e)
		{
			if (!AllowPageSelection) e.Cancel = true;
			base.OnSelecting(e);
		}

		protected override void OnSelectedIndexChanged(System.EventArgs e)
		{
			if (AllowPageSelection) base.OnSelectedIndexChanged(e);
		}
	}
}
