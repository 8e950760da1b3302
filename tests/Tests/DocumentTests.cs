using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using AlleVia.Common.Streams;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Base.Cad;
using AlleVia.SMAP.Base.DB;
using AlleVia.SMAP.Base.DB.Executive;
using AlleVia.SMAP.Document;
using Xunit;

namespace Tests
{
	/// <summary>A fresh catalogue "dbadmin_doctests" for the document tests.</summary>
	public class DocTestCatalogue
	{
		public DocTestCatalogue()
		{
			Settings.DBName = "dbadmin_doctests";
			DbSettingsFromCmdInfo.dbSettingsFromCmd = false;
			using (var c = new MySql.Data.MySqlClient.MySqlConnection("Server=127.0.0.1;Port=3306;User ID=dbadmin;Password=dbadmin;SslMode=None"))
			{
				c.Open();
				new MySql.Data.MySqlClient.MySqlCommand("DROP DATABASE IF EXISTS dbadmin_doctests", c).ExecuteNonQuery();
			}
			BaseDB.CreateCatalogue(Settings.DBName);
		}
	}

	// Settings.DBName is process-wide: the tests that point it at their own catalogue share one collection.
	[Collection("Catalogue database")]
	public class DocumentTests : IClassFixture<DocTestCatalogue>
	{
		public DocumentTests(DocTestCatalogue db) { Settings.DBName = "dbadmin_doctests"; }

		static int Cat(string branch, string guid, int ver) => BaseDB.Insert("INSERT INTO categories (branch, aGUID, version) VALUES (@p0, @p1, @p2)", branch, guid, ver);
		static int Doc(int cat, string fp, STATUS st = STATUS.GENERATED) =>
			BaseDB.Insert("INSERT INTO documents (id_cat, filepath, partname, status) VALUES (@p0, @p1, @p2, @p3)", cat, fp, Path.GetFileNameWithoutExtension(fp), (int)st);

		static string PartFile(string branch, string guid, int version, string length)
		{
			string path = Path.Combine(Path.GetTempPath(), "doctests", Path.GetRandomFileName() + ".prt");
			var s = new SMAPStream { Branch = branch, GUID = guid, Version = version };
			s.Properties.Add(new SMAPProp { GUID = "len-" + guid, Name = "Length", Class = PROP_CLASS.INPUT, Format = VAL_FORMAT.Number });
			s.Variants.Add(new Dictionary<string, string> { { "len-" + guid, length } });
			CadServer.CADMan.GeneratePart(path, s, new Dictionary<string, string> { { "Author", "admin" } }, "Steel");
			return path;
		}

		[Fact]
		public void FilterByCategoryLoadsItsDocuments()
		{
			int a = Cat("Filter\\Bolts", "fa", 1), b = Cat("Filter\\Nuts", "fb", 1);
			int d1 = Doc(a, "/std/f/b1.prt"), d2 = Doc(a, "/std/f/b2.prt");
			Doc(b, "/std/f/n1.prt");
			var docs = new MultiDocArray();
			int changes = 0;
			docs.DataChanged += (s, e) => changes++;
			var term = new DocDNFTerm();
			term.AddDocClause(DOCATTRIB.CATEGORY, Comparation.EQ, a);
			docs.Filter.DocFilter.Add(term);

			docs.onFilterChanged();

			Assert.Equal(new[] { d1, d2 }, docs.Cast<DictionaryEntry>().Select(e => ((DBDocument)e.Value).ID).OrderBy(i => i));
			Assert.IsType<StdDocument>(docs[d1]);
			Assert.Equal(1, changes);
		}

		[Fact]
		public void ReadingAPartFileStreamGivesItsCategoryGuidAndVersion()
		{
			string path = PartFile("Read/Screws/Hexagon", "guid-read", 4, "20");
			var cat = new Category();
			bool changed = false;

			cat.ReadSmapInfo(path, ref changed, false, false);

			Assert.True(changed);
			Assert.Equal("Read\\Screws\\Hexagon", cat.Branch);
			Assert.Equal("guid-read", cat.GUIDVer.GUID);
			Assert.Equal(4, cat.GUIDVer.Version);
			Assert.Equal(path, cat.GetISmapDoc(-2).FilePath);
		}

		[Fact]
		public void SynchronizingUpdatesTheDatabaseRow()
		{
			string path = PartFile("Sync/Pins", "guid-sync", 2, "30");
			int old = Cat("Sync\\Old", "guid-old", 1);
			int id = Doc(old, path, STATUS.NOT_EXISTING);
			var cat = new Category { CheckVersion = true };
			bool changed = false;
			cat.ReadSmapInfo(path, ref changed, false, false);
			cat.GetISmapDoc(-2).SourceFP = "/src/pins.prt";

			cat.Synchronize(ref changed);

			var row = BaseDB.Select("SELECT d.id_cat, d.status, d.sourcefilepath, c.branch, c.aGUID, c.version FROM documents d JOIN categories c ON c.id_cat=d.id_cat WHERE d.id_doc=@p0", id).Rows[0];
			Assert.Equal(cat.ID, Convert.ToInt32(row["id_cat"]));
			Assert.NotEqual(old, cat.ID);
			Assert.Equal((int)STATUS.GENERATED, Convert.ToInt32(row["status"]));
			Assert.Equal("/src/pins.prt", row["sourcefilepath"]);
			Assert.Equal("Sync\\Pins", row["branch"]);
			Assert.Equal("guid-sync", row["aGUID"]);
			Assert.Equal(2, Convert.ToInt32(row["version"]));
			var doc = new StdDocument(id);
			Assert.Equal("Steel", doc.Properties.GetCad(CAD_ID.MATERIAL));
			Assert.Equal("admin", doc.Properties.GetCustom("Author"));
		}

		[Fact]
		public void GeneratingWritesThePartFileAndMarksTheDocumentGenerated()
		{
			string src = PartFile("Gen/Washers", "guid-gen", 1, "8");
			var cat = new Category();
			bool changed = false;
			cat.ReadSmapInfo(src, ref changed, false, false);
			cat.Synchronize(ref changed);
			string target = Path.Combine(Path.GetTempPath(), "doctests", Path.GetRandomFileName() + ".prt");
			int id = cat.GetISmapDoc(cat.Cast<DictionaryEntry>().Select(e => (int)e.Key).First()).ID;
			BaseDB.Execute("UPDATE documents SET filepath=@p1, status=@p2 WHERE id_doc=@p0", id, target, (int)STATUS.NOT_GENERATED);

			new StdDocument(id).Generate(new LogMan(), false, null, false);

			var info = new SMAPInfo();
			info.Read(target);
			Assert.Equal("guid-gen", info.stream.GUID);
			Assert.Equal("8", info.stream.Variants[0].Values.Single());
			Assert.Equal("Steel", CadServer.CADMan.GetMaterial(target));
			Assert.Equal(STATUS.GENERATED, new StdDocument(id).StatusID);
		}
	}
}
