/*
 * Drives the admin main window through its ribbon items and menu commands, answers each dialog the
 * action opens through a handler, then checks the catalogue database and the part files on disk.
 * Every test builds a TestCatalogue, fills it, and calls one of the Run overloads; the item form
 * only wraps the action form around RaiseClick. Run opens the window, watches the dialogs,
 * performs the action, pumps messages, runs the optional check, closes the window, and then
 * asserts two things for every job: no form was shown from a worker thread, and category events
 * still reach subscribers. Tests that change static settings restore them in a finally block.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Base.DB;
using AlleVia.SMAP.DBAdmin;
using AlleVia.SMAP.Utilities.Importing;
using CadSystem;
using DevComponents.DotNetBar;
using Xunit;
using static Tests.CatalogueRows;
using static Tests.MainWindow;

namespace Tests
{
	/// <summary>The jobs that add and update parts and the catalogue commands, behind the licence check.</summary>
	public class AddJobsTests
	{
		/// <summary>Opens the main window and clicks the item while the handler answers the dialogs.</summary>
		static void Run(Func<frmAdmin, BaseItem> item, Action<Form> handler, Action<frmAdmin> check = null) =>
			Run(f => item(f).RaiseClick(), handler, check);

		/// <summary>Opens the main window and does the user's action while the handler answers the dialogs.</summary>
		static void Run(Action<frmAdmin> act, Action<Form> handler, Action<frmAdmin> check = null)
		{
			// The window is disposed even when an assertion inside the block throws, so a failed
			// test does not leave it open for the next one.
			using (var f = Open())
			{
				// Collects the type names of dialogs that need Invoke, that is, forms created on a
				// thread other than the test's.
				var worker = new List<string>();
				// A form from another thread is recorded and closed with Cancel on its own thread
				// through BeginInvoke, so that thread is not left waiting on a modal dialog; every
				// other form goes to the test's handler on this thread.
				using (var d = new Dialogs(x => { if (x.InvokeRequired) { worker.Add(x.GetType().Name); x.BeginInvoke(new Action(() => Dialogs.Close(x, DialogResult.Cancel))); } else handler(x); }))
				{
					act(f);
					// Handles queued messages, including the BeginInvoke closes above, before the
					// check looks at the window.
					Application.DoEvents();
					// The check runs before Close, while the window and its trees still show the
					// job's result.
					check?.Invoke(f);
					f.Close();
					Assert.Empty(worker);   // no form from a worker thread
					// DB events are not held back after the job (each progress dialog ended its remembering)
					int[] fired = null;
					Action<int[]> h = ids => fired = ids;
					DBCat.CategoriesDeleted += h;
					DBCat.onCategoriesDeleted(new[] { -1 });
					DBCat.CategoriesDeleted -= h;
					Assert.NotNull(fired);
				}
			}
		}

		/// <summary>Answers any dialog but the progress dialog, which closes itself.</summary>
		static void Answer(Form d, DialogResult r = DialogResult.OK) { if (!(d is frmProgress)) Dialogs.Close(d, r); }

		/// <summary>The resume files of an unfinished "Add parts" run of these files.</summary>
		static void Unfinished(params string[] files)
		{
			// The register type is set before Write so the stored resume options describe a folder
			// run.
			RegisterStandardOptions.RegisterType = RegisterStandardOptions.ERegisterType.Folders;
			// Creates the settings folder so that Write has a folder to write into.
			Directory.CreateDirectory(Settings.SettingsFolder);
			new RegisterStandardOptions { Files = files }.Write();
		}

		[Fact]
		public void AddOnePartRegistersTheChosenFile()
		{
			using var cat = new TestCatalogue("dbadmin_addparts_one");
			cat.Register("Bolts/M8x20");
			string file = cat.MakeParts("Nuts/M8")[0];
			// Chooses the standard option and the file in the add dialog; Answer confirms any
			// other dialog with OK and leaves the progress dialog alone.
			Run(f => f.btnAddPart, d =>
			{
				if (d is frmAdd1 a) { a.rbSTD1.Checked = true; a.brsPath.Text = file; a.btnOK.PerformClick(); }
				else Answer(d);
			});
			// Exactly one row, so the file is registered and is not registered twice.
			Assert.Equal(1, Count("SELECT COUNT(*) FROM documents WHERE filepath=@p0", file));
		}

		[Fact]
		public void AFileWithoutStreamAsksAndOpensThePartEditor()
		{
			using var cat = new TestCatalogue("dbadmin_addparts_nostream");
			cat.Register("Bolts/M8x20");
			// The file is saved as a bare PartFile rather than made through MakeParts, and it sits
			// in a branch that has no category yet.
			string file = Path.Combine(cat.Std, "Washers", "W8.prt");
			Directory.CreateDirectory(Path.GetDirectoryName(file));
			new PartFile().Save(file);
			Run(f => f.btnAddPart, d =>
			{
				// The question is answered Yes and the part editor, matched by type name, is
				// accepted through its AcceptButton.
				if (d is frmAdd1 a) { a.brsPath.Text = file; a.btnOK.PerformClick(); }
				else if (d is frmQuestion q) q.btnYes.PerformClick();
				else if (d.GetType().Name == "frmPartEditor") ((Button)d.AcceptButton).PerformClick();
				else Answer(d);
			});
			Assert.Equal(1, Count("SELECT COUNT(*) FROM documents WHERE filepath=@p0", file));
		}

		[Fact]
		public void AddOnePartMakesANewPipingPartFromTheCadSelection()
		{
			using var cat = new TestCatalogue("dbadmin_addparts_pipe");
			cat.Register("Bolts/M8x20");
			string pipe = Path.Combine(cat.Dir, "Work", "P20.prt"), asm = Path.Combine(cat.Dir, "Work", "Plant.asm");
			// The CAD application runs for the whole Run and is quit afterwards; the assembly
			// holds the pipe as an occurrence, and the pipe is selected so the add dialog can take
			// it as the source.
			CadApplication.Start(false);
			CadApplication.Generate(pipe, new PartFile { Kind = "pipe" });
			var a = new PartFile { Kind = "assembly" };
			a.Occurrences.Add(pipe);
			CadApplication.Generate(asm, a);
			CadApplication.Open(asm);
			CadApplication.Select(pipe);
			Run(f => f.btnAddPart, d =>
			{
				if (d is frmAdd1 a1) { a1.rbCreateNew1.Checked = true; a1.rbPiping.Checked = true; a1.btnOK.PerformClick(); }
				else if (d.GetType().Name == "frmPartEditor") ((Button)d.AcceptButton).PerformClick();
				else Answer(d);
			});
			CadApplication.Quit();
			var made = Column("SELECT filepath FROM documents WHERE filepath LIKE '%P20%'");
			// Single fails unless exactly one registered path contains P20; that file must keep
			// the pipe kind.
			Assert.Equal("pipe", PartFile.Load(made.Single()).Kind);
		}

		/// <summary>Ticks the standard folder's row in "Add parts" (the row the dialog lists) and unticks the listed file types.</summary>
		static void AddMoreDialog(Form d, string folder, bool sub, params string[] offTypes)
		{
			var m = (frmAddMore)d;
			// Finds the standard folder's import-only row and asserts that the dialog's default
			// view lists it before it is ticked.
			var row = INI.Paths.Single(r => r.Path == folder && r.Type == (int)ImportMode.IM_IMPORT_ONLY);
			Assert.Contains(row, INI.Paths.DefaultView.Cast<DataRowView>().Select(v => v.Row));
			row.Selected = true;
			m.chbSubfolder.Checked = sub;
			// Each CAD type box stays ticked unless its text is among offTypes.
			foreach (var b in m.CtrCAD.Controls.OfType<CheckBox>()) b.Checked = !offTypes.Contains(b.Text);
			Dialogs.Close(d, DialogResult.OK);
		}

		[Fact]
		public void AddPartsRegistersTheFilesOfTheTickedFoldersByTypeAndSubFolders()
		{
			using var cat = new TestCatalogue("dbadmin_addparts_more");
			// There are three part files, one of them in the Hex subfolder, plus an assembly;
			// since ASM is unticked and subfolders are on, exactly the three part files are
			// expected.
			var files = cat.MakeParts("Bolts/M8x20", "Bolts/Hex/M10", "Nuts/M8");
			new PartFile { Kind = "assembly" }.Save(Path.Combine(cat.Std, "Bolts", "Set.asm"));
			Run(f => f.btnAddParts, d =>
			{
				if (d is frmAddMore) AddMoreDialog(d, cat.Std, true, "ASM");
				else Answer(d);
			}, f => Assert.Equal(new[] { "Bolts", "Hex", "Nuts" }, f.ctrSTD.tvwCat.Nodes.Cast<TreeNode>().Select(n => n.Text).OrderBy(n => n)));
			Assert.Equal(files.OrderBy(x => x), Column("SELECT filepath FROM documents").OrderBy(x => x));
			// Only the ticked standard folder ends up in the paths table.
			Assert.Equal(new[] { cat.Std }, Column("SELECT Path FROM paths"));
		}

		[Fact]
		public void AddPartsResumesAnInterruptedRunAtItsPosition()
		{
			using var cat = new TestCatalogue("dbadmin_addparts_resume");
			var files = cat.MakeParts("Bolts/M8x20", "Bolts/M8x30", "Nuts/M8");
			// Three files are left as an unfinished run with position 2, and the handler answers
			// Yes, including to any resume question.
			Unfinished(files);
			RegisterStandardOptions.ProgressPosition = 2;
			Run(f => f.btnAddParts, d => { Answer(d, DialogResult.Yes); });
			// The run's order is taken from the wrap dictionary, not from files; with position 2
			// all but its first entry are expected, so two of the three files get registered.
			var order = new CountableWrapStringDict(files).Cast<string>();   // the run's order
			Assert.Equal(order.Skip(1).OrderBy(x => x), Column("SELECT filepath FROM documents").OrderBy(x => x));
			// The position file is gone once the resumed run has finished.
			Assert.False(File.Exists(RegisterStandardOptions.DefaultPosPath));
		}

		[Fact]
		public void DroppedFoldersAndFilesAreRegisteredEvenBesideAnUnfinishedRun()
		{
			using var cat = new TestCatalogue("dbadmin_addparts_drop");
			// The unfinished run holds only Nuts/M10; the dropped Bolts folder holds M8x20,
			// Hex/M10 and readme.txt, and Nuts/M8 is dropped as a single file.
			var files = cat.MakeParts("Bolts/M8x20", "Bolts/Hex/M10", "Nuts/M8", "Nuts/M10");
			Unfinished(files[3]);
			File.WriteAllText(Path.Combine(cat.Std, "Bolts", "readme.txt"), "");
			Run(f => Assert.Equal(DragDropEffects.Link, Drop(f, Path.Combine(cat.Std, "Bolts"), files[2])), d => { Answer(d, DialogResult.Yes); });
			// The first three files are expected, while the unfinished run's file and the text
			// file are not.
			Assert.Equal(files.Take(3).OrderBy(x => x), Column("SELECT filepath FROM documents").OrderBy(x => x));
		}

		/// <summary>The delivered library (QuickDB in the SMAP folder): per category a multi-part source file of two parts.</summary>
		static void MakeLibrary(TestCatalogue cat, params string[] branches)
		{
			// Builds the SQL for the delivered library as one string and runs it once through
			// QuickDb.
			string rows = "INSERT INTO dbinfo VALUES ('version', '7');";
			for (int i = 1; i <= branches.Length; i++)
			{
				// For each branch b the source is b/b.prt; MakeMultiPart is called with b/b and
				// two parts.
				string b = branches[i - 1], src = b + "/" + b + ".prt";
				cat.MakeMultiPart(b + "/" + b, 2, 2);
				// Category i gets documents 2i-1 and 2i; for example Rivets as i=2 gives ids 3 and
				// 4, named Rivets_1.prt and Rivets_2.prt, with both pointing to Rivets/Rivets.prt.
				rows += $"INSERT INTO categories VALUES ({i}, '{b}', '{b}', 2, 'g-{b}');" +
					$"INSERT INTO documents VALUES ({2 * i - 1}, {i}, '{b}/{b}_1.prt', '{src}', '{b}_1', 'd{2 * i - 1}'), ({2 * i}, {i}, '{b}/{b}_2.prt', '{src}', '{b}_2', 'd{2 * i}');";
			}
			cat.QuickDb(rows);
		}

		[Fact]
		public void AddFromLibrariesRegistersThePartsOfTheCheckedCategories()
		{
			using var cat = new TestCatalogue("dbadmin_addparts_libs");
			cat.Register("Bolts/M8x20");
			MakeLibrary(cat, "Pins", "Rivets");
			Run(f => f.btnAddFromLibs, d =>
			{
				if (d is frmAddSmart a)
				{
					// Field reaches the dialog's own members by name, and only the Rivets category
					// is ticked.
					Field<TreeView>(a, "ctrlCatViewer").Nodes.Cast<TreeNode>().Single(n => n.Text == "Rivets").Checked = true;
					Field<Button>(a, "btnOk").PerformClick();
				}
				else Answer(d);
			});
			string src = Path.Combine(cat.Std, "Rivets", "Rivets.prt");
			// Both Rivets parts are registered from their shared source and are not yet generated.
			Assert.Equal(new[] { "Rivets_1.prt", "Rivets_2.prt" }, Column("SELECT filepath FROM documents WHERE sourcefilepath=@p0 AND status=@p1 ORDER BY filepath", src, (int)STATUS.NOT_GENERATED).Select(Path.GetFileName));
			// Three rows: the Bolts part and the two Rivets parts, while Pins was not ticked and
			// adds none.
			Assert.Equal(3, Count("SELECT COUNT(*) FROM documents"));
		}

		[Fact]
		public void StandardPartsAssistantGeneratesAndRegistersTheNewParts()
		{
			using var cat = new TestCatalogue("dbadmin_addparts_assistant");
			cat.Register("Bolts/M8x20");
			Run(f => f.btnSPAssistant, d =>
			{
				if (d.GetType().Name == "frmPartEditor")
				{
					// Fills the editor with a new branch, a specification, three variants and one
					// input row holding three values, one per variant.
					Find<TextBox>(d, "txtBranch").Text = "Washers";
					Find<TextBox>(d, "txtSpec").Text = "DIN 125";
					Find<NumericUpDown>(d, "nudVariants").Value = 3;
					((DataTable)Find<DataGridView>(d, "grid").DataSource).Rows.Add("Size", "INPUT", "", "M8", "M10", "M12");
					((Button)d.AcceptButton).PerformClick();
				}
				else Answer(d);
			}, f => Assert.Contains("Washers", f.ctrSTD.tvwCat.Nodes.Cast<TreeNode>().Select(n => n.Text)));
			var made = Column("SELECT d.filepath FROM documents d JOIN categories c ON c.id_cat=d.id_cat WHERE c.branch='Washers' AND d.status=@p0", (int)STATUS.GENERATED);
			// All three variants were generated as files and recorded as generated under the new
			// branch.
			Assert.Equal(3, made.Count(File.Exists));
			Assert.Equal("DIN 125", BaseDB.Scalar("SELECT specification FROM categories WHERE branch='Washers'"));
		}

		[Fact]
		public void DatabaseManagerCreatesACatalogueAndSwitchesToIt()
		{
			using var cat = new TestCatalogue("dbadmin_addparts_dbman");
			cat.Register("Bolts/M8x20");
			// A High priority in the old catalogue, which the check below must no longer find in
			// the menu.
			BaseDB.Execute("INSERT INTO priority (id, lang, name) VALUES (3, @p0, 'High')", ((int)Core.DbLanguage).ToString());
			// Drops any earlier run's target database so that the create starts from nothing.
			BaseDB.Execute("DROP DATABASE IF EXISTS dbadmin_addparts_dbmannew");
			Run(f => f.btnDBManager, d =>
			{
				if (d is AlleVia.SMAP.Controls.frmDB db)
				{
					// The selector starts on the catalogue currently open.
					Assert.Equal("dbadmin_addparts_dbman", db.DbSelect1.SelectedDBName);
					Field<TextBox>(db.DbSelect1, "txtNew").Text = "dbadmin_addparts_dbmannew";
					Field<Button>(db.DbSelect1, "btnCreate").PerformClick();
					db.chbWriteSAC.Checked = false;
					((Button)db.AcceptButton).PerformClick();
				}
				else Answer(d);
			}, f =>
			{
				// After OK, the settings, the category tree and the window title all follow the
				// new catalogue.
				Assert.Equal("dbadmin_addparts_dbmannew", Settings.DBName);
				Assert.Empty(f.ctrSTD.tvwCat.Nodes);
				Assert.Contains("dbadmin_addparts_dbmannew", f.Text);
				// the priority menus name the new catalogue's priorities, no longer the old one's
				Assert.NotEqual("High", f.btnSetPartPriority.SubItems[2].Text);
			});
		}

		/// <summary>The catalogue versions of the files' categories.</summary>
		static int[] Versions(string[] files) => files.Select(f => Count("SELECT c.version FROM documents d JOIN categories c ON c.id_cat=d.id_cat WHERE d.filepath=@p0", f)).ToArray();

		/// <summary>Registers the parts, then makes their files version 2 of their categories.</summary>
		static string[] NewVersions(TestCatalogue cat, params string[] parts)
		{
			// The parts are registered first and their files rewritten as version 2 after that, so
			// the database keeps the old versions until an update reads the files.
			cat.Register(parts);
			return cat.MakeParts(2, parts);
		}

		[Fact]
		public void UpdateOfTheSelectedCategoriesReadsOnlyTheirFiles()
		{
			using var cat = new TestCatalogue("dbadmin_addparts_updsel");
			var files = NewVersions(cat, "Bolts/M8x20", "Nuts/M8");
			Run(f => f.btnUpdateDB, d =>
			{
				if (d is UpdateForm u)
				{
					u.rdbAllStd.Checked = true;
					// Only Bolts is ticked, so the expected versions are 2 for Bolts and 1 for
					// Nuts.
					u.cvCategories.Nodes.Cast<TreeNode>().Single(n => n.Text == "Bolts").Checked = true;
					u.btnUpdateSel.PerformClick();
				}
				else Answer(d);
			});
			Assert.Equal(new[] { 2, 1 }, Versions(files));
		}

		[Fact]
		public void UpdateOfAllPartsReadsEveryFile()
		{
			using var cat = new TestCatalogue("dbadmin_addparts_updall");
			var files = NewVersions(cat, "Bolts/M8x20", "Nuts/M8");
			Run(f => f.btnUpdateDB, d =>
			{
				if (d is UpdateForm u)
				{
					u.rdbAllDB.Checked = true;
					u.rdbAllStd.Checked = true;
					Assert.True(u.btnUpdateAll.Enabled);
					Assert.True(u.chkCheckVer.Enabled);   // the user chooses whether versions are checked
					u.btnUpdateAll.PerformClick();
				}
				else Answer(d);
			});
			// An update of all parts reads both files, so both categories reach version 2.
			Assert.Equal(new[] { 2, 2 }, Versions(files));
		}

		/// <summary>Goes through the upgrade wizard: the upgrade type of step 1, step 2 as it is, step 3 until its end, Close.</summary>
		static void Wizard(Form d, string type)
		{
			// The wizard's steps are the panel's controls, in order: type choice, settings, run.
			var steps = Field<Panel>(d, "pnlMain").Controls;
			Field<CheckBox>(steps[0], type).Checked = true;
			Field<Button>(d, "btnNext").PerformClick();
			Field<Button>(d, "btnStart").PerformClick();
			var close = Field<Button>(d, "btnClose");
			// Polls for up to 1000 rounds of 10 ms, about ten seconds, until the Close button
			// appears, which marks the end of the run.
			for (int i = 0; i < 1000 && !close.Visible; i++) { Application.DoEvents(); System.Threading.Thread.Sleep(10); }
			// An empty error list on the run step means the upgrade reported no failure.
			Assert.Empty(Find<ListBox>(steps[2], "lstErrors").Items);
			close.PerformClick();
		}

		/// <summary>The library's parts by file name with the version of their category.</summary>
		static string[] LibraryParts() => BaseDB.Select("SELECT d.filepath, c.version FROM documents d JOIN categories c ON c.id_cat=d.id_cat WHERE c.branch<>'Bolts' ORDER BY d.filepath")
			.Rows.Cast<DataRow>().Select(r => Path.GetFileName((string)r[0]) + " " + r[1]).ToArray();

		[Fact]
		public void UpgradeWizardAddsAndUpdatesTheLibraryParts()
		{
			using var cat = new TestCatalogue("dbadmin_addparts_upgrade");
			// Pins_1 is already in the catalogue, so the wizard must update it and add the other
			// three library parts.
			cat.Register("Bolts/M8x20", "Pins/Pins_1");
			MakeLibrary(cat, "Pins", "Rivets");
			// The upgrade item is read through Field by name; the handler answers only the wizard.
			Run(f => Field<BaseItem>(f, "btnUpgradeDatabase"), d =>
			{
				if (d is frmUpgradeCommand) Wizard(d, "rbAddAndUpdate");
			});
			Assert.Equal(new[] { "Pins_1.prt 2", "Pins_2.prt 2", "Rivets_1.prt 2", "Rivets_2.prt 2" }, LibraryParts());
		}

		[Fact]
		public void UpgradeOfTheSelectedCategoryLeavesTheOthers()
		{
			using var cat = new TestCatalogue("dbadmin_addparts_upgsel");
			cat.Register("Bolts/M8x20", "Pins/Pins_1", "Rivets/Rivets_1");
			MakeLibrary(cat, "Pins", "Rivets");
			Run(f =>
			{
				// Selects the Pins category before the menu item, so the upgrade is limited to it.
				SelectCategory(f, "Pins");
				Field<BaseItem>(f, "mitUpgradeCategory").RaiseClick();
			}, d =>
			{
				if (d is frmUpgradeCommand) Wizard(d, "rbAddAndUpdate");
			});
			// Pins is complete at version 2, while Rivets keeps only its registered part,
			// unchanged.
			Assert.Equal(new[] { "Pins_1.prt 2", "Pins_2.prt 2", "Rivets_1.prt 1" }, LibraryParts());
		}

		[Fact]
		public void CompactIsOfferedOnlyForAccessCatalogues()
		{
			using var cat = new TestCatalogue("dbadmin_addparts_compact");
			var visible = new List<bool>();
			try
			{
				// Runs the window once per database type with no action and no dialogs, recording
				// the compact command's visibility each time.
				foreach (var t in new[] { DBType.Ms, DBType.Access })
				{
					Settings.DBType = t;
					Run(f => { }, d => { }, f => visible.Add(f.cmdCompactDB.Visible));
				}
			}
			finally { Settings.DBType = DBType.Ms; }
			Assert.Equal(new[] { false, true }, visible);
		}

		[Fact]
		public void ChangePathsMovesTheStoredPathsOfPartsAndFolders()
		{
			using var cat = new TestCatalogue("dbadmin_addparts_chpath");
			var files = cat.Register("Bolts/M8x20", "Nuts/M8");
			// Stores the standard folder as a registered path, so both documents and paths have
			// something to move.
			new Import().SavePaths2DB(new CountableWrapStringDict(new[] { cat.Std }));
			string moved = Path.Combine(cat.Dir, "Moved");
			Run(f => f.btnChangePaths, d =>
			{
				if (d.GetType().Name == "frmChangePath")
				{
					var old = Field<ComboBox>(d, "cmbOld");
					Assert.Contains(cat.Std, old.Items.Cast<string>());
					old.Text = cat.Std;
					Field<AlleVia.SMAP.Controls.ctrBrowsePath>(d, "brsNew").Text = moved;
					Field<Button>(d, "btnOk").PerformClick();
				}
				else Answer(d);
			});
			// Every stored file path has the standard folder prefix replaced by the new folder.
			Assert.Equal(files.Select(f => f.Replace(cat.Std, moved)).OrderBy(x => x), Column("SELECT filepath FROM documents").OrderBy(x => x));
			Assert.Equal(new[] { moved }, Column("SELECT Path FROM paths"));
		}

		[Fact]
		public void MigrationToManagedStorageMovesTheSingleStandardFilesWithALog()
		{
			using var cat = new TestCatalogue("dbadmin_addparts_migrate");
			var files = cat.Register("Bolts/M8x20", "Nuts/M8");
			MakeLibrary(cat, "Rivets");
			string log = Path.Combine(cat.Dir, "tc.txt");
			// The Teamcenter target is set only for this run and restored afterwards.
			Settings.TargetPlatform = Settings.ETargetPlatform.Teamcenter;
			try
			{
				Run(f =>
				{
					// Logging is turned on inside the action, just before the click, and the log
					// goes to the catalogue's folder.
					INI.bLog = true;
					INI.sLogPath = log;
					f.btnMigrateToTC.RaiseClick();
				}, d =>
				{
					if (d is frmTCMigration m)
					{
						// Ticks the first folder in the migration dialog.
						Field<TreeView>(m, "tvwFolders").Nodes[0].Checked = true;
						Field<Button>(m, "btnOK").PerformClick();
					}
					else Answer(d);
				});
			}
			finally { Settings.TargetPlatform = Settings.ETargetPlatform.FileSystem; }
			string tc = Path.Combine(cat.Dir, "Teamcenter");
			// The single part files move into the Teamcenter folder under their branch folders,
			// and the originals are removed.
			Assert.True(File.Exists(Path.Combine(tc, "Bolts", "M8x20.prt")) && File.Exists(Path.Combine(tc, "Nuts", "M8.prt")));
			Assert.False(File.Exists(files[0]));
			Assert.True(File.Exists(Path.Combine(cat.Std, "Rivets", "Rivets.prt")));   // a multi-part file stays
			// Exactly three log lines mention the standard folder.
			Assert.Equal(3, File.ReadAllLines(log).Count(l => l.Contains(cat.Std)));
		}

		[Fact]
		public void ErrorsOfARunAreListedAfterIt()
		{
			using var cat = new TestCatalogue("dbadmin_addparts_err");
			var files = cat.MakeParts("Bolts/M8x20");
			string gone = Path.Combine(cat.Std, "Bolts", "Gone.prt");
			// The unfinished run lists one existing file and one path with no file behind it.
			Unfinished(files[0], gone);
			var listed = new List<string>();
			Run(f => f.btnAddParts, d =>
			{
				if (d.GetType().Name == "frmShowList")
				{
					var g = Field<C1.Win.C1FlexGrid.C1FlexGrid>(d, "flexList");
					// Reads the first column of each grid row from row 1 on, skipping the header
					// row.
					for (int r = 1; r < g.Rows.Count; r++) listed.Add(Convert.ToString(g[r, 0]));
					Dialogs.Close(d, DialogResult.OK);
				}
				else Answer(d, DialogResult.Yes);
			});
			// Only the missing file is listed as an error, while the existing file is still
			// registered once.
			Assert.Equal(new[] { gone }, listed);
			Assert.Equal(1, Count("SELECT COUNT(*) FROM documents WHERE filepath=@p0", files[0]));
		}

		[Fact]
		public void CancelledAddDialogsLeaveNoProgressBehind()
		{
			using var cat = new TestCatalogue("dbadmin_addparts_cancel");
			cat.Register("Bolts/M8x20");
			MakeLibrary(cat, "Rivets");
			// Each add command is run with every dialog cancelled, and the only document left is
			// the one registered beforehand.
			foreach (var item in new Func<frmAdmin, BaseItem>[] { f => f.btnAddParts, f => f.btnAddFromLibs, f => f.btnAddPart })
				Run(item, d => Dialogs.Close(d, DialogResult.Cancel));   // Run checks that DB events are not held back
			Assert.Equal(1, Count("SELECT COUNT(*) FROM documents"));
		}
	}
}
