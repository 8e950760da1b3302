/*
 * Tests that drive the admin tool's command-line jobs through frmAdmin. ReadArgs takes the
 * switches it knows out of the argument list, putting the password into its ref parameter and the
 * database name and server into the DbSettingsFromCmdInfo statics, and returns what is left. Run
 * then dispatches that remainder to a silent import, an update, a path change or an upgrade.
 * Results are checked through catalogue queries and through the DBAdmin_log_*.txt or upgrade log
 * files. Branding, Settings and the command-line database flags are static and shared between
 * tests, so every test that changes them restores them in a finally block.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Base.Cad;
using AlleVia.SMAP.Base.DB;
using AlleVia.SMAP.Base.DB.Executive;
using AlleVia.SMAP.DBAdmin;
using AlleVia.SMAP.Utilities.Importing;
using CadSystem;
using Xunit;
using static Tests.CatalogueRows;

namespace Tests
{
	/// <summary>
	/// Jobs from the command line. Main runs only up to its licence check (it is refused there); the jobs
	/// behind it start as Main does after the check: Mode RT, frmAdmin.ReadArgs (the switch parsing), frmAdmin.Run.
	/// </summary>
	public class CommandLineTests
	{
		/// <summary>
		/// Throws away the password that ReadArgs fills, for cases where only the returned
		/// remainder matters.
		/// </summary>
		static string[] ReadArgs(params string[] args) { string psw = ""; return frmAdmin.ReadArgs(args, ref psw); }

		/// <summary>What Main does after the licence check (in RT mode), in a new process: the switch parsing, then the run.</summary>
		static void Run(params string[] args)
		{
			string psw = "";
			frmAdmin.Mode = frmAdmin.SMAP_MODE.RT;
			// The CLR runs a static constructor only once per type, so calling it by reflection is
			// what resets INI before each Run; it happens before parsing so that both the parse
			// and the job see the reset values.
			typeof(INI).TypeInitializer.Invoke(null, null);   // INI's settings as a new process has them
			// From here on only the array that ReadArgs returns is used; anything it consumed does
			// not reach Run.
			args = frmAdmin.ReadArgs(args, ref psw);
			frmAdmin.Run(args, psw);
		}

		/// <summary>
		/// Writes a Steel part with no properties under Dir/User, outside the Std tree, and returns
		/// its full path so tests can match its documents row.
		/// </summary>
		static string UserPart(TestCatalogue cat, string name)
		{
			string p = Path.Combine(cat.Dir, "User", name);
			CadServer.CADMan.GeneratePart(p, null, null, "Steel");
			return p;
		}

		/// <summary>
		/// Each row takes one way out of Main. With neither flag set the licence is refused. An
		/// existing lock file gives the already-running message. The branding selected by
		/// siemensWithSmap together with UseSMAP gives the warning.
		/// </summary>
		[Theory]
		[InlineData(false, false, "strLicNotValid")]
		[InlineData(false, true, "#<strAdminRun>")]
		[InlineData(true, false, "#<strSMAPWarning>")]
		public void TheStartStopsWithItsMessageAndNothingPassesTheLicenceCheck(bool siemensWithSmap, bool otherInstance, string message)
		{
			// A random folder per case keeps one case's lock file from reaching the next, and the
			// old settings folder is kept so it can be restored.
			string dir = Path.Combine(Path.GetTempPath(), "dbadmintests", Path.GetRandomFileName()), oldSet = Settings.SettingsFolder;
			var (oldBrand, oldSmap) = (Branding.BrandingType, RegServer.UseSMAP);
			var texts = new List<string>();
			try
			{
				Directory.CreateDirectory(dir);
				Settings.SettingsFolder = dir;
				Branding.BrandingType = siemensWithSmap ? BRANDING_TYPE.SIEMENS : BRANDING_TYPE.ALLEVIA;
				RegServer.UseSMAP = siemensWithSmap;
				// A lock file that already holds "1" stands for another instance that is running.
				if (otherInstance) File.WriteAllText(Path.Combine(dir, "DBAdmin.lock"), "1");
				frmAdmin.Mode = frmAdmin.SMAP_MODE.PFA;
				DbSettingsFromCmdInfo.dbSettingsFromCmd = false;
				// Every dialog Main shows is recorded and closed with OK, so a modal box cannot
				// block the test.
				using (new Dialogs(f => { texts.Add(Dialogs.Message(f)); Dialogs.Close(f, DialogResult.OK); }))
					frmAdmin.Main(new[] { "/NOSPLASH", "/db", "other" });

				Assert.Equal(new[] { message }, texts);
				// Main sets the mode right after the check and parses /db later: neither happened
				Assert.Equal(frmAdmin.SMAP_MODE.PFA, frmAdmin.Mode);
				Assert.False(DbSettingsFromCmdInfo.dbSettingsFromCmd);
				// With another instance running, the file keeps its "1". In the warning case no
				// lock file is written. Otherwise Main wrote this process's id into it before
				// refusing the licence.
				Assert.Equal(otherInstance ? "1" : siemensWithSmap ? null : System.Diagnostics.Process.GetCurrentProcess().Id.ToString(),
					File.Exists(Path.Combine(dir, "DBAdmin.lock")) ? File.ReadAllText(Path.Combine(dir, "DBAdmin.lock")) : null);
			}
			finally
			{
				// Drops any single-instance hold Main took, so later tests that start the app are
				// not treated as a second instance.
				AlleVia.SMAP.Base.Utils.ReleaseSingleInstance();
				Settings.SettingsFolder = oldSet;
				(Branding.BrandingType, RegServer.UseSMAP) = (oldBrand, oldSmap);
			}
		}

		[Fact]
		public void SwitchesTakeTheArgumentAfterThemAndTheRestGoesToSilentMode()
		{
			try
			{
				string psw = "";
				// Traced: both spellings of nosplash are dropped, /psw pw fills the password, /db
				// cat and /srv host fill the statics and set dbSettingsFromCmd, and only /as dir
				// is left.
				Assert.Equal(new[] { "/as", "dir" }, frmAdmin.ReadArgs(new[] { "/nosplash", "/psw", "pw", "/NoSplash", "/db", "cat", "/srv", "host", "/as", "dir" }, ref psw));
				Assert.Equal(("pw", true, "cat", "host"), (psw, DbSettingsFromCmdInfo.dbSettingsFromCmd, DbSettingsFromCmdInfo.cmdDBName, DbSettingsFromCmdInfo.cmdServer));

				// switches other than /NOSPLASH are case-sensitive; one without a value, and /changepath without two, stay arguments
				DbSettingsFromCmdInfo.dbSettingsFromCmd = false;
				psw = "";
				Assert.Equal(new[] { "/PSW", "x", "/DB", "y", "/psw" }, frmAdmin.ReadArgs(new[] { "/PSW", "x", "/DB", "y", "/psw" }, ref psw));
				Assert.Equal(new[] { "/changepath", "a" }, ReadArgs("/changepath", "a"));
				// The uppercase /PSW and /DB touched neither the password nor the database flag.
				Assert.Equal(("", false), (psw, DbSettingsFromCmdInfo.dbSettingsFromCmd));
				// A lone /NOSPLASH leaves an empty array, not null.
				Assert.Empty(ReadArgs("/NOSPLASH"));
			}
			finally { DbSettingsFromCmdInfo.dbSettingsFromCmd = false; }
		}

		[Fact]
		public void ChangePathMovesTheCataloguePathsAndEndsTheRun()
		{
			using var cat = new TestCatalogue("dbadmin_cmdline_path");
			cat.Register("Bolts/M8x20", "Nuts/M8");
			// Stores the Std root in the paths table so the path change has a stored path to
			// rewrite.
			new Import().SavePaths2DB(new CountableWrapStringDict(new[] { cat.Std }));

			// A complete /changepath is carried out during parsing, and ReadArgs returns null, so
			// nothing is left for Run.
			Assert.Null(ReadArgs("/changepath", cat.Std, "/srv/parts"));

			// Only the root prefix of each file path is replaced; the relative part such as
			// Bolts/M8x20.prt stays.
			Assert.Equal(new[] { "/srv/parts/Bolts/M8x20.prt", "/srv/parts/Nuts/M8.prt" }, Column("SELECT filepath FROM documents ORDER BY filepath"));
			Assert.Equal(1, Count("SELECT COUNT(*) FROM paths WHERE Path='/srv/parts'"));
		}

		/// <summary>
		/// /as and /asl import the two std parts, /ae imports only the file in the user folder as a
		/// type 1 document, and /au imports nothing here. The uppercase /AS is not recognised, so
		/// nothing is imported at all.
		/// </summary>
		[Theory]
		[InlineData("/as", 2, 0)]
		[InlineData("/asl", 2, 0)]
		[InlineData("/ae", 0, 1)]
		[InlineData("/au", 0, 0)]
		[InlineData("/AS", 0, 0)]
		public void SilentImportOfFilesAndFoldersWritesItsLog(string sw, int parts, int userDocs)
		{
			using var cat = new TestCatalogue("dbadmin_cmdline_import");
			string[] files = cat.MakeParts("Bolts/M8x20", "Nuts/M8", "Navigation/N1");
			string user = UserPart(cat, "u1.prt");

			// The arguments are a quoted Bolts folder with a trailing slash, one single file, the
			// whole Std root and the user folder. M8x20 and M8 are reached twice, yet each is
			// counted once below.
			Run(sw, "\"" + Path.Combine(cat.Std, "Bolts") + "/\"", files[1], cat.Std, Path.Combine(cat.Dir, "User"));

			Assert.Equal(parts, Count("SELECT COUNT(*) FROM documents WHERE type=0"));
			Assert.Equal(userDocs, Count("SELECT COUNT(*) FROM documents WHERE type=1 AND filepath=@p0", user));
			// the Navigation folder is left out; the log lists what was registered
			Assert.Equal(0, Count("SELECT COUNT(*) FROM documents WHERE filepath LIKE '%N1.prt'"));
			// Single() requires exactly one log file per run in the catalogue folder.
			string log = File.ReadAllText(Directory.GetFiles(cat.Dir, "DBAdmin_log_*.txt").Single());
			// A log line is the file path, a tab, and the message key.
			Assert.Equal(parts > 0, log.Contains(files[0] + "\tstrAdding") && log.Contains(files[1] + "\tstrAdding"));
			Assert.Equal(userDocs > 0, log.Contains(user + "\tstrImpFile"));
		}

		[Fact]
		public void SilentUpdateReadsTheRegisteredPartsAgain()
		{
			using var cat = new TestCatalogue("dbadmin_cmdline_update");
			string[] parts = { "Bolts/M8x20", "Bolts/M8x30" };
			// Registers both parts at version 1 in one category, which the count after /uu relies
			// on.
			cat.Register(parts);
			string user = UserPart(cat, "u1.prt");
			new Import().Import_EXIST(user, "Adding", false);
			// Rewrites the two part files as version 2, so an update has something new to read.
			cat.MakeParts(2, parts);
			// The user document's file is removed, yet its row keeps status 0 after the update
			// below.
			File.Delete(user);

			// /uu leaves the std parts alone, so their category is still at version 1.
			Run("/uu");
			Assert.Equal(1, Count("SELECT COUNT(*) FROM categories WHERE version=1"));
			// /ual reads the std parts again and moves both documents into a version 2 category.
			Run("/ual");

			Assert.Equal(2, Count("SELECT COUNT(*) FROM documents d JOIN categories c ON c.id_cat=d.id_cat WHERE c.version=2"));
			// user documents are not updated in RT mode
			Assert.Equal(1, Count("SELECT COUNT(*) FROM documents WHERE type=1 AND status=0"));
		}

		[Fact]
		public void TheUpgradeCommandUpgradesFromTheLibraryForItsBrandOnly()
		{
			using var cat = new TestCatalogue("dbadmin_cmdline_upgrade");
			string log = Path.Combine(cat.Dir, "logs", "upg.txt");
			// Builds a library database file that holds one category with two documents and one
			// property value set on the first document.
			string lib = cat.QuickDb("INSERT INTO categories VALUES (1, 'Lib', 'Library', 1, 'g-lib');" +
				"INSERT INTO documents VALUES (1, 1, 'Lib/l1.prt', 'Lib/src.prt', 'l1', 'd1'), (2, 1, 'Lib/l2.prt', 'Lib/src.prt', 'l2', 'd2');" +
				"INSERT INTO properties VALUES (1, 'Author', 'p-auth', 300);" +
				"INSERT INTO docpropvalues VALUES (1, 1, 'lib');", "lib.db");
			var oldBrand = Branding.BrandingType;
			try
			{
				// Under the default branding the upgrade job does nothing, not even writing its
				// log.
				Run("/t", "sync", "/d", lib, "/l", log);
				Assert.False(File.Exists(log));

				Branding.BrandingType = BRANDING_TYPE.PARTSERV_CATIA;
				// The upgrade's switch names and its /t value are accepted in any case here,
				// unlike ReadArgs's own switches.
				Run("/t", "Sync", "/D", lib, "/L", log, "/P", "all", "/UpdateGenerated");
			}
			finally { Branding.BrandingType = oldBrand; }

			// The log holds one count per kind of change: both library documents were added.
			Assert.Equal(new[] { "Add: 2", "Update: 0", "Delete: 0" }, File.ReadAllLines(log));
			Assert.Equal(2, Count("SELECT COUNT(*) FROM documents d JOIN categories c ON c.id_cat=d.id_cat WHERE c.aGUID='g-lib' AND d.status=0"));
			// The library's property value was copied in, and is found through the property guid
			// rather than the property id.
			Assert.Equal("lib", BaseDB.Scalar("SELECT v.value FROM docpropvalues v JOIN properties p ON p.id_prop=v.id_prop WHERE p.id_guid='p-auth'"));
		}

		/// <summary>
		/// Row one has a /d with no value and an unknown /t value, and logs both. Row two lacks /d
		/// entirely. In both rows nothing is imported.
		/// </summary>
		[Theory]
		[InlineData(new[] { "/t", "other", "/l", "{log}", "/d" }, new[] { "missing command value for /d", "Invalid Value: /t other" })]
		[InlineData(new[] { "/t", "update", "/l", "{log}", "/p", "none" }, new[] { "/d not found" })]
		public void TheUpgradeCommandLogsBadOrMissingValuesAndDoesNothing(string[] args, string[] errors)
		{
			using var cat = new TestCatalogue("dbadmin_cmdline_upgrade");
			string log = Path.Combine(cat.Dir, "upg.txt");
			var oldBrand = Branding.BrandingType;
			try
			{
				Branding.BrandingType = BRANDING_TYPE.PARTSERV_CATIA;
				// The log path is known only at run time, so it replaces the {log} placeholder.
				Run(args.Select(a => a.Replace("{log}", log)).ToArray());
			}
			finally { Branding.BrandingType = oldBrand; }

			// Both lists are sorted because the order of the log lines is not checked.
			Assert.Equal(errors.OrderBy(e => e), File.ReadAllLines(log).OrderBy(e => e));
		}

		[Fact]
		public void AListFileGivesTheCataloguePasswordAndImportsItsStructureLines()
		{
			using var cat = new TestCatalogue("dbadmin_cmdline_list");
			string[] files = cat.MakeParts("Bolts/M8x20", "Nuts/M8", "Washers/W8");
			string user = UserPart(cat, "u1.prt"), list = Path.Combine(cat.Dir, "jobs.txt");
			// the links of a line's files are checked only where that line asks for it
			var washer = PartFile.Load(files[2]);
			// The washer now links to a file that does not exist. Its "as" line does not ask for
			// link checks, so no missing-links entry may appear.
			washer.Occurrences.Add(Path.Combine(cat.Dir, "gone.prt"));
			washer.Save(files[2]);
			// The psw, db and srv lines stand for the matching switches, and a line starting with
			// # is skipped.
			File.WriteAllText(list, string.Join("\r\n", "psw secret", "db dbadmin_cmdline_list", "srv 127.0.0.1", "# as " + cat.Std,
				"as \"" + Path.Combine(cat.Std, "Bolts") + "\"", "ae " + user, "asl " + files[1], "as " + files[2]));
			// The configured database name differs from the list's db line, and the password check
			// expects "secret".
			Settings.DBName = "dbadmin_cmdline_none";
			Settings.UsePasswordDB = true;
			Settings.PasswordDB = "secret";
			try
			{
				// a wrong password ends the run before its job
				Run("/psw", "wrong", "/db", "dbadmin_cmdline_list", "/as", cat.Std);
				Assert.Equal(0, Count("SELECT COUNT(*) FROM documents"));

				// A single file argument is read as the job list.
				Run(list);
				Assert.Equal(("dbadmin_cmdline_list", "127.0.0.1"), (DbSettingsFromCmdInfo.cmdDBName, DbSettingsFromCmdInfo.cmdServer));
				// Bolts folder, asl line and as line together register exactly the three std
				// files.
				Assert.Equal(files, Column("SELECT filepath FROM documents ORDER BY filepath"));
				Assert.DoesNotContain("strIMMissingLinks", File.ReadAllText(Directory.GetFiles(cat.Dir, "DBAdmin_log_*.txt").Single()));
			}
			finally
			{
				DbSettingsFromCmdInfo.dbSettingsFromCmd = false;
				Settings.UsePasswordDB = false;
				Settings.PasswordDB = "";
			}
		}

		[Fact]
		public void TheStartDeletesTheListedPreviewsAndTheirLists()
		{
			using var cat = new TestCatalogue("dbadmin_cmdline_previews");
			// Preview lists in both preview folders name the files to delete.
			string prev = Utils.GetPreviewPath(), prev2 = Utils.GetPreview2Path();
			Directory.CreateDirectory(prev);
			Directory.CreateDirectory(prev2);
			string List(params string[] names) => "<Root>" + string.Concat(names.Select(n => "<PrevUpList><File>" + n + "</File></PrevUpList>")) + "</Root>";
			// A cut-off XML file, which cannot be read.
			File.WriteAllText(Path.Combine(prev, "aPrevUpList.xml"), "<Root><PrevUpList>");
			// gone.png does not exist; the missing entry does not stop p1.png and the list from
			// being deleted.
			File.WriteAllText(Path.Combine(prev, "bPrevUpList.xml"), List("p1.png", "gone.png"));
			File.WriteAllText(Path.Combine(prev2, "PrevUpList.xml"), List("d1.dxf"));
			foreach (string f in new[] { Path.Combine(prev, "p1.png"), Path.Combine(prev, "p2.png"), Path.Combine(prev2, "d1.dxf") })
				File.WriteAllText(f, "");

			// The previews are cleared during a run as well as during its job; /ua is just an RT
			// job to run.
			Run("/ua");

			// an unreadable list stays; the others go with their previews
			Assert.Equal(new[] { "aPrevUpList.xml", "p2.png" }, Directory.GetFiles(prev).Select(Path.GetFileName).OrderBy(f => f));
			// In the second folder both the list and d1.dxf are gone.
			Assert.Empty(Directory.GetFiles(prev2));
		}
	}
}
