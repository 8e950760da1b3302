using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using AlleVia.Common.Streams;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Base.Cad;
using AlleVia.SMAP.Base.DB;
using AlleVia.SMAP.Base.DB.Executive;
using AlleVia.SMAP.DBAdmin;
using AlleVia.SMAP.Document;
using AlleVia.SMAP.Utilities.Importing;
using Xunit;

namespace Tests
{
	/// <summary>The program behind the licence check: what Main does after it (Mode, INI.Read, new frmAdmin()).</summary>
	public class ProgramTests
	{
		static string[] PartNames(frmAdmin f)
		{
			var g = f.ctrSTD.flexSTD;
			return Enumerable.Range(g.Rows.Fixed, g.Rows.Count - g.Rows.Fixed).Select(r => Convert.ToString(g[r, "DOC_partname"])).ToArray();
		}

		[Fact]
		public void MainWindowShowsTheCategoryTreeAndThePartsOfTheSelectedCategory()
		{
			using var cat = new TestCatalogue("dbadmin_programtests");
			cat.Register("Bolts/M8x20", "Bolts/M8x30", "Nuts/M8");

			frmAdmin.Mode = frmAdmin.SMAP_MODE.RT;
			INI.Read();
			using (var f = new frmAdmin())
			{
				f.Show();
				Application.DoEvents();
				var tree = f.ctrSTD.tvwCat;

				Assert.Equal(new[] { "Bolts", "Nuts" }, tree.Nodes.Cast<TreeNode>().Select(n => n.Text));
				Assert.Equal("Bolts", tree.SelectedNode.Text);
				Assert.Equal(new[] { "M8x20", "M8x30" }, PartNames(f));
				tree.SelectedNode = (CatNode)tree.Nodes[1];
				Assert.Equal(new[] { "M8" }, PartNames(f));
				f.Close();
			}
		}
	}
}
