using System;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

namespace AlleVia.SMAP.Controls
{
	/// <summary>A path box with a browse button that opens a file, save or folder dialog (BrowseStyle).</summary>
	public class ctrBrowsePath : UserControl
	{
		public enum browseStyle { bsOpenFile, NewFileSaveDialog, eDirectorySelect }

		public delegate void BrowsePathChangedEventHandler();

		/// <summary>Raised whenever the path changes (typed or browsed).</summary>
		public event BrowsePathChangedEventHandler BrowsePathChanged;

		public TextBox txtPath;
		public Button btnBrowse;
		public OpenFileDialog ofdFile = new OpenFileDialog();
		public SaveFileDialog sfdFile = new SaveFileDialog();

		public browseStyle BrowseStyle { get; set; }
		/// <summary>The VB dialogs' name of BrowseStyle.</summary>
		public browseStyle bStyle { get => BrowseStyle; set => BrowseStyle = value; }
		/// <summary>Whether the file dialogs accept only valid file names.</summary>
		public bool bValdiateNames { get => ofdFile.ValidateNames; set => ofdFile.ValidateNames = sfdFile.ValidateNames = value; }
		/// <summary>Folder the dialogs start in when the box holds no usable path and strStartPath is empty.</summary>
		public string RootDir { get; set; }
		/// <summary>Folder the dialogs start in first.</summary>
		public string strStartPath { get; set; }

		public ctrBrowsePath()
		{
			txtPath = new TextBox();
			btnBrowse = new Button { Text = "...", Size = new Size(28, 21), Padding = Padding.Empty };
			txtPath.TextChanged += (s, e) => BrowsePathChanged?.Invoke();
			btnBrowse.Click += (s, e) => Browse();
			Controls.Add(txtPath);
			Controls.Add(btnBrowse);
			Size = new Size(266, 24);
		}

		// the box fills the width left of the button
		protected override void OnLayout(LayoutEventArgs e)
		{
			base.OnLayout(e);
			int h = Math.Max(txtPath.PreferredHeight, 22);   // a lower button shows no text under Mono
			btnBrowse.SetBounds(Width - btnBrowse.Width, 0, btnBrowse.Width, h);
			txtPath.SetBounds(0, 0, Math.Max(0, Width - btnBrowse.Width - 1), h);
		}

		public override string Text { get => txtPath.Text; set => txtPath.Text = value; }

		string StartFolder()
		{
			if (!string.IsNullOrEmpty(strStartPath) && Directory.Exists(strStartPath)) return strStartPath;
			string p = txtPath.Text.Trim();
			try
			{
				if (Directory.Exists(p)) return p;
				string d = p.Length > 0 ? Path.GetDirectoryName(p) : null;
				if (!string.IsNullOrEmpty(d) && Directory.Exists(d)) return d;
			}
			catch (ArgumentException) { }
			return RootDir;
		}

		void Browse()
		{
			string start = StartFolder();
			switch (BrowseStyle)
			{
				case browseStyle.eDirectorySelect:
					using (var fb = new FolderBrowserDialog { SelectedPath = start ?? "" })
						if (fb.ShowDialog(FindForm()) == DialogResult.OK) txtPath.Text = fb.SelectedPath;
					break;
				case browseStyle.NewFileSaveDialog:
					if (!string.IsNullOrEmpty(start)) sfdFile.InitialDirectory = start;
					sfdFile.FileName = SafeFileName(txtPath.Text);
					if (sfdFile.ShowDialog(FindForm()) == DialogResult.OK) txtPath.Text = sfdFile.FileName;
					break;
				default:
					if (!string.IsNullOrEmpty(start)) ofdFile.InitialDirectory = start;
					ofdFile.FileName = SafeFileName(txtPath.Text);
					if (ofdFile.ShowDialog(FindForm()) == DialogResult.OK) txtPath.Text = ofdFile.FileName;
					break;
			}
		}

		static string SafeFileName(string p)
		{
			try { return Path.GetFileName(p.Trim()); } catch (ArgumentException) { return ""; }
		}
	}
}
