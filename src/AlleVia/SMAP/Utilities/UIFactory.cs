/*
 * Builds and shows a modal About dialog in code: a top-down panel holds an optional picture, one
 * label of text lines and an OK button, and the form is disposed when it closes.
 */
using System;
using System.Drawing;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Base.Licensing;

namespace AlleVia.SMAP.Utilities
{
	public static class UIFactory
	{
		/// <summary>A plain About dialog: the program's name and version, and the state of its licences.</summary>
		public static void ShowAbout(IWin32Window owner, string appName, LicenseClient[] licenses, object image, object info)
		{
			// The version comes from the entry assembly, or from this assembly when there is none;
			// a null licence array adds no lines, and a licence whose product is None shows
			// strNoLicense.
			var lines = new[] { appName, LocalLRS.GetStr("strVersion") + " " + (Assembly.GetEntryAssembly() ?? typeof(UIFactory).Assembly).GetName().Version }
				.Concat((licenses ?? new LicenseClient[0]).Select(l => l.Product == LIC_PRODUCTS.None ? LocalLRS.GetStr("strNoLicense") : l.Product + " " + l.Expires.ToShortDateString()));
			if (info != null) lines = lines.Concat(new[] { info.ToString() });
			using (var f = new Form { Text = appName, FormBorderStyle = FormBorderStyle.FixedDialog, StartPosition = FormStartPosition.CenterParent, MinimizeBox = false,
				MaximizeBox = false, ShowInTaskbar = false, AutoSize = true, AutoSizeMode = AutoSizeMode.GrowAndShrink, Padding = new Padding(12) })
			{
				var panel = new FlowLayoutPanel { FlowDirection = FlowDirection.TopDown, AutoSize = true, Dock = DockStyle.Fill };
				// Only an Image is shown; any other object is ignored.
				if (image is Image img) panel.Controls.Add(new PictureBox { Image = img, SizeMode = PictureBoxSizeMode.AutoSize });
				panel.Controls.Add(new Label { Text = string.Join(Environment.NewLine, lines), AutoSize = true });
				var ok = new Button { Text = "OK", DialogResult = DialogResult.OK };
				panel.Controls.Add(ok);
				f.Controls.Add(panel);
				// Pressing Enter or clicking the button closes the dialog with DialogResult.OK.
				f.AcceptButton = ok;
				f.ShowDialog(owner);
			}
		}
	}
}
