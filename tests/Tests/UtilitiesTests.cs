/*
 * Tests the importing, resume and upgrade utilities against a fresh catalogue database and fresh
 * folders from TestCatalogue. Part files are generated through the CAD server with streams
 * carrying a branch and GUID, registered through Import, and then the documents, categories, paths
 * and property values in the database are checked. The resume test stores RegisterStandardOptions,
 * stops an import through an AbortEnable handler and restarts from the stored position. The
 * upgrade test compares catalogue rows with a SQLite library written by QuickDb and checks the
 * add, update and delete counts for each upgrade type before applying them.
 */
using System;
using System.Collections.Generic;
using System.IO;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Base.Cad;
using AlleVia.SMAP.Base.DB;
using AlleVia.SMAP.Document;
using AlleVia.SMAP.Utilities.Importing;
using AlleVia.SMAP.Utilities.UpgradeCommandN;
using Xunit;
using static Tests.CatalogueRows;

namespace Tests
{
	public class UtilitiesTests : IDisposable
	{
		readonly TestCatalogue catalogue = new TestCatalogue("dbadmin_utiltests");

		public void Dispose() => catalogue.Dispose();

		[Fact]
		public void RegisteringAFolderOfPartFilesFillsTheCatalogue()
		{
			// Two categories come from the streams' branches and GUIDs; the text file beside them
			// checks that files that are not parts are skipped.
			string a = catalogue.Part("Reg/Bolts/b1.prt", "Reg/Bolts", "g-bolts"), b = catalogue.Part("Reg/Nuts/n1.prt", "Reg/Nuts", "g-nuts"), std = catalogue.Std;
			File.WriteAllText(Path.Combine(std, "Reg", "notes.txt"), "not a CAD document");
			var imp = new Import();
			var log = new StringLogger();
			// DeRegister sits in finally so the logger is detached even if the import throws.
			log.Register(LogEvent.entryAddedToDB);
			try
			{
				var files = imp.LoadFiles(Path.Combine(std, "Reg"), true, "*", ImportMode.STRUCT);
				imp.SavePaths2DB(new CountableWrapStringDict(new[] { Path.Combine(std, "Reg") }), true);
				// Registering the nested Bolts folder after Reg must not add a row: the assert
				// below expects one paths row starting with the Reg path.
				imp.SavePaths2DB(new CountableWrapStringDict(new[] { Path.Combine(std, "Reg", "Bolts") }), true);
				imp.Import_STD(new CountableWrapStringDict(files), false, false, "Adding", false, 1);
			}
			finally { log.DeRegister(); }

			// The C# literal yields SQL 'Reg\\Bolts', which MySQL reads as Reg\Bolts, so the
			// slash-separated branch is stored with a backslash.
			Assert.Equal(1, Count("SELECT COUNT(*) FROM documents d JOIN categories c ON c.id_cat=d.id_cat WHERE d.filepath=@p0 AND c.aGUID='g-bolts' AND c.branch='Reg\\\\Bolts'", a));
			Assert.Equal(1, Count("SELECT COUNT(*) FROM documents d JOIN categories c ON c.id_cat=d.id_cat WHERE d.filepath=@p0 AND c.aGUID='g-nuts'", b));
			// The Length property is looked up by the GUID Part gives it, "len-" plus the category
			// GUID; Part's default value is 10.
			Assert.Equal("10", new StdDocument(a).Properties[Count("SELECT id_prop FROM properties WHERE id_guid='len-g-bolts'")]);
			Assert.Equal(0, Count("SELECT COUNT(*) FROM documents WHERE filepath LIKE '%notes.txt'"));
			Assert.Equal(1, Count("SELECT COUNT(*) FROM paths WHERE Path LIKE @p0", Path.Combine(std, "Reg") + "%"));
			// Each log entry starts with the file path and a tab.
			Assert.Contains(log.Entries.Values, e => e.StartsWith(a + "\t"));
		}

		[Fact]
		public void APartFileWithoutStreamAsksForThePartEditor()
		{
			string path = Path.Combine(catalogue.Std, "NoStream", "p.prt");
			CadServer.CADMan.GeneratePart(path, null, null, "Steel");
			var imp = new Import();
			var asked = new List<string>();
			// The handler records the path and sets the category to null, and the test expects no
			// document row for it.
			imp.PartEditNeeded += (ref Category c, string p, string msg) => { asked.Add(p); c = null; };

			imp.Import_STD(new CountableWrapStringDict(new[] { path }), false, false, "Adding", false, 1);

			Assert.Equal(new[] { path }, asked);
			Assert.Equal(0, Count("SELECT COUNT(*) FROM documents WHERE filepath=@p0", path));
		}

