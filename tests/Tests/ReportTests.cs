/*
 * Tests the document-group report, the property storage that chooses and saves report columns, the
 * cache of properties per category, and the per-language priority names, each against a fresh
 * catalogue database. Each test inserts category, property, document and value rows through the
 * CatalogueRows helpers, then builds a report or reloads a cache and checks the table it yields.
 * xUnit creates a new instance for each test, so every test gets its own catalogue field, and
 * Dispose restores the settings afterwards.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.IO;
using System.Linq;
using AlleVia.Common.Streams;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Base.DB;
using AlleVia.SMAP.Document;
using Xunit;
using static Tests.CatalogueRows;

namespace Tests
{
	public class ReportTests : IDisposable
	{
		readonly TestCatalogue catalogue = new TestCatalogue("dbadmin_reptests");

		public void Dispose() => catalogue.Dispose();

		/// <summary>
		/// Builds a document set filtered to one category by a single-clause DNF term; callers
		/// configure the report first and then call onFilterChanged.
		/// </summary>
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
			int d1 = Doc(a, "/std/B1.prt"), d2 = Doc(a, "/std/B2.prt");
			// d1 has Length and Diameter, d2 only Length, and N1 in category b has Length 99,
			// which the filter must exclude.
			Val(d1, len, "10"); Val(d2, len, "20"); Val(d1, dia, "5");
			Val(Doc(b, "/std/N1.prt"), len, "99");
			var docs = Filtered(a);
			var rep = new DocGroupReport { DataSource = docs };
			rep.DAfilter.AddFrom(new[] { DOCATTRIB.DOC_partname });
			rep.Pfilter.Add(len);
			docs.onFilterChanged();

			DataTable t = rep.Table;
			// The columns are the id, the chosen attribute, then the chosen property under its id
			// as name; Diameter is absent because only Length is in Pfilter.
			Assert.Equal(new[] { "id_doc", "DOC_partname", len.ToString() }, t.Columns.Cast<DataColumn>().Select(c => c.ColumnName));
			Assert.Equal("Length", t.Columns[len.ToString()].Caption);
			// The rows are sorted so the check does not depend on database order; N1's 99 must not
			// appear.
			Assert.Equal(new[] { "B1:10", "B2:20" }, t.Rows.Cast<DataRow>().Select(r => r["DOC_partname"] + ":" + r[len.ToString()]).OrderBy(s => s));
		}

		[Fact]
		public void PropertyStorageHidesTheColumnsOfInvisibleProperties()
		{
			int a = Cat("Rep\\Shown");
			int p1 = Prop("Shown", PROP_CLASS.INPUT), p2 = Prop("Hidden", PROP_CLASS.INPUT);
			Val(Doc(a, "/std/S1.prt"), p1, "x");
			var rep = new DocGroupReport { DataSource = Filtered(a), PropertyStorage = new PropertyStorage() };
			// No Pfilter is set here, so the storage decides the columns; p2 has no values but is
			// made invisible.
			rep.PropertyStorage.Prop.FindByID_Prop(p2).Visible = false;
			((MultiDocArray)rep.DataSource).onFilterChanged();

			Assert.True(rep.Table.Columns.Contains(p1.ToString()));
			Assert.False(rep.Table.Columns.Contains(p2.ToString()));
		}

		[Fact]
		public void PropertyStorageStoresTheColumnChoice()
		{
			// A unique file name keeps separate runs from reading each other's stored choice.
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
		public void CategoryCharacteristicsAreThePropertiesOfItsDocumentsBelowFileProperties()
		{
			int a = Cat("Merk\\A");
			int input = Prop("Width", PROP_CLASS.INPUT), file = Prop("Author", PROP_CLASS.FILE_PROPERTY), other = Prop("Unused", PROP_CLASS.INPUT);
			int d = Doc(a, "/std/M1.prt");
			Val(d, input, "1"); Val(d, file, "me");

			// Only Width is expected: Author is a file property, and Unused has no value in the
			// category's documents.
			Assert.Equal(new[] { input }, DBCache.CatProp.FindByIDs_CAT(new[] { a }));
		}

		[Fact]
		public void PriorityNamesAreReplacedAndReportedPerLanguage()
		{
			string lang = ((int)Core.DbLanguage).ToString();
			// Priority 5 is added before the truncation, so its name must not survive it.
			Administrative.AddPriority(5, lang, "gone");
			Administrative.Truncate(TBLNames.PrTab);
			Administrative.AddPriority(3, lang, "High");
			Administrative.AddPriority(4, lang, DBNull.Value);
			// Reload so PriorityDisp reads the rewritten table.
			PriorityDisp.Reload();

			DataTable t = PriorityDisp.Report(true).Data;
			// The report holds ten rows whether or not a priority has a name; the rows at indexes
			// 3, 4 and 5 are checked.
			Assert.Equal(10, t.Rows.Count);
			Assert.Equal(new object[] { "High", DBNull.Value, DBNull.Value }, new[] { 3, 4, 5 }.Select(i => t.Rows[i][lang]));
		}
	}
}
