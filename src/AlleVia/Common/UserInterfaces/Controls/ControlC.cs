using System.Windows.Forms;

namespace AlleVia.Common.UserInterfaces.Controls
{
	/// <summary>A user control with its own LangRes for the designer to register its parts with.</summary>
	public class ControlC : UserControl
	{
		protected LangRes langRes1 = new LangRes();

		protected override void Dispose(bool disposing)
		{
			if (disposing)
				langRes1.Dispose();
			base.Dispose(disposing);
		}
	}
}