		[Fact]
		public void ResumeOptionsRoundTripAndAStoppedRunKeepsItsPosition()
		{
			string[] files = catalogue.MakeParts("Res/r1", "Res/r2", "Res/r3");
			RegisterStandardOptions.RegisterType = RegisterStandardOptions.ERegisterType.Folders;
			var opts = new RegisterStandardOptions { CheckVer = true, Scanlinks = true, Files = files };
			opts.Write();
			var read = RegisterStandardOptions.Read();
			Assert.Equal(files, read.Files);
			Assert.True(read.CheckVer && read.Scanlinks && !read.Log);
			// A fresh write sets the progress position to 1, the same first-file index Import_STD
			// is given elsewhere.
			Assert.Equal(1, RegisterStandardOptions.ProgressPosition);

			var imp = new Import();
			// stops before the second file (the list keeps the order of a CountableWrapStringDict)
			imp.AbortEnable += (ref bool abort) => abort = Count("SELECT COUNT(*) FROM documents WHERE FIND_IN_SET(filepath, @p0)", string.Join(",", files)) > 0;
			imp.Import_STD(new CountableWrapStringDict(read.Files), read.CheckVer, false, "Adding", false, read.FileStart);
			Assert.Equal(2, RegisterStandardOptions.ProgressPosition);
			// The options file is still there while the run is unfinished.
			Assert.True(File.Exists(RegisterStandardOptions.DefaultXmlPath));

			// Resuming from position 2 registers r2 and r3; the per-file count of one shows r1 is
			// not registered twice.
			read.FileStart = RegisterStandardOptions.ProgressPosition;
			read.Write();
			new Import().Import_STD(new CountableWrapStringDict(read.Files), read.CheckVer, false, "Adding", false, read.FileStart);
			Assert.All(files, f => Assert.Equal(1, Count("SELECT COUNT(*) FROM documents WHERE filepath=@p0", f)));
			// A completed run removes both the position file and the options file.
			Assert.False(File.Exists(RegisterStandardOptions.DefaultPosPath) || File.Exists(RegisterStandardOptions.DefaultXmlPath));
		}

		[Fact]
		public void UpgradeCountsFollowTheUpgradeTypeAndProcessAppliesThem()
		{
			// catalogue: version 1 of the category with u1 (generated), u2 and u9; library: version 2 with u1, u2, u3
			string std = catalogue.Std;
			int cat = BaseDB.Insert("INSERT INTO categories (branch, aGUID, version) VALUES ('Upg', 'g-upg', 1)");
			foreach (var (f, st) in new[] { ("Upg/u1.prt", STATUS.GENERATED), ("Upg/u2.prt", STATUS.NOT_GENERATED), ("Upg/u9.prt", STATUS.NOT_GENERATED) })
				Doc(cat, Path.Combine(std, f), status: st);
			// The library is version 2 of the same GUID; u1 and u2 match catalogue rows, u3 is
			// new, and only u3 has values.
			catalogue.QuickDb("INSERT INTO dbinfo VALUES ('version', '7');" +
				"INSERT INTO categories VALUES (1, 'Upg', 'Upgraded', 2, 'g-upg');" +
				"INSERT INTO documents VALUES (1, 1, 'Upg/u1.prt', 'Upg/src.prt', 'u1', 'd1'), (2, 1, 'Upg/u2.prt', 'Upg/src.prt', 'u2', 'd2'), (3, 1, 'Upg/u3.prt', 'Upg/src.prt', 'u3', 'd3');" +
				"INSERT INTO properties VALUES (1, 'Length', 'p-len', 100), (2, 'Author', 'p-auth', 300);" +
				"INSERT INTO docpropvalues VALUES (3, 1, '30'), (3, 2, 'lib');");
			var cmd = new UpgradeCommand();
			var ctx = new UpgradeCommandContext();
			Assert.True(cmd.DbExists());
			Assert.Equal("7", cmd.GetQuickDBVersion());
			Assert.Equal(3, cmd.GetQuickDBDocumentCount());

			// The counts are read after each change of UpgradeType, from the data prepared here.
			cmd.PrepareData(ctx);
			var counts = new Func<int[]>(() => new[] { ctx.AddCount, ctx.UpdateCount, ctx.DeleteCount });
			ctx.UpgradeType = UpgradeCommandContext.EUpgradeType.Update;
			// Update counts only updates: u1 and u2.
			Assert.Equal(new[] { 0, 2, 0 }, counts());
			ctx.UpgradeType = UpgradeCommandContext.EUpgradeType.UpdateAll;
			Assert.Equal(UpgradeCommandContext.EUpgradeType.AddUpdate, ctx.UpgradeType);
			// AddUpdate also adds u3.
			Assert.Equal(new[] { 1, 2, 0 }, counts());
			ctx.UpgradeType = UpgradeCommandContext.EUpgradeType.Sync;
			// Sync also deletes u9, which the library lacks.
			Assert.Equal(new[] { 1, 2, 1 }, counts());
			ctx.UpdateGeneratedParts = false;
			// Leaving generated parts alone drops u1, so one update remains.
			Assert.Equal(new[] { 1, 1, 1 }, counts());

			ctx.UpdateGeneratedParts = true;
			ctx.PropertyMigration = UpgradeCommandContext.EPropertyMigration.NoFileProps;
			// Applies Sync with generated parts updated and file properties not migrated.
			cmd.Process(ctx);

			Assert.Equal(0, Count("SELECT COUNT(*) FROM documents WHERE filepath=@p0", Path.Combine(std, "Upg/u9.prt")));
			// u1, u2 and u3 all end up NOT_GENERATED in the version-2 category, u1 included even
			// though it was generated.
			Assert.Equal(3, Count("SELECT COUNT(*) FROM documents d JOIN categories c ON c.id_cat=d.id_cat WHERE c.aGUID='g-upg' AND c.version=2 AND d.status=@p0", (int)STATUS.NOT_GENERATED));
			int u3 = Count("SELECT id_doc FROM documents WHERE filepath=@p0", Path.Combine(std, "Upg/u3.prt"));
			Assert.Equal("30", BaseDB.Scalar("SELECT v.value FROM docpropvalues v JOIN properties p ON p.id_prop=v.id_prop WHERE v.id_doc=@p0 AND p.id_guid='p-len'", u3));
			// Under NoFileProps u3 gets the library's Length value but no Author value.
			Assert.Null(BaseDB.Scalar("SELECT v.value FROM docpropvalues v JOIN properties p ON p.id_prop=v.id_prop WHERE v.id_doc=@p0 AND p.id_guid='p-auth'", u3));
		}
	}
}
