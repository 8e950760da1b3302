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
	[Collection("Catalogue database")]
	public class ProgramTests : IDisposable
	{
		readonly string dir = Path.Combine(Path.GetTempPath(), "programtests", Path.GetRandomFileName());
		readonly string oldStd = Settings.StandardFolder, oldWork = Settings.WorkingFolder, oldSmap = Settings.SMAPFolder, oldSet = Settings.SettingsFolder;
		readonly IEnumerable<string> oldAll = Settings.StandardFoldersAll;

		public void Dispose()
		{
			Settings.StandardFolder = oldStd;
			Settings.StandardFoldersAll = oldAll;
			Settings.WorkingFolder = oldWork;
			Settings.SMAPFolder = oldSmap;
			Settings.SettingsFolder = oldSet;
		}

		static string[] PartNames(frmAdmin f)
		{
			var g = f.ctrSTD.flexSTD;
			return Enumerable.Range(g.Rows.Fixed, g.Rows.Count - g.Rows.Fixed).Select(r => Convert.ToString(g[r, "DOC_partname"])).ToArray();
		}

		[Fact]
		public void MainWindowShowsTheCategoryTreeAndThePartsOfTheSelectedCategory()
		{
			Settings.DBName = "dbadmin_programtests";
			DbSettingsFromCmdInfo.dbSettingsFromCmd = false;
			using (var c = new MySql.Data.MySqlClient.MySqlConnection("Server=127.0.0.1;Port=3306;User ID=dbadmin;Password=dbadmin;SslMode=None"))
			{
				c.Open();
				new MySql.Data.MySqlClient.MySqlCommand("DROP DATABASE IF EXISTS dbadmin_programtests", c).ExecuteNonQuery();
			}
			BaseDB.CreateCatalogue(Settings.DBName);
			string std = Path.Combine(dir, "Standard");
			Settings.StandardFolder = std;
			Settings.StandardFoldersAll = new[] { std };
			Settings.WorkingFolder = Path.Combine(dir, "Working");
			Settings.SMAPFolder = dir;
			Settings.SettingsFolder = Path.Combine(dir, "Settings");
			var files = new[] { "Bolts/M8x20", "Bolts/M8x30", "Nuts/M8" }.Select(p => Path.Combine(std, p + ".prt")).ToArray();
			foreach (string p in files)
			{
				string cat = Path.GetFileName(Path.GetDirectoryName(p));
				CadServer.CADMan.GeneratePart(p, new SMAPStream { Branch = cat, GUID = "g-" + cat, Version = 1 }, null, "Steel");
			}
			new Import().Import_STD(new CountableWrapStringDict(files), false, false, "Adding", false, 1);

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
