/*
 * Two fixed-size dialogs are built entirely in code with hard-coded pixel layouts. frmWaitProcess
 * shows a message label and an icon box that starts hidden; both are public fields, so callers
 * fill them in directly. Its Show(owner) centres the form over the owner by hand. frmYesAllNo
 * shows a message and a read-only file path above three buttons. The caller passes both texts to
 * m_SetValues, shows the dialog modally, and reads the DialogResult, where Cancel stands for "Yes
 * to All".
 */
using System.Drawing;
using System.Windows.Forms;

namespace AlleVia.SMAP.Base.Controls
{
	/// <summary>A small "please wait" window with a message and an optional icon.</summary>
	public class frmWaitProcess : Form
	{
		public Label lblSearchForServer;
		public PictureBox pcbIcon;

		public frmWaitProcess()
		{
			// Hidden until a caller sets an image and makes it visible.
			pcbIcon = new PictureBox { Location = new Point(12, 16), Size = new Size(32, 32), SizeMode = PictureBoxSizeMode.CenterImage, Visible = false };
			lblSearchForServer = new Label { Location = new Point(52, 12), Size = new Size(300, 40), TextAlign = ContentAlignment.MiddleLeft, AutoEllipsis = true };
			FormBorderStyle = FormBorderStyle.FixedDialog;
			ControlBox = false;
			ShowInTaskbar = false;
			StartPosition = FormStartPosition.CenterParent;
			ClientSize = new Size(364, 64);
			Controls.Add(pcbIcon);
			Controls.Add(lblSearchForServer);
		}

		public void Show(Form owner)
		{
			// CenterParent is only honoured by ShowDialog, so a modeless Show needs the position
			// worked out here. For example, with owner Left 100 and Width 800 and this form 380
			// wide, Left becomes 100 + (800 - 380) / 2 = 310.
			if (owner != null) { StartPosition = FormStartPosition.Manual; Location = new Point(owner.Left + (owner.Width - Width) / 2, owner.Top + (owner.Height - Height) / 2); }
			base.Show(owner);
		}
	}

	/// <summary>
	/// Asks about one file: Yes (go on), Yes to All (go on, answered Cancel: do not ask again), No (stop).
	/// </summary>
	public class frmYesAllNo : Form
	{
		readonly Label lblMessage = new Label { Location = new Point(12, 12), Size = new Size(420, 48) };
		readonly TextBox txtFile = new TextBox { Location = new Point(12, 64), Size = new Size(420, 20), ReadOnly = true };

		public frmYesAllNo()
		{
			var yes = new Button { Text = "Yes", DialogResult = DialogResult.Yes, Location = new Point(150, 96), Size = new Size(90, 26) };
			// "Yes to All" returns Cancel, so callers must read Cancel as "go on and stop asking"
			// rather than as an abort.
			var all = new Button { Text = "Yes to All", DialogResult = DialogResult.Cancel, Location = new Point(246, 96), Size = new Size(90, 26) };
			var no = new Button { Text = "No", DialogResult = DialogResult.No, Location = new Point(342, 96), Size = new Size(90, 26) };
			FormBorderStyle = FormBorderStyle.FixedDialog;
			ControlBox = false;
			MinimizeBox = MaximizeBox = false;
			ShowInTaskbar = false;
			StartPosition = FormStartPosition.CenterParent;
			ClientSize = new Size(444, 134);
			// Enter presses Yes; no CancelButton is set.
			AcceptButton = yes;
			Text = Branding.AppName;
			Controls.AddRange(new Control[] { lblMessage, txtFile, yes, all, no });
		}

		public void m_SetValues(string message, string file)
		{
			lblMessage.Text = message;
			txtFile.Text = file;
		}
	}
}
