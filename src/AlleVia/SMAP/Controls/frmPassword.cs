/*
 * Builds a fixed-size password dialog in code, with localized texts, and when it closes stores in
 * PassDialogResult whether the entry was cancelled, matched Password, or did not match.
 */
using System.Drawing;
using System.Windows.Forms;
using AlleVia.Common;

namespace AlleVia.SMAP.Controls
{
	/// <summary>Asks for the catalogue password and compares it with Password.</summary>
	public class frmPassword : Form
	{
		/// <summary>
		/// INVALID means the dialog was confirmed with OK but the typed text differed from
		/// Password.
		/// </summary>
		public enum RESULT { OK, CANCEL, INVALID }

		readonly TextBox txtPassword = new TextBox { UseSystemPasswordChar = true, Location = new Point(12, 32), Width = 260 };
		string password = "";

		/// <summary>The password the entry must match.</summary>
		public string Password { set => password = value ?? ""; }

		/// <summary>CANCEL until the dialog is confirmed; then OK or INVALID.</summary>
		public RESULT PassDialogResult { get; private set; } = RESULT.CANCEL;

		public frmPassword()
		{
			var lrs = Singleton<LRS>.Instance;
			Text = lrs["AlleVia.SMAP.Controls", "frmPassword.Text", "Password"];
			FormBorderStyle = FormBorderStyle.FixedDialog;
			MaximizeBox = MinimizeBox = ShowInTaskbar = false;
			StartPosition = FormStartPosition.CenterScreen;
			ClientSize = new Size(284, 100);
			var lbl = new Label { Text = lrs["AlleVia.SMAP.Controls", "frmPassword.lblPassword", "Enter the database password:"], Location = new Point(12, 10), AutoSize = true };
			var ok = new Button { Text = lrs["AlleVia.SMAP.Controls", "btnOK", "OK"], Location = new Point(116, 66), DialogResult = DialogResult.OK };
			var cancel = new Button { Text = lrs["AlleVia.SMAP.Controls", "btnCancel", "Cancel"], Location = new Point(197, 66), DialogResult = DialogResult.Cancel };
			Controls.AddRange(new Control[] { lbl, txtPassword, ok, cancel });
			// Enter and Esc press these buttons, so their DialogResult closes the form and reaches
			// the FormClosed handler.
			AcceptButton = ok;
			CancelButton = cancel;
			// Evaluated once on closing, so Password must be set before then; any close other than
			// OK, the title-bar close included, gives CANCEL, and OK needs an exact,
			// case-sensitive match.
			FormClosed += (s, e) => PassDialogResult = DialogResult != DialogResult.OK ? RESULT.CANCEL : txtPassword.Text == password ? RESULT.OK : RESULT.INVALID;
		}
	}
}
