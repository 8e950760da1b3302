/*
 * Exercises the category-tree commands and settings dialogs of the main window on small
 * catalogues, checking the categories table, the tree nodes and stored settings. Register writes
 * part files under Std/branch/v<version>, where a '/' in the branch makes sub-categories, and
 * registers them. Each test opens the window, adds a Dialogs hook where dialogs appear, and closes
 * the window inside its using block.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using AlleVia.Common.Streams;
using AlleVia.Common.UserInterfaces.Controls;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Base.Cad;
using AlleVia.SMAP.Base.DB;
using AlleVia.SMAP.Controls;
using AlleVia.SMAP.DBAdmin;
using AlleVia.SMAP.Document;
using Xunit;
using static Tests.CatalogueRows;
using static Tests.MainWindow;

namespace Tests
{
	/// <summary>The category commands and settings dialogs of the main window, behind the licence check.</summary>
	public class CategoryJobsTests
	{
		/// <summary>Makes and registers part files "Branch/Name" with the category branch given (sub-branches by '/') and version.</summary>
		static void Register(TestCatalogue cat, string branch, int version, params string[] names)
		{
			// E.g. branch "Fasteners/Nuts", version 1, name M8 gives Std/Fasteners/Nuts/v1/M8.prt.
			var files = names.Select(n => Path.Combine(cat.Std, branch, "v" + version, n + ".prt")).ToArray();
			// Each branch gets GUID "g-" plus the branch, no file properties and material Steel.
			foreach (string p in files) CadServer.CADMan.GeneratePart(p, new SMAPStream { Branch = branch, GUID = "g-" + branch, Version = version }, null, "Steel");
			TestCatalogue.RegisterFiles(files);
		}

		[Fact]
		public void DeleteCategoryRemovesItAndItsSubCategoriesOnly()
		{
			using var cat = new TestCatalogue("dbadmin_catjobs_del");
			Register(cat, "Fasteners/Screws", 1, "M8");
			Register(cat, "Fasteners/Nuts", 1, "M8");
			// FastenersX shares the prefix of Fasteners but is no sub-category, so it must survive
			// the delete.
			Register(cat, "FastenersX", 1, "A");
			using (var f = Open())
			using (var d = new Dialogs(w => Dialogs.Close(w, DialogResult.Yes)))
			{
				SelectCategory(f, "Fasteners");
				f.btnCategoryDelete.RaiseClick();
				Assert.Equal(new[] { "FastenersX" }, Column("SELECT branch FROM categories"));
				Assert.Equal(1L, BaseDB.Scalar("SELECT COUNT(*) FROM documents"));
				Assert.Equal(new[] { "FastenersX" }, f.ctrSTD.tvwCat.Nodes.Cast<TreeNode>().Select(n => n.Text));
				f.Close();
			}
		}

		[Fact]
		public void CategoryPriorityIsSetOnTheCategoriesBelowTheSelectedNode()
		{
			using var cat = new TestCatalogue("dbadmin_catjobs_prio");
			Register(cat, "Fasteners/Screws", 1, "M8");
			Register(cat, "Fasteners/Nuts", 1, "M8");
			Register(cat, "Pins", 1, "A");
			using (var f = Open())
			{
				SelectCategory(f, "Fasteners");
				f.btnCategorySetPriority.SubItems[2].RaiseClick();
				// Sub-categories are stored with a backslash; SubItems[2] gives priority 3 to both
				// below Fasteners while Pins keeps 0.
				Assert.Equal(new[] { "Fasteners\\Nuts 3", "Fasteners\\Screws 3", "Pins 0" },
					BaseDB.Select("SELECT branch, priority FROM categories ORDER BY branch").Rows.Cast<System.Data.DataRow>().Select(r => r[0] + " " + r[1]));
				f.Close();
			}
		}

		[Fact]
		public void CustomPropertiesAddedToABranchHoldForItsCategoriesAndAreSelected()
		{
			using var cat = new TestCatalogue("dbadmin_catjobs_props");
			Register(cat, "Fasteners/Screws", 1, "M8");
			Register(cat, "Fasteners/Nuts", 1, "M8");
			Register(cat, "Pins", 1, "A");
			using (var f = Open())
			using (var d = new Dialogs(w =>
			{
				if (w is frmAddCustomProps p)
				{
					p.txtName.Text = "Supplier";
					p.txtValue.Text = "ACME";
					p.btnAdd.PerformClick();
					p.btnOK.PerformClick();
				}
				else if (!(w is SMAP6.DBAdmin.frmPropsProgress)) Dialogs.Close(w, DialogResult.OK);
			}))
			{
				SelectCategory(f, "Fasteners");
				f.btnCategoryAddCutomProp.RaiseClick();
				// The value lands on each category under Fasteners but not on Pins, and the new
				// property's GUID joins the selected property list.
				Assert.Equal(new[] { "Fasteners\\Nuts ACME", "Fasteners\\Screws ACME" },
					BaseDB.Select("SELECT c.branch, v.value FROM catpropvalues v JOIN categories c ON c.id_cat=v.id_cat JOIN properties p ON p.id_prop=v.id_prop WHERE p.name='Supplier' ORDER BY c.branch").Rows.Cast<System.Data.DataRow>().Select(r => r[0] + " " + r[1]));
				Assert.Contains((string)BaseDB.Scalar("SELECT id_guid FROM properties WHERE name='Supplier'"), INI.PropList.Cast<string>());
				f.Close();
			}
		}

		[Fact]
		public void RenamingAVersionNodeStoresItsNewName()
		{
			using var cat = new TestCatalogue("dbadmin_catjobs_ren");
			Register(cat, "Screws", 1, "M8");
			Register(cat, "Screws", 2, "M8");
			using (var f = Open())
			{
				var tree = f.ctrSTD.tvwCat;
				// Screws has two version child nodes; the one of version 2 is renamed.
				var v2 = tree.Nodes[0].Nodes.Cast<CatNode>().Single(n => n.nPartVersion == 2);
				tree.SelectedNode = v2;
				Application.DoEvents();
				f.btnRenameVersion.RaiseClick();
				Application.DoEvents();
				// The label edit box is the only visible TextBox in the tree; EndEdit(false)
				// commits the typed text.
				var box = tree.Controls.OfType<TextBox>().Single(t => t.Visible);
				box.Text = "Screws new";
				v2.EndEdit(false);
				Application.DoEvents();
				Assert.Equal("Screws new", BaseDB.Scalar("SELECT specification FROM categories WHERE version=2"));
				// The node shows the stored name with the version in brackets.
				Assert.Equal("Screws new (2)", v2.Text);
				f.Close();
			}
		}

		[Fact]
		public void ExpandAndCollapseActOnTheWholeBranch()
		{
			using var cat = new TestCatalogue("dbadmin_catjobs_exp");
			Register(cat, "Fasteners/Screws/Hex", 1, "M8");
			Register(cat, "Fasteners/Nuts", 1, "M8");
			using (var f = Open())
			{
				Assert.All(new[] { "mitCatExpand", "mitCatCollapse" }, n => Assert.NotEmpty(Field<DevComponents.DotNetBar.BaseItem>(f, n).Text));
				var top = Node(f, "Fasteners");
				SelectCategory(f, "Fasteners");
				// Collapsed first so that the expand command has something to show.
				top.Collapse(false);
				Field<DevComponents.DotNetBar.BaseItem>(f, "mitCatExpand").RaiseClick();
				// Expand and collapse reach the sub-category Fasteners\Screws too, not only the
				// selected node.
				Assert.True(top.IsExpanded && Node(f, "Fasteners\\Screws").IsExpanded);
				Field<DevComponents.DotNetBar.BaseItem>(f, "mitCatCollapse").RaiseClick();
				Assert.False(top.IsExpanded || Node(f, "Fasteners\\Screws").IsExpanded);
				f.Close();
			}
		}

		[Fact]
		public void GenerateCategoryWritesItsPartFilesAndMarksThemGenerated()
		{
			using var cat = new TestCatalogue("dbadmin_catjobs_gen");
			var screws = cat.RegisterMultiPart("Screws/Table", 2);
			var nuts = cat.RegisterMultiPart("Nuts/Table", 1);
			using (var f = Open())
			{
				SelectCategory(f, "Screws");
				// Generating Screws writes only its two files; the Nuts file is written only by
				// generate-all.
				f.btnCategoryGenerate.RaiseClick();
				Assert.All(screws, p => Assert.True(File.Exists(p)));
				Assert.False(File.Exists(nuts[0]));
				Assert.Equal(2L, BaseDB.Scalar("SELECT COUNT(*) FROM documents WHERE status=@p0", (int)STATUS.GENERATED));
				f.btnCategoryGenerateAll.RaiseClick();
				Assert.True(File.Exists(nuts[0]));
				f.Close();
			}
		}

		[Fact]
		public void LogSettingsTurnOnTheLogThatRegistrationWrites()
		{
			using var cat = new TestCatalogue("dbadmin_catjobs_log");
			string log = Path.Combine(cat.Dir, "admin_log.txt");
			// MakeParts only writes the files; they are dropped on the window after logging is on,
			// so both paths must then be in the log.
			var files = cat.MakeParts("Bolts/M8x20", "Bolts/M8x30");
			using (var f = Open())
			using (var d = new Dialogs(w =>
			{
				if (w is frmLog l)
				{
					l.chbEnable.Checked = true;
					l.CtrBrowsePath1.txtPath.Text = log;
					// A rooted log path enables OK.
					Assert.True(l.btnOk.Enabled);
					l.btnOk.PerformClick();
				}
				else Dialogs.Close(w, DialogResult.Yes);
			}))
			{
				f.btnLogFile.RaiseClick();
				Assert.True(INI.bLog);
				Assert.Equal(log, INI.sLogPath);
				Drop(f, files);
				f.Close();
			}
			INI.Write();   // as Main does after the window
			// A saved value that can't be read: the next start takes the default settings.
			string saved = Path.Combine(FileServer.GetTempDirectory(), "adminSet7.user");
			// Replacing ">True<" with ">maybe<" makes a stored boolean unreadable, so the next
			// Open takes the default settings and the log path differs.
			File.WriteAllText(saved, File.ReadAllText(saved).Replace(">True<", ">maybe<"));
			using (var f = Open()) f.Close();
			Assert.NotEqual(log, INI.sLogPath);
			// Logging is switched off so later tests write no log.
			INI.bLog = false;
			string text = File.ReadAllText(log);
			Assert.All(files, p => Assert.Contains(p, text));
		}

		[Fact]
		public void ReadCadInfoCheckBoxShowsOnlyUnderSolidEdgeAndKeepsItsChoice()
		{
			using var cat = new TestCatalogue("dbadmin_catjobs_se");
			cat.Register("Bolts/M8x20");
			using (var f = Open())
			{
				var box = Field<CheckBoxItemC>(f, "chkReadSEInfo");
				Assert.False(box.Visible);   // the CAD stand-in is no SolidEdge
				Assert.False(f._bReadSEInfo);
				box.Visible = true;          // as under SolidEdge
				// setCheckboxReadSEInfo is private and refreshes the box as the window does.
				Call(f, "setCheckboxReadSEInfo");
				Assert.True(box.Enabled);
				// The inner CheckBox is reached through the private field "box" so that ticking it
				// acts as a user's click.
				var tick = (CheckBox)typeof(DevComponents.DotNetBar.CheckBoxItem).GetField("box", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).GetValue(box);
				bool fromCad = box.Checked;
				tick.Checked = !fromCad;   // the user's choice
				// The choice reaches DBInfo.ReadSEApps at once, and a later refresh keeps it
				// instead of taking the CAD value again.
				Assert.Equal(!fromCad, Administrative.DBInfo.ReadSEApps);
				Call(f, "setCheckboxReadSEInfo");
				Assert.Equal(new[] { !fromCad, !fromCad }, new[] { box.Checked, Administrative.DBInfo.ReadSEApps });
				f.Close();
			}
		}

		[Fact]
		public void CategoryViewOptionsShowVersionsBelowTheirBranchOrAsCategoriesOfTheirOwn()
		{
			using var cat = new TestCatalogue("dbadmin_catjobs_view");
			Register(cat, "Screws", 1, "M8");
			Register(cat, "Screws", 2, "M8");
			Register(cat, "Nuts", 1, "M8");
			// Each top node as text/child count, e.g. "Screws/2" for Screws with its two version
			// nodes.
			Func<frmAdmin, string[]> top = f => f.ctrSTD.tvwCat.Nodes.Cast<TreeNode>().Select(n => n.Text + "/" + n.Nodes.Count).ToArray();
			using (var f = Open())
			{
				Assert.Equal(new[] { "Nuts/0", "Screws/2" }, top(f));
				var options = Field<CatViewerSettingsItem>(f, "catViewerSettings");
				options.SubItems[1].RaiseClick();   // original categories
				// Each version becomes a top node named with its version in brackets.
				Assert.Equal(new[] { "Nuts/0", "Screws (1)/0", "Screws (2)/0" }, top(f));
				options.SubItems[3].RaiseClick();   // merge branches
				Assert.Equal(new[] { "Nuts/0", "Screws/0" }, top(f));
				// The merged Screws node holds the ids of both versions.
				Assert.Equal(2, Node(f, "Screws").Ids.Length);
				f.Close();
			}
			using (var f = Open())
			{
				// A new window keeps the merged view, so the choice was stored.
				Assert.Equal(new[] { "Nuts/0", "Screws/0" }, top(f));
				f.Close();
			}
		}

		[Fact]
		public void AppearanceHelpSwitchHelpAndAboutDoTheirWork()
		{
			using var cat = new TestCatalogue("dbadmin_catjobs_help");
			string calls = Path.Combine(cat.Dir, "help.txt"), viewer = Path.Combine(cat.Dir, "viewer.sh");
			Directory.CreateDirectory(cat.Dir);
			// A shell script appends its arguments to help.txt and is set as MONO_HELP_VIEWER, so
			// each help call leaves a line.
			File.WriteAllText(viewer, "#!/bin/sh\necho \"$@\" >> " + calls + "\n");
			System.Diagnostics.Process.Start("chmod", "+x " + viewer).WaitForExit();
			Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", viewer);
			frmAdmin.LIC = new AlleVia.SMAP.Base.Licensing.LicenseClient(true);
			var about = new List<string>();
			using (var f = Open())
			using (var d = new Dialogs(w => { about.Add(string.Join("|", w.Controls.Cast<Control>().SelectMany(c => c.Controls.Cast<Control>()).Select(c => c.Text))); Dialogs.Close(w, DialogResult.OK); }))
			{
				var look = Field<StyleOptionButton>(f, "btnAppearance");
				look.SubItems[1].RaiseClick();
				// The chosen style is stored roaming under its Tag.
				Assert.Equal(look.SubItems[1].Tag.ToString(), BaseSettings.SettingsManagerRoaming.Get("Appearance", "Style", null));
				Call(f, "OnKeyDown", new KeyEventArgs(Keys.F1));
				Field<HelpButtonC>(f, "btnHelpSwitch").RaiseClick();
				// After the switch, ShowHelp is False, so the second F1 opens no help and help.txt
				// gets a single line.
				Assert.Equal("False", BaseSettings.SettingsManagerRoaming.Get("Help", "ShowHelp", null));
				Call(f, "OnKeyDown", new KeyEventArgs(Keys.F1));
				Field<ToolStripMenuItemC>(f, "btnAbout").RaiseClick();
				f.Close();
			}
			Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", null);
			// The viewer runs as its own process, so the test waits before reading help.txt.
			System.Threading.Thread.Sleep(500);
			Assert.Equal(new[] { Path.Combine(Settings.HelpFolder, "DBAdmin") + "::/Database_Administrator_Overview.htm" }, File.ReadAllLines(calls));
			// Only the About box appears as a dialog, and its texts start with the application
			// name.
			Assert.StartsWith(Branding.AppName, Assert.Single(about));
		}

		[Fact]
		public void NeedlessOrRefusedCommandsChangeNothing()
		{
			using var cat = new TestCatalogue("dbadmin_catjobs_no");
			Register(cat, "Screws", 1, "M8");   // a registered file counts as generated
			string file = Path.Combine(cat.Std, "Screws", "v1", "M8.prt");
			var written = File.GetLastWriteTimeUtc(file);
			bool logOn = INI.bLog;
			using (var f = Open())
			using (var d = new Dialogs(w =>
			{
				if (w is frmLog l)
				{
					l.chbEnable.Checked = true;
					l.CtrBrowsePath1.txtPath.Text = "log.txt";
					Assert.False(l.btnOk.Enabled);   // no rooted path
					Dialogs.Close(l, DialogResult.Cancel);
				}
				else Dialogs.Close(w, DialogResult.No);
			}))
			{
				SelectCategory(f, "Screws");
				f.btnCategoryGenerateAll.RaiseClick();   // says all are generated
				f.btnCategoryDelete.RaiseClick();        // answered No
				f.btnLogFile.RaiseClick();
				// Each Seen entry starts with the form's type name before a colon.
				Assert.Equal(new[] { "MessageBoxForm", "MessageBoxForm", "frmLog" }, d.Seen.Select(s => s.Split(':')[0]));
				f.Close();
			}
			// The file is unchanged, the category stays and logging is as before.
			Assert.Equal(written, File.GetLastWriteTimeUtc(file));
			Assert.Equal(1L, BaseDB.Scalar("SELECT COUNT(*) FROM categories"));
			Assert.Equal(logOn, INI.bLog);
		}
	}
}
