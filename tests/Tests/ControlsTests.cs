/*
 * Tests the catalogue tree control and the catalogue-wide find against a throwaway catalogue,
 * whose rows are inserted with the CatalogueRows helpers. CatDict loads the categories and
 * document counts, CatDictReport passes them to CatViewer, and the viewer builds nodes that it
 * keys in NodesHT by upper-cased branch path. FindManagerItem.FindDocumentsInDB returns the
 * matched documents, each mapped to a number built from its category id and version.
 */
using System;
using System.Linq;
using AlleVia.Common.Streams;
using AlleVia.SMAP.Controls;
using AlleVia.SMAP.Document;
using Xunit;
using static Tests.CatalogueRows;

namespace Tests
{
	public class ControlsTests : IDisposable
	{
		/// <summary>
		/// xUnit makes a new instance for each test, so every test gets a fresh catalogue, which
		/// Dispose removes.
		/// </summary>
		readonly TestCatalogue catalogue = new TestCatalogue("dbadmin_ctltests");

		public void Dispose() => catalogue.Dispose();

		[Fact]
		public void TreeShowsEveryBranchWithItsVersionsAndDocumentCounts()
		{
			// Two versions of one branch plus a second branch at version 1.
			int v1 = Cat("Tree\\Screws\\ISO 4017", 1), v2 = Cat("Tree\\Screws\\ISO 4017", 2), din = Cat("Tree\\Screws\\DIN 933", 1);
			Doc(v1, "/std/tree/a.prt"); Doc(v2, "/std/tree/b.prt"); Doc(v2, "/std/tree/c.prt");
			var dict = new CatDict { LoadDocCounts = true };
			var rep = new CatDictReport { DataSource = dict };
			// The dictionary is loaded only after the viewer is bound to the report, so the load
			// is what fills the tree.
			using (var tree = new CatViewer { Datasource_NEW = rep })
			{
				dict.DB_Load();
				var iso = (CatNode)tree.NodesHT["TREE\\SCREWS\\ISO 4017"];
				Assert.Equal(new[] { 1, 2 }, iso.Nodes.Cast<CatNode>().Select(n => n.nPartVersion));
				// Each version is a leaf child of its branch node.
				Assert.True(iso.Nodes.Cast<CatNode>().All(n => n.IsVersionNode && n.Nodes.Count == 0));
				Assert.Equal(new[] { v2 }, ((CatNode)iso.Nodes[1]).Ids);
				// Counts add up over the versions, 1 + 2 = 3. Screws is also 3 because DIN 933 has
				// none.
				Assert.Equal(3, iso.DocCount);
				Assert.Equal(3, ((CatNode)tree.NodesHT["TREE\\SCREWS"]).DocCount);
				var dinNode = (CatNode)tree.NodesHT["TREE\\SCREWS\\DIN 933"];
				Assert.Equal(din, dinNode.ID);
				Assert.Empty(dinNode.Nodes);
				Assert.Equal(0, dinNode.DocCount);

				CatNode ended = null;
				tree.EndCategorySelected += n => ended = n;
				// Selecting by category id and version returns the version node and raises
				// EndCategorySelected with that same node.
				Assert.Same(iso.Nodes[1], tree.SelectNode(v2, 2));
				Assert.Same(iso.Nodes[1], ended);

				// one node per branch, standing for all its versions
				tree.VersionBranchesMode = CatViewer.VersionBranchesModeEnum.noBranchVersions;
				// The node is fetched again after the mode change, because the tree is rebuilt.
				iso = (CatNode)tree.NodesHT["TREE\\SCREWS\\ISO 4017"];
				Assert.Empty(iso.Nodes);
				Assert.Equal(new[] { v1, v2 }, iso.Ids);
				// The single node holds both category ids, and nPartVersion becomes the highest
				// version, 2.
				Assert.Equal(2, iso.nPartVersion);
			}
		}

		[Fact]
		public void FindMatchesPartNamesFileNamesAndPropertyValuesAcrossTheCatalogue()
		{
			int bolts = Cat("Find\\Bolts", 3), nuts = Cat("Find\\Nuts", 1);
			int bolt = Doc(bolts, "/std/find/hexbolt-m8.prt", "Hex bolt"), nut = Doc(nuts, "/std/find/nut1.prt", "Nut M8"),
				nut80 = Doc(nuts, "/std/find/nut2.prt", "Nut M80"), stud = Doc(bolts, "/std/find/stud.prt", "Stud"), other = Doc(nuts, "/std/find/washer.prt", "Washer");
			// The stud matches "m8" only through this property value.
			Val(stud, Prop("Thread", PROP_CLASS.INPUT), "thread m8");
			FindManagerItem.GetCatBranch = null;

			var found = FindManagerItem.FindDocumentsInDB("m8", true, false);
			// "Nut M80" is left out here but found with the second flag false below, so that flag
			// turns off substring matching; "m8" still matches "M8".
			Assert.Equal(new[] { bolt, nut, stud }.OrderBy(i => i), found.Keys.Select(d => d.ID).OrderBy(i => i));
			// The value is category id times 10^10 plus the version: for the bolts category at
			// version 3, bolts * 10000000000 + 3.
			Assert.Equal(bolts * 10000000000L + 3, found.Single(p => p.Key.ID == bolt).Value);
			Assert.Equal(nuts * 10000000000L + 1, found.Single(p => p.Key.ID == nut).Value);

			Assert.Contains(nut80, FindManagerItem.FindDocumentsInDB("M8", false, false).Keys.Select(d => d.ID));
			// With the third flag set, the part-name match "Nut M8" drops out, while the file-name
			// and property matches stay.
			Assert.Equal(new[] { bolt, stud }.OrderBy(i => i), FindManagerItem.FindDocumentsInDB("m8", true, true).Keys.Select(d => d.ID).OrderBy(i => i));
			// "find" occurs only in the folder part of each path, so paths are not matched on
			// their folders.
			Assert.Empty(FindManagerItem.FindDocumentsInDB("find", false, false));
		}
	}
}
