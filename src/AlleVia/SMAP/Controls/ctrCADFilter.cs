using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Base.Cad;

namespace AlleVia.SMAP.Controls
{
	/// <summary>
	/// One check box per file extension of the CAD document types given to SetByCAD; GetFilter returns
	/// the checked extensions. The check states are kept in the user settings (GetSet/SaveSet).
	/// </summary>
	public class ctrCADFilter : UserControl
	{
		readonly List<CheckBox> boxes = new List<CheckBox>();
		string setApp, setKey = "";

		/// <summary>Number of check boxes the width is divided into.</summary>
		public int DesignChkCounts { get; set; } = 5;
		public Orientation Orientation { get; set; } = Orientation.Horizontal;

		/// <summary>Shows a check box for every extension of these document types (checked unless the settings say otherwise).</summary>
		public void SetByCAD(CAD_Doc_Type[] types)
		{
			foreach (var b in boxes) { Controls.Remove(b); b.Dispose(); }
			boxes.Clear();
			var exts = types.SelectMany(t => CadServer.CADMan.GetFileExtension(t).Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries))
				.Select(e => e.ToUpperInvariant()).Distinct();
			foreach (string ext in exts)
			{
				var b = new CheckBox { Text = ext, Name = ext, Checked = true, AutoSize = false, BackColor = Color.Transparent };
				boxes.Add(b);
				Controls.Add(b);
			}
			if (setApp != null) GetSet(setApp, setKey);
			PerformLayout();
		}

		protected override void OnLayout(LayoutEventArgs e)
		{
			base.OnLayout(e);
			int n = Math.Max(1, Math.Max(DesignChkCounts, boxes.Count));
			for (int i = 0; i < boxes.Count; i++)
				if (Orientation == Orientation.Horizontal)
					boxes[i].SetBounds(i * Width / n, 0, Width / n, Height);
				else
					boxes[i].SetBounds(0, i * Height / n, Width, Height / n);
		}

		/// <summary>The checked extensions (upper case), each keyed by itself.</summary>
		public Microsoft.VisualBasic.Collection GetFilter()
		{
			var c = new Microsoft.VisualBasic.Collection();
			foreach (var b in boxes)
				if (b.Checked) c.Add(b.Text, b.Text);
			return c;
		}

		public void GetSet(string app) { GetSet(app, ""); }

		void GetSet(string app, string key)
		{
			setApp = app; setKey = key ?? "";
			foreach (var b in boxes)
				b.Checked = FormSet.GetIt2(app, setKey + Name + "." + b.Text, "True") == "True";
		}

		public void SaveSet(string app, string key)
		{
			foreach (var b in boxes)
				FormSet.SaveIt(app, (key ?? "") + Name + "." + b.Text, b.Checked.ToString());
		}
	}
}
