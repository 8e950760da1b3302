using System;
using System.Linq;
using AlleVia.Common.Streams;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Base.DB;
using AlleVia.SMAP.Base.DB.Executive;
using AlleVia.SMAP.Controls;
using AlleVia.SMAP.Document;
using Xunit;

namespace Tests
{
	/// <summary>A fresh catalogue "dbadmin_ctltests" for the control tests.</summary>
	public class CtlTestCatalogue
	{
		public CtlTestCatalogue()
		{
			Settings.DBName = "dbadmin_ctltests";
			DbSettingsFromCmdInfo.dbSettingsFromCmd = false;
			using (var c = new MySql.Data.MySqlClient.MySqlConnection("Server=127.0.0.1;Port=3306;User ID=dbadmin;Password=dbadmin;SslMode=None"))
			{
				c.Open();
				new MySql.Data.MySqlClient.MySqlCommand("DROP DATABASE IF EXISTS dbadmin_ctltests", c).ExecuteNonQuery();
			}
			BaseDB.CreateCatalogue(Settings.DBName);
		}
	}

	[Collection("Catalogue database")]
	public class ControlsTests : IClassFixture<CtlTestCatalogue>
	{
		public ControlsTests(CtlTestCatalogue db) { Settings.DBName = "dbadmin_ctltests"; }

		static int Cat(string branch, int version) =>
			BaseDB.Insert("INSERT INTO categories (branch, specification, aGUID, version) VALUES (@p0, @p1, @p2, @p3)",
				branch, branch.Substring(branch.LastIndexOf('\\') + 1), "guid-" + branch, version);
		static int Doc(int cat, string fp, string name) =>
			BaseDB.Insert("INSERT INTO documents (id_cat, filepath, partname) VALUES (@p0, @p1, @p2)", cat, fp, name);

		[Fact]
		public void TreeShowsEveryBranchWithItsVersions()
		{
			int v1 = Cat("Tree\\Screws\\ISO 4017", 1), v2 = Cat("Tree\\Screws\\ISO 4017", 2), din = Cat("Tree\\Screws\\DIN 933", 1);
			Doc(v1, "/std/tree/a.prt", "a"); Doc(v2, "/std/tree/b.prt", "b"); Doc(v2, "/std/tree/c.prt", "c"); Doc(din, "/std/tree/d.prt", "d");
			var dict = new CatDict { LoadDocCounts = true };
			var rep = new CatDictReport { DataSource = dict };
			using (var tree = new CatViewer { Datasource_NEW = rep })
			{
				dict.DB_Load();
				var iso = (CatNode)tree.NodesHT["TREE\\SCREWS\\ISO 4017"];
				Assert.Equal(new[] { 1, 2 }, iso.Nodes.Cast<CatNode>().Select(n => n.nPartVersion));
				Assert.True(iso.Nodes.Cast<CatNode>().All(n => n.IsVersionNode && n.Nodes.Count == 0));
				Assert.Equal(new[] { v2 }, ((CatNode)iso.Nodes[1]).Ids);
				Assert.Equal(3, iso.DocCount);
				Assert.Equal(4, ((CatNode)tree.NodesHT["TREE\\SCREWS"]).DocCount);
				var dinNode = (CatNode)tree.NodesHT["TREE\\SCREWS\\DIN 933"];
				Assert.Equal(din, dinNode.ID);
				Assert.Equal(0, dinNode.Nodes.Count);

				CatNode ended = null;
				tree.EndCategorySelected += n => ended = n;
				Assert.Same(iso.Nodes[1], tree.SelectNode(v2, 2));
				Assert.Same(iso.Nodes[1], ended);

				// one node per branch, standing for all its versions
				tree.VersionBranchesMode = CatViewer.VersionBranchesModeEnum.noBranchVersions;
				iso = (CatNode)tree.NodesHT["TREE\\SCREWS\\ISO 4017"];
				Assert.Equal(0, iso.Nodes.Count);
				Assert.Equal(new[] { v1, v2 }, iso.Ids);
				Assert.Equal(2, iso.nPartVersion);
			}
		}

		[Fact]
		public void FindMatchesPartNamesFileNamesAndPropertyValuesAcrossTheCatalogue()
		{
			int bolts = Cat("Find\\Bolts", 3), nuts = Cat("Find\\Nuts", 1);
			int bolt = Doc(bolts, "/std/find/hexbolt-m8.prt", "Hex bolt"), nut = Doc(nuts, "/std/find/nut1.prt", "Nut M8"),
				nut80 = Doc(nuts, "/std/find/nut2.prt", "Nut M80"), stud = Doc(bolts, "/std/find/stud.prt", "Stud"), other = Doc(nuts, "/std/find/washer.prt", "Washer");
			int prop = BaseDB.Insert("INSERT INTO properties (name, id_guid, smap_type) VALUES ('Thread', 'guid-find-thread', @p0)", (int)PROP_CLASS.INPUT);
			BaseDB.Execute("INSERT INTO docpropvalues (id_doc, id_prop, value) VALUES (@p0, @p1, 'thread m8')", stud, prop);
			FindManagerItem.GetCatBranch = null;

			var found = FindManagerItem.FindDocumentsInDB("m8", true, false);
			Assert.Equal(new[] { bolt, nut, stud }.OrderBy(i => i), found.Keys.Select(d => d.ID).OrderBy(i => i));
			Assert.Equal(bolts * 10000000000L + 3, found.Single(p => p.Key.ID == bolt).Value);
			Assert.Equal(nuts * 10000000000L + 1, found.Single(p => p.Key.ID == nut).Value);

			Assert.Contains(nut80, FindManagerItem.FindDocumentsInDB("M8", false, false).Keys.Select(d => d.ID));
			Assert.Equal(new[] { bolt, stud }.OrderBy(i => i), FindManagerItem.FindDocumentsInDB("m8", true, true).Keys.Select(d => d.ID).OrderBy(i => i));
			Assert.Empty(FindManagerItem.FindDocumentsInDB("find", false, false));
		}
	}
}
