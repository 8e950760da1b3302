/*
 * IMsgBox declares six Show overloads. MsgBox chains each shorter overload down to the
 * six-argument one, which calls MessageBox.Show. Along the way it fills in OK, Button1 and no
 * options as defaults. Null text or caption becomes an empty string before reaching MessageBox.
 * MsgBox.Create returns a new instance typed as the interface.
 */
using System.Windows.Forms;

namespace AlleVia.SMAP.Base.Controls
{
	/// <summary>A form that offers its help provider.</summary>
	public interface IHelpProvider
	{
		HelpProvider HelpProvider { get; }
	}

	public interface IMsgBox
	{
		DialogResult Show(string text, MessageBoxIcon icon, string caption);
		DialogResult Show(string text, MessageBoxButtons buttons, MessageBoxIcon icon, string caption);
		DialogResult Show(string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon);
		DialogResult Show(string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon, MessageBoxDefaultButton defaultButton);
		DialogResult Show(string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon, MessageBoxDefaultButton defaultButton, MessageBoxOptions options);
		DialogResult Show(string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon, MessageBoxDefaultButton defaultButton, MessageBoxOptions options,
			object helpFile, HelpNavigator navigator, bool helpButton, object helpParam);
	}

	/// <summary>Message boxes of the SMAP programs (standard message boxes).</summary>
	public class MsgBox : IMsgBox
	{
		public static IMsgBox Create() => new MsgBox();

		/// <summary>
		/// Takes its arguments in the order text, icon, caption; it always shows an OK button.
		/// </summary>
		public DialogResult Show(string text, MessageBoxIcon icon, string caption) => Show(text, caption, MessageBoxButtons.OK, icon);

		public DialogResult Show(string text, MessageBoxButtons buttons, MessageBoxIcon icon, string caption) => Show(text, caption, buttons, icon);

		public DialogResult Show(string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon) =>
			Show(text, caption, buttons, icon, MessageBoxDefaultButton.Button1);

		public DialogResult Show(string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon, MessageBoxDefaultButton defaultButton) =>
			Show(text, caption, buttons, icon, defaultButton, 0);

		public DialogResult Show(string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon, MessageBoxDefaultButton defaultButton, MessageBoxOptions options) =>
			MessageBox.Show(text ?? "", caption ?? "", buttons, icon, defaultButton, options);

		/// <summary>With a help file (string) the box offers help at navigator; helpButton asks for the Help button.</summary>
		public DialogResult Show(string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon, MessageBoxDefaultButton defaultButton, MessageBoxOptions options,
			object helpFile, HelpNavigator navigator, bool helpButton, object helpParam)
		{
			// Only a non-empty string counts as a help file; null, an empty string or any other
			// object falls through to the helpButton overload. In that case helpParam is not
			// passed on, while in the help-file branch helpButton is not passed on.
			if (helpFile is string file && file.Length > 0)
				return MessageBox.Show(text ?? "", caption ?? "", buttons, icon, defaultButton, options, file, navigator, helpParam);
			return MessageBox.Show(text ?? "", caption ?? "", buttons, icon, defaultButton, options, helpButton);
		}
	}
}
