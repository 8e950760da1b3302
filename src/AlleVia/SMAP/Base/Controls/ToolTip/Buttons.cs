/*
 * These are Windows Forms Button and CheckBox subclasses, each owning a private ToolTip that shows
 * ToolTipText on hover. Setting null stores an empty string, and the tooltip is disposed with the
 * control. The Button also holds DotNetBar ColorTable and Style values, which it only stores.
 */
using DevComponents.DotNetBar;

namespace AlleVia.SMAP.Base.Controls.ToolTip
{
	/// <summary>A button that shows ToolTipText when hovered.</summary>
	public class Button : System.Windows.Forms.Button
	{
		readonly System.Windows.Forms.ToolTip tip = new System.Windows.Forms.ToolTip();
		string text = "";

		public eButtonColor ColorTable { get; set; }
		public eDotNetBarStyle Style { get; set; }
		/// <summary>
		/// Each set registers the new text with the tooltip straight away.
		/// </summary>
		public string ToolTipText { get => text; set { text = value ?? ""; tip.SetToolTip(this, text); } }

		protected override void Dispose(bool disposing)
		{
			// The tooltip is disposed only on an explicit Dispose, not from a finalizer.
			if (disposing) tip.Dispose();
			base.Dispose(disposing);
		}
	}

	/// <summary>A check box that shows ToolTipText when hovered.</summary>
	public class CheckBox : System.Windows.Forms.CheckBox
	{
		readonly System.Windows.Forms.ToolTip tip = new System.Windows.Forms.ToolTip();
		string text = "";

		public string ToolTipText { get => text; set { text = value ?? ""; tip.SetToolTip(this, text); } }

		protected override void Dispose(bool disposing)
		{
			if (disposing) tip.Dispose();
			base.Dispose(disposing);
		}
	}
}
