/*
 * Tests the static database layer (DBCat, DBDoc, DBProp, Administrative, BaseDB) on a catalogue
 * database created for each test and dropped on Dispose. Rows are inserted with the CatalogueRows
 * helpers and read back with SQL or the layer's own getters. The tests cover recreating the
 * database from its schema, cascading category removal and its event, path rewriting, counts, the
 * docpropvals rebuild after a group import, and reading a library database file.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Base.DB;
using AlleVia.SMAP.Base.DB.Executive;
using Xunit;
using static Tests.CatalogueRows;

namespace Tests
{
	public class DBTests : IDisposable
	{
		readonly TestCatalogue catalogue = new TestCatalogue("dbadmin_dbtests");

		public void Dispose() => catalogue.Dispose();

		static List<Tuple<string, string, string>> Props(string name, string value) =>
			new List<Tuple<string, string, string>> { Tuple.Create(name, value, "guid-" + name) };

		[Fact]
		public void MissingCatalogueIsCreatedFromTheSchema()
		{
			BaseDB.Execute("DROP DATABASE dbadmin_dbtests");
			// Clearing the pools forces the next call onto a new connection, so GetDBVersion has
			// to recreate the database and return a schema version.
			MySql.Data.MySqlClient.MySqlConnection.ClearAllPools();   // as at a start: no open connection to it
			Assert.True(BaseDB.GetDBVersion() >= 10000);
		}

		[Fact]
		public void RemovingACategoryRemovesItsDocumentsPrioritiesAndCustomProperties()
		{
			int cat = Cat("Rm\\Bolts"), other = Cat("Rm\\Nuts");
			int d1 = Doc(cat, "/std/rm/b1.par"), d2 = Doc(cat, "/std/rm/b2.par"), keep = Doc(other, "/std/rm/n1.par");
			DBCat.Update_Priority_Cat(cat, 5);
			DBDoc.UpdateDocPriority(d1, 7);
			// The final true asks for full validation, which refuses a property a target already
			// has.
			Assert.True(DBCat.AddCustomProps(new List<int> { cat }, Props("RmCat", "c"), true));
			Assert.True(DBDoc.AddCustomProps(new List<int> { d1, d2 }, Props("RmDoc", "d"), true));
			Assert.True(DBDoc.AddCustomProps(new List<int> { keep }, Props("RmKeep", "k"), true));
			Assert.Equal(5, Count("SELECT priority FROM categories WHERE id_cat=@p0", cat));
			Assert.Equal(7, Count("SELECT priority FROM documents WHERE id_doc=@p0", d1));
			int[] deleted = null;
			Action<int[]> h = ids => deleted = ids;
			DBCat.CategoriesDeleted += h;
			// The handler is removed in finally because the event is static and would otherwise
			// reach later tests.
			try { DBCat.RemoveCategory(cat); } finally { DBCat.CategoriesDeleted -= h; }

			Assert.Equal(new[] { cat }, deleted);
			Assert.Equal(0, Count("SELECT COUNT(*) FROM categories WHERE id_cat=@p0", cat));
			Assert.Equal(0, DBCat.GetDocCountByIDCat(cat));
			Assert.Equal(0, Count("SELECT COUNT(*) FROM docpropvalues WHERE id_doc IN (@p0, @p1)", d1, d2));
			Assert.Equal(0, Count("SELECT COUNT(*) FROM catpropvalues WHERE id_cat=@p0", cat));
			Assert.Equal(0, Count("SELECT COUNT(*) FROM docpropvals WHERE id_cat=@p0", cat));
			Assert.Equal(1, DBCat.GetDocCountByIDCat(other));
			// Cleaning removes properties no value uses any more: RmDoc's values went with the
			// category, while RmKeep's are still in use.
			DBProp.CleanProperties();
			int id = 0; var cls = AlleVia.Common.Streams.PROP_CLASS.type_of_none;
			DBProp.GetIDSMtypByGUID("guid-RmDoc", ref id, ref cls);
			Assert.Equal(0, id);
			// id is still 0 from the call before, so a positive value proves this lookup set it.
			DBProp.GetIDSMtypByGUID("guid-RmKeep", ref id, ref cls);
			Assert.True(id > 0);
		}

		[Fact]
		public void CategoryEventsAreHeldBackWhileRemembering()
		{
			int a = Cat("Ev\\A"), b = Cat("Ev\\B");
			var got = new List<int[]>();
			Action<int[]> h = ids => got.Add(ids);
			DBCat.CategoriesDeleted += h;
			try
			{
				// Between Begin and End, deletions are collected rather than raised; End(true)
				// raises a single event carrying every id in removal order.
				DBProp.BeginEventRemember();
				DBCat.RemoveCategory(a);
				DBCat.RemoveCategory(b);
				Assert.Empty(got);
				DBProp.EndEventRemember(true);
			}
			finally { DBCat.CategoriesDeleted -= h; }
			Assert.Single(got);
			Assert.Equal(new[] { a, b }, got[0]);
		}

		[Fact]
		public void PathChangeRewritesDocumentsAndStoredPaths()
		{
			int cat = Cat("Pc\\Std");
			int d1 = Doc(cat, "/old/Std/Pc/a.par"), d2 = Doc(cat, "/other/Std/b.par");
			BaseDB.Insert("INSERT INTO paths (Path, Type) VALUES (@p0, 1)", "/old/Std/Pc");
			// Only documents under /old/Std are listed; /other/Std is left out even though it also
			// contains "Std".
			var rows = Administrative.admin_ChangePathLoader("/old/Std").Tables[0].Rows.Cast<System.Data.DataRow>().ToList();
			Assert.Equal(new[] { d1 }, rows.Select(r => Convert.ToInt32(r["id_doc"])));
			Assert.Equal("/old/Std/Pc/a.par", rows[0]["filepath"]);
			Administrative.UpdateFilePath(d1, "/new/Std/Pc/a.par", "#");
			// Rewrites the stored paths by prefix, so /old/Std/Pc becomes /new/Std/Pc.
			Administrative.admin_updatePath("/old/Std", "/new/Std");
			Assert.Equal(d1, DBDoc.Get_DocID_By_FilePath("/new/Std/Pc/a.par"));
			Assert.Equal(d2, DBDoc.Get_DocID_By_FilePath("/other/Std/b.par"));
			var paths = Administrative.Get_table("paths").Tables[0].Rows.Cast<System.Data.DataRow>().Select(r => (string)r["Path"]).ToList();
			Assert.Contains("/new/Std/Pc", paths);
			Assert.DoesNotContain("/old/Std/Pc", paths);
		}

		[Fact]
		public void CountsFollowTheCatalogue()
		{
			int cat = Cat("Cnt\\A");
			Doc(cat, "/std/cnt/1.par"); Doc(cat, "/std/cnt/2.par"); Doc(null, "/user/u.par", type: 1); Doc(null, "/proj/p.asm", type: 2);
			int c = 0, s = 0, u = 0, p = 0;
			// Document types 0, 1 and 2 give the std, user and project counts; the first value is
			// the category count.
			Administrative.LoadDBInfo(ref c, ref s, ref u, ref p);
			Assert.Equal(new[] { 1, 2, 1, 1 }, new[] { c, s, u, p });
			Assert.Equal(1, Administrative.GetCategoryCount());
			Assert.Equal(2, DBCat.GetDocCountByIDCat(cat));
			Assert.Contains("/user/u.par", DBDoc.u_GetUserDocs().Cast<string>());
			Assert.Equal(2, DBDoc.u_GetStdDocs(new[] { cat }, STATUS.NOT_GENERATED).Count);
		}

		[Fact]
		public void DocPropValsAreRebuiltAfterAGroupImport()
		{
			int cat = Cat("Dpv\\A");
			int d = Doc(cat, "/std/dpv/a.par"), e = Doc(cat, "/std/dpv/b.par");
			// While group import is on, adding properties does not fill docpropvals, so the
			// rebuild below has work to do.
			Administrative.setGroupImport(true);
			try
			{
				Assert.True(DBCat.AddCustomProps(new List<int> { cat }, Props("DpvP", "cat"), false));
				Assert.True(DBDoc.AddCustomProps(new List<int> { d }, Props("DpvP", "doc"), false));
				Assert.Equal(0, Count("SELECT COUNT(*) FROM docpropvals WHERE id_cat=@p0", cat));
			}
			finally { Administrative.setGroupImport(false); }
			Administrative.deleteDataInDocPropVals();
			// After the rebuild, document d takes its own value, and e, which has none, takes its
			// category's value.
			Administrative.insertDataIntoDocPropVals();
			Assert.Equal("doc", BaseDB.Scalar("SELECT value FROM docpropvals WHERE id_doc=@p0 AND name='DpvP'", d));
			Assert.Equal("cat", BaseDB.Scalar("SELECT value FROM docpropvals WHERE id_doc=@p0 AND name='DpvP'", e));
			// full validation refuses a property that a target has already
			Assert.False(DBDoc.AddCustomProps(new List<int> { d }, Props("DpvP", "again"), true));
		}

		[Fact]
		public void LibraryDatabaseListsCategoriesBySourceFile()
		{
			// QuickDb writes a library file, which then becomes the file GetQuickDBFilePath
			// returns.
			string file = catalogue.QuickDb("INSERT INTO categories VALUES (1, 'ISO\\Bolts', 'ISO 4017', 2, 'g1');" +
				"INSERT INTO documents VALUES (1, 1, 'b1.par', 'Src/bolts.par', 'M6', 'd1'), (2, 1, 'b2.par', 'Src/bolts.par', 'M8', 'd2'), (3, 1, 'b3.par', 'Src/other.par', 'M10', 'd3');");
			Assert.Equal(file, QuickDBTools.GetQuickDBFilePath());
			var db = new LocalDb(file);
			db.TestConnection();
			var rows = db.GetCategories().Rows.Cast<System.Data.DataRow>().ToList();
			// Rows are per category and source file: bolts.par with two documents and other.par
			// with one.
			Assert.Equal(2, rows.Count);
			Assert.Equal("ISO\\Bolts", (string)rows[0]["branch"]);
			Assert.Equal("g1", (string)rows[0]["aguid"]);
			Assert.Equal(2, (int)rows[0]["version"]);
			Assert.Equal("Src/bolts.par", (string)rows[0]["sourcefilepath"]);
			Assert.Equal(2, (int)rows[0]["count"]);
			Assert.Equal(1, (int)rows[1]["count"]);
		}
	}
}
