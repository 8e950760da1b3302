using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using AlleVia.Common.Streams;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Base.Cad;
using AlleVia.SMAP.Base.DB;
using AlleVia.SMAP.Base.DB.Executive;
using AlleVia.SMAP.Controls;
using AlleVia.SMAP.Document;
using AlleVia.SMAP.GUIDS;
using AlleVia.SMAP.PartEditor;
using AlleVia.SMAP.Utilities.Importing;
using Xunit;

namespace Tests
{
	/// <summary>A fresh catalogue "dbadmin_partappstests" for the part editor and GUID tests.</summary>
	public class PartAppsCatalogue
	{
		public PartAppsCatalogue()
		{
			Settings.DBName = "dbadmin_partappstests";
			DbSettingsFromCmdInfo.dbSettingsFromCmd = false;
			using (var c = new MySql.Data.MySqlClient.MySqlConnection("Server=127.0.0.1;Port=3306;User ID=dbadmin;Password=dbadmin;SslMode=None"))
			{
				c.Open();
				new MySql.Data.MySqlClient.MySqlCommand("DROP DATABASE IF EXISTS dbadmin_partappstests", c).ExecuteNonQuery();
			}
			BaseDB.CreateCatalogue(Settings.DBName);
		}
	}

	[Collection("Catalogue database")]
	public class PartAppsTests : IClassFixture<PartAppsCatalogue>, IDisposable
	{
		readonly string dir = Path.Combine(Path.GetTempPath(), "partappstests", Path.GetRandomFileName());
		readonly string std;
		readonly IEnumerable<string> oldAll = Settings.StandardFoldersAll;
		readonly string oldStd = Settings.StandardFolder;

		public PartAppsTests(PartAppsCatalogue db)
		{
			Settings.DBName = "dbadmin_partappstests";
			std = Path.Combine(dir, "Standard");
			Directory.CreateDirectory(std);
			Settings.StandardFolder = std;
			Settings.StandardFoldersAll = new[] { std };
		}

		public void Dispose()
		{
			Settings.StandardFolder = oldStd;
			Settings.StandardFoldersAll = oldAll;
		}

		static int Count(string sql, params object[] args) => Convert.ToInt32(BaseDB.Scalar(sql, args));

		/// <summary>Runs the job; every dialog it opens is first given to fill (if any) and then closed with OK.</summary>
		static T Answer<T>(Func<T> job, Action<Form> fill = null)
		{
			EventHandler idle = (s, e) =>
			{
				foreach (Form f in new ArrayList(Application.OpenForms))
					if (f.Modal && f.DialogResult == DialogResult.None)
					{
						fill?.Invoke(f);
						f.DialogResult = DialogResult.OK;
					}
			};
			Application.Idle += idle;
			try { return job(); }
			finally { Application.Idle -= idle; }
		}

		static T Find<T>(Form f, string name) where T : Control => (T)f.Controls.Find(name, true).Single();

		[Fact]
		public void AddSinglePartWritesAPartThatRegisters()
		{
			string path = Path.Combine(dir, "Assembly", "Hex bolt.prt");
			CadServer.CADMan.GeneratePart(path, null, new Dictionary<string, string> { { "Supplier", "ACME" } }, "Steel");

			bool ok = Answer(() => new PartEditorApp(null).AddSinglePart(ref path, PART_TYPE.PART_PENG_N, 0),
				f => ((DataTable)Find<DataGridView>(f, "grid").DataSource).Rows.Add("Length", "INPUT", "", "40"));
			new Import().Import_STD(new CountableWrapStringDict(new[] { path }), false, false, "Adding", false, 1);

			Assert.True(ok);
			Assert.Equal(Path.Combine(std, "Hex bolt", "Hex bolt.prt"), path);
			Assert.Equal(1, Count("SELECT COUNT(*) FROM documents d JOIN categories c ON c.id_cat=d.id_cat WHERE d.filepath=@p0 AND c.branch='Hex bolt'", path));
			string guid = "";
			DataGuide.dg.AssignCustomGUID("Length", ref guid);
			var doc = new StdDocument(path);
			Assert.Equal("40", doc.Properties[Count("SELECT id_prop FROM properties WHERE id_guid=@p0", guid)]);
			Assert.Equal("ACME", doc.Properties.GetCustom("Supplier"));
		}

