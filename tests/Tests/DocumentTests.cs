/*
 * Tests the document objects: loading a MultiDocArray through a filter made of DocDNFTerm clauses,
 * synchronising a category read from a part file into the database, and generating a part file
 * from a database row. Category.ReadSmapInfo must run before Synchronize, which writes the
 * category and its documents. StdDocument then reads a document back by id.
 */
using System;
using System.Collections;
using System.IO;
using System.Linq;
using AlleVia.Common.Streams;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Base.Cad;
using AlleVia.SMAP.Base.DB;
using AlleVia.SMAP.Document;
using Xunit;
using static Tests.CatalogueRows;

namespace Tests
{
	public class DocumentTests : IDisposable
	{
		readonly TestCatalogue catalogue = new TestCatalogue("dbadmin_doctests");

		public void Dispose() => catalogue.Dispose();

		[Fact]
		public void FilterLoadsTheDocumentsOfAnyTermWhoseClausesAllHold()
		{
			int a = Cat("Filter\\Bolts"), b = Cat("Filter\\Nuts");
			Doc(a, "/std/f/b1.prt");
			int d2 = Doc(a, "/std/f/b2.prt"), n1 = Doc(b, "/std/f/n1.prt");
			var docs = new MultiDocArray();
			int changes = 0;
			docs.DataChanged += (s, e) => changes++;
			var bolt = new DocDNFTerm();
			bolt.AddDocClause(DOCATTRIB.CATEGORY, Comparation.EQ, a);
			// Clauses in one term must all hold, so b1.prt fails this term; the terms themselves
			// are alternatives.
			bolt.AddDocClause(DOCATTRIB.DOC_filepath, Comparation.EQ, "/std/f/b2.prt");
			var nuts = new DocDNFTerm();
			nuts.AddDocClause(DOCATTRIB.CATEGORY, Comparation.EQ, b);
			docs.Filter.DocFilter.AddRange(new[] { bolt, nuts });

			docs.onFilterChanged();

			Assert.Equal(new[] { d2, n1 }, docs.Cast<DictionaryEntry>().Select(e => ((DBDocument)e.Value).ID).OrderBy(i => i));
			Assert.IsType<StdDocument>(docs[d2]);
			// onFilterChanged raises DataChanged once for the whole reload.
			Assert.Equal(1, changes);
		}

		[Fact]
		public void SynchronizingUpdatesTheDatabaseRow()
		{
			// Writes a part file carrying the branch Sync/Pins, a guid, version 2 and one variant
			// value.
			string path = catalogue.Part("Sync/pins.prt", "Sync/Pins", "guid-sync", 2, "30");
			int old = Cat("Sync\\Old");
			// The row starts in another category with status NOT_EXISTING.
			int id = Doc(old, path, status: STATUS.NOT_EXISTING);
			var cat = new Category { CheckVersion = true };
			bool changed = false;
			cat.ReadSmapInfo(path, ref changed, false, false);
			Assert.True(changed);
			cat.GetISmapDoc(-2).SourceFP = "/src/pins.prt";

			// The existing row, matched by file path, keeps its id but moves to a new category
			// built from the file, with status GENERATED and the source path set above.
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
			// The material and the Author value of the written part were read into the document's
			// properties.
			Assert.Equal("Steel", doc.Properties.GetCad(CAD_ID.MATERIAL));
			Assert.Equal("admin", doc.Properties.GetCustom("Author"));
		}

		[Fact]
		public void GeneratingWritesThePartFileAndMarksTheDocumentGenerated()
		{
			string src = catalogue.Part("Gen/src.prt", "Gen/Washers", "guid-gen", 1, "8");
			var cat = new Category();
			bool changed = false;
			cat.ReadSmapInfo(src, ref changed, false, false);
			cat.Synchronize(ref changed);
			string target = Path.Combine(catalogue.Std, "Gen", "w8.prt");
			int id = cat.GetISmapDoc(cat.Cast<DictionaryEntry>().Select(e => (int)e.Key).First()).ID;
			// Points the document at a new path and marks it not generated, so Generate has a file
			// to write.
			BaseDB.Execute("UPDATE documents SET filepath=@p1, status=@p2 WHERE id_doc=@p0", id, target, (int)STATUS.NOT_GENERATED);

			new StdDocument(id).Generate(new LogMan(), false, null, false);

			var info = new SMAPInfo();
			info.Read(target);
			Assert.Equal("guid-gen", info.stream.GUID);
			// The written file carries the category guid and the variant value from the source.
			Assert.Equal("8", info.stream.Variants[0].Values.Single());
			Assert.Equal("Steel", CadServer.CADMan.GetMaterial(target));
			Assert.Equal(STATUS.GENERATED, new StdDocument(id).StatusID);
		}
	}
}
