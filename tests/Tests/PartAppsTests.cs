/*
 * Tests the part-editor apps on a throwaway catalogue. Each modal dialog is filled by the Answer
 * helper, which finds controls by name through MainWindow.Find and then closes the dialog with OK.
 * Results are checked in the catalogue tables and in the part files through the CAD server.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Base.Cad;
using AlleVia.SMAP.Base.DB;
using AlleVia.SMAP.Controls;
using AlleVia.SMAP.Document;
using AlleVia.SMAP.GUIDS;
using AlleVia.SMAP.PartEditor;
using Xunit;
using static Tests.CatalogueRows;
using static Tests.MainWindow;

namespace Tests
{
	public class PartAppsTests : IDisposable
	{
		readonly TestCatalogue catalogue = new TestCatalogue("dbadmin_partappstests");

		public void Dispose() => catalogue.Dispose();

		/// <summary>Answers every dialog: fills it in, then closes it with OK.</summary>
		static Dialogs Answer(Action<Form> fill) => new Dialogs(f => { fill(f); Dialogs.Close(f, DialogResult.OK); });

		[Fact]
		public void AddSinglePartWritesAPartThatRegisters()
		{
			string path = Path.Combine(catalogue.Dir, "Assembly", "Hex bolt.prt");
			// The source part has a Supplier file property and Steel material.
			CadServer.CADMan.GeneratePart(path, null, new Dictionary<string, string> { { "Supplier", "ACME" } }, "Steel");

			bool ok;
			// Adds a Length input with value 40 to the editor's grid.
			using (Answer(f => ((DataTable)Find<DataGridView>(f, "grid").DataSource).Rows.Add("Length", "INPUT", "", "40")))
				ok = new PartEditorApp(null).AddSinglePart(ref path, PART_TYPE.PART_PENG_N, 0);
			// AddSinglePart writes the file to its new place; registering it is a separate step.
			TestCatalogue.RegisterFiles(path);

			Assert.True(ok);
			// The part is moved under Std into a folder named after the part, which also becomes
			// the branch.
			Assert.Equal(Path.Combine(catalogue.Std, "Hex bolt", "Hex bolt.prt"), path);
			Assert.Equal(1, Count("SELECT COUNT(*) FROM documents d JOIN categories c ON c.id_cat=d.id_cat WHERE d.filepath=@p0 AND c.branch='Hex bolt'", path));
			string guid = "";
			DataGuide.dg.AssignCustomGUID("Length", ref guid);
			var doc = new StdDocument(path);
			// The property id is looked up through the guid AssignCustomGUID gives for Length;
			// Count serves as an integer scalar.
			Assert.Equal("40", doc.Properties[Count("SELECT id_prop FROM properties WHERE id_guid=@p0", guid)]);
			Assert.Equal("ACME", doc.Properties.GetCustom("Supplier"));
		}

		[Fact]
		public void EditingTheBranchMovesTheDocumentToThatCategory()
		{
			string path = catalogue.Register("Old/nut")[0];
			var doc = new StdDocument(path);
			var app = new PartEditorApp(null);

			EDIT_RESULT res;
			using (Answer(f => Find<TextBox>(f, "txtBranch").Text = @"New\Nuts"))
				res = app.Edit(doc, EDIT_MODE.DB_EDIT, PART_TYPE.UNDEFINED, "");

			Assert.Equal(EDIT_RESULT.eOk, res);
			Assert.Equal(@"New\Nuts", Convert.ToString(BaseDB.Scalar("SELECT c.branch FROM documents d JOIN categories c ON c.id_cat=d.id_cat WHERE d.filepath=@p0", path)));
			// The old category is left with no documents.
			Assert.Equal(0, DBCat.GetDocCountByIDCat(doc.ID_Cat));
			Assert.Equal(app.LastEditedCategory.ID, new StdDocument(path).ID_Cat);
		}

		[Fact]
		public void MultiEditWritesChangedFilePropertiesToFileAndCatalogue()
		{
			string a = catalogue.Part("Multi/a.prt", "Multi", "g-multi"), b = catalogue.Part("Multi/b.prt", "Multi", "g-multi");
			TestCatalogue.RegisterFiles(a, b);
			var docs = new MultiDocArray();
			// A term with no clauses matches every document.
			docs.Filter.DocFilter.Add(new DocDNFTerm());
			docs.onFilterChanged();
			var grid = new DocumentListView { DataSource_NEW = new DocGroupReport { DataSource = docs } };
			var me = new MultiEdit();

			MultiDocArray edited;
			using (Answer(f =>
			{
				var t = (DataTable)Find<DataGridView>(f, "grid").DataSource;
				// Only the row of part a is changed: a custom property and the material.
				t.Select("[#part]='a'")[0]["Author"] = "bob";
				t.Select("[#part]='a'")[0]["#material"] = "Copper";
			}))
				edited = me.RunEditor(grid, false, true, CheckState.Indeterminate);
			me.Update(edited, new Dictionary<string, string> { { a, "Steel" }, { b, "Steel" } });

			// Only the changed document is returned.
			Assert.Single(edited);
			Assert.Equal("bob", CadServer.CADMan.GetFileProperties(a)["Author"]);
			Assert.Equal("Copper", CadServer.CADMan.GetMaterial(a));
			// Part b's file keeps its Author, so rows that were not changed are not written.
			Assert.Equal("admin", CadServer.CADMan.GetFileProperties(b)["Author"]);
			Assert.Equal("bob", new StdDocument(a).Properties.GetCustom("Author"));
		}

		[Fact]
		public void CustomPropertyNamesGetStableGuids()
		{
			string a = "", b = "", c = "", d = "";
			DataGuide.dg.AssignCustomGUID("Supplier", ref a);
			// A leading space and a different case give the same guid.
			DataGuide.dg.AssignCustomGUID(" supplier", ref b);
			DataGuide.dg.AssignCustomGUID("Colour", ref c);
			// For a name already in properties, that row's guid is returned instead of a new one.
			BaseDB.Insert("INSERT INTO properties (name, id_guid, smap_type) VALUES ('Finish', 'guid-of-finish', 400)");
			DataGuide.dg.AssignCustomGUID("Finish", ref d);

			Assert.Equal(a, b);
			Assert.NotEqual(a, c);
			Assert.Equal(32, a.Length);
			Assert.Equal("guid-of-finish", d);
		}
	}
}