		[Fact]
		public void EditingTheBranchMovesTheDocumentToThatCategory()
		{
			string path = Path.Combine(std, "Old", "nut.prt");
			CadServer.CADMan.GeneratePart(path, new SMAPStream { Branch = "Old", GUID = "g-old", Version = 1 }, null, "Brass");
			new Import().Import_STD(new CountableWrapStringDict(new[] { path }), false, false, "Adding", false, 1);
			var doc = new StdDocument(path);
			var app = new PartEditorApp(null);

			var res = Answer(() => app.Edit(doc, EDIT_MODE.DB_EDIT, PART_TYPE.UNDEFINED, ""), f => Find<TextBox>(f, "txtBranch").Text = @"New\Nuts");

			Assert.Equal(EDIT_RESULT.eOk, res);
			Assert.Equal(@"New\Nuts", Convert.ToString(BaseDB.Scalar("SELECT c.branch FROM documents d JOIN categories c ON c.id_cat=d.id_cat WHERE d.filepath=@p0", path)));
			Assert.Equal(0, DBCat.GetDocCountByIDCat(doc.ID_Cat));
			Assert.Equal(app.LastEditedCategory.ID, new StdDocument(path).ID_Cat);
		}

		[Fact]
		public void MultiEditWritesChangedFilePropertiesToFileAndCatalogue()
		{
			string a = Path.Combine(std, "Multi", "a.prt"), b = Path.Combine(std, "Multi", "b.prt");
			foreach (string p in new[] { a, b })
				CadServer.CADMan.GeneratePart(p, new SMAPStream { Branch = "Multi", GUID = "g-multi", Version = 1 }, new Dictionary<string, string> { { "Author", "ann" } }, "Steel");
			new Import().Import_STD(new CountableWrapStringDict(new[] { a, b }), false, false, "Adding", false, 1);
			var docs = new MultiDocArray();
			docs.Filter.DocFilter.Add(new DocDNFTerm());
			docs.onFilterChanged();
			var grid = new DocumentListView { DataSource_NEW = new DocGroupReport { DataSource = docs } };
			var me = new MultiEdit();

			var edited = Answer(() => me.RunEditor(grid, false, true, CheckState.Indeterminate), f =>
			{
				var t = (DataTable)Find<DataGridView>(f, "grid").DataSource;
				t.Select("[#part]='a'")[0]["Author"] = "bob";
				t.Select("[#part]='a'")[0]["#material"] = "Copper";
			});
			me.Update(edited, new Dictionary<string, string> { { a, "Steel" }, { b, "Steel" } });

			Assert.Single(edited);
			Assert.Equal("bob", CadServer.CADMan.GetFileProperties(a)["Author"]);
			Assert.Equal("Copper", CadServer.CADMan.GetMaterial(a));
			Assert.Equal("ann", CadServer.CADMan.GetFileProperties(b)["Author"]);
			Assert.Equal("bob", new StdDocument(a).Properties.GetCustom("Author"));
		}

		[Fact]
		public void CustomPropertyNamesGetStableGuids()
		{
			string a = "", b = "", c = "", d = "";
			DataGuide.dg.AssignCustomGUID("Supplier", ref a);
			DataGuide.dg.AssignCustomGUID(" supplier", ref b);
			DataGuide.dg.AssignCustomGUID("Colour", ref c);
			BaseDB.Insert("INSERT INTO properties (name, id_guid, smap_type) VALUES ('Finish', 'guid-of-finish', 400)");
			DataGuide.dg.AssignCustomGUID("Finish", ref d);

			Assert.Equal(a, b);
			Assert.NotEqual(a, c);
			Assert.Equal(32, a.Length);
			Assert.Equal("guid-of-finish", d);
		}
	}
}
