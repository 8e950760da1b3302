using System;
using System.ComponentModel;
using System.Data;
using System.IO;
using System.Linq;
using AlleVia.Common.Streams;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Base.DB;
using AlleVia.SMAP.Base.DB.Executive;
using AlleVia.SMAP.Document;
using Xunit;

namespace Tests
{
	/// <summary>A fresh catalogue "dbadmin_reptests" for the report tests.</summary>
	public class RepTestCatalogue
	{
		public RepTestCatalogue()
		{
			Settings.DBName = "dbadmin_reptests";
			DbSettingsFromCmdInfo.dbSettingsFromCmd = false;
			using (var c = new MySql.Data.MySqlClient.MySqlConnection("Server=127.0.0.1;Port=3306;User ID=dbadmin;Password=dbadmin;SslMode=None"))
			{
				c.Open();
				new MySql.Data.MySqlClient.MySqlCommand("DROP DATABASE IF EXISTS dbadmin_reptests", c).ExecuteNonQuery();
			}
			BaseDB.CreateCatalogue(Settings.DBName);
		}
	}

	[Collection("Catalogue database")]
	public class ReportTests : IClassFixture<RepTestCatalogue>
	{
		public ReportTests(RepTestCatalogue db) { Settings.DBName = "dbadmin_reptests"; }

		static int Cat(string branch) => BaseDB.Insert("INSERT INTO categories (branch, aGUID, version) VALUES (@p0, @p1, 1)", branch, Guid.NewGuid().ToString());
		static int Doc(int cat, string name) => BaseDB.Insert("INSERT INTO documents (id_cat, filepath, partname) VALUES (@p0, @p1, @p2)", cat, "/std/" + name + ".prt", name);
		static int Prop(string name, PROP_CLASS cls) => BaseDB.Insert("INSERT INTO properties (name, id_guid, smap_type) VALUES (@p0, @p1, @p2)", name, Guid.NewGuid().ToString(), (int)cls);
		static void Val(int doc, int prop, string v) => BaseDB.Execute("INSERT INTO docpropvalues (id_doc, id_prop, value) VALUES (@p0, @p1, @p2)", doc, prop, v);

		static MultiDocArray Filtered(int cat)
		{
			var docs = new MultiDocArray();
			var t = new DocDNFTerm();
			t.AddDocClause(DOCATTRIB.CATEGORY, Comparation.EQ, cat);
			docs.Filter.DocFilter.Add(t);
			return docs;
		}

		[Fact]
		public void DocGroupReportHasOneRowPerDocumentWithTheChosenProperties()
		{
			int a = Cat("Rep\\Bolts"), b = Cat("Rep\\Nuts");
			int len = Prop("Length", PROP_CLASS.INPUT), dia = Prop("Diameter", PROP_CLASS.INPUT);
			int d1 = Doc(a, "B1"), d2 = Doc(a, "B2");
			Val(d1, len, "10"); Val(d2, len, "20"); Val(d1, dia, "5");
			Val(Doc(b, "N1"), len, "99");
			var docs = Filtered(a);
			var rep = new DocGroupReport { DataSource = docs };
			rep.DAfilter.AddFrom(new[] { DOCATTRIB.DOC_partname });
			rep.Pfilter.Add(len);
			docs.onFilterChanged();

			DataTable t = rep.Table;
			Assert.Equal(new[] { "id_doc", "DOC_partname", len.ToString() }, t.Columns.Cast<DataColumn>().Select(c => c.ColumnName));
			Assert.Equal("Length", t.Columns[len.ToString()].Caption);
			Assert.Equal(new[] { "B1:10", "B2:20" }, t.Rows.Cast<DataRow>().Select(r => r["DOC_partname"] + ":" + r[len.ToString()]).OrderBy(s => s));
		}

		[Fact]
		public void PropertyStorageHidesTheColumnsOfInvisibleProperties()
		{
			int a = Cat("Rep\\Shown");
			int p1 = Prop("Shown", PROP_CLASS.INPUT), p2 = Prop("Hidden", PROP_CLASS.INPUT);
			Val(Doc(a, "S1"), p1, "x");
			var rep = new DocGroupReport { DataSource = Filtered(a), PropertyStorage = new PropertyStorage() };
			rep.PropertyStorage.Prop.FindByID_Prop(p2).Visible = false;
			((MultiDocArray)rep.DataSource).onFilterChanged();

			Assert.True(rep.Table.Columns.Contains(p1.ToString()));
			Assert.False(rep.Table.Columns.Contains(p2.ToString()));
		}

		[Fact]
		public void PropertyStorageStoresTheColumnChoice()
		{
			string file = Path.Combine(Path.GetTempPath(), "reptests-" + Guid.NewGuid() + ".str");
			var s = new PropertyStorage { SourceFileName = file };
			var r = (PropertyStorageSet.PropRow)s.Prop.NewRow();
			r.ID_Prop = 7; r.GUID = "g7"; r.Visible = false;
			s.Prop.Rows.Add(r);
			s.Store(null);

			var back = new PropertyStorage();
			((ISupportInitialize)back).BeginInit();
			back.SourceFileName = file;
			((ISupportInitialize)back).EndInit();
			Assert.False(back.Prop.FindByID_Prop(7).Visible);
			Assert.Equal("g7", back.Prop.FindByID_Prop(7).GUID);
		}

		[Fact]
		public void CatDictReportRowsCarryTheDocumentCount()
		{
			int a = Cat("Count\\Two"), b = Cat("Count\\None");
			Doc(a, "C1"); Doc(a, "C2");
			var cats = new CatDict { LoadDocCounts = true };
			var rep = new CatDictReport { DataSource = cats };
			cats.DB_Load();

			Assert.Equal(2, rep.CatTable.FindByid_cat(a).DocCount);
			Assert.Equal(0, rep.CatTable.FindByid_cat(b).DocCount);
		}

		[Fact]
		public void CategoryCharacteristicsAreThePropertiesOfItsDocumentsBelowFileProperties()
		{
			int a = Cat("Merk\\A");
			int input = Prop("Width", PROP_CLASS.INPUT), file = Prop("Author", PROP_CLASS.FILE_PROPERTY), other = Prop("Unused", PROP_CLASS.INPUT);
			int d = Doc(a, "M1");
			Val(d, input, "1"); Val(d, file, "me");

			Assert.Equal(new[] { input }, DBCache.CatProp.FindByIDs_CAT(new[] { a }));
		}

		[Fact]
		public void PriorityReportHasTheNamesPerLanguageColumn()
		{
			string lang = ((int)Core.DbLanguage).ToString();
			Administrative.Truncate(TBLNames.PrTab);
			Administrative.AddPriority(3, lang, "High");
			PriorityDisp.Reload();

			DataTable t = PriorityDisp.Report(true).Data;
			Assert.Equal(10, t.Rows.Count);
			Assert.Equal("High", t.Rows[3][lang]);
		}
	}
}
