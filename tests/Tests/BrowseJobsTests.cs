/*
 * Drives the main administration window through its buttons, menu items and keys against a fresh
 * catalogue per test, then checks the grid, category tree, status-bar labels, part files and
 * database. Catalogue writes four part files in category folders under the standard folder,
 * registers them and quits the CAD session; Open then shows the window as after the licence check.
 * Rows, Cell, Cols and Select read and set the flex grid, whose row 0 is the header, so a part's
 * grid row is its index in Rows plus one. Run wraps a command in a Dialogs hook so that modal
 * forms are answered by the test and message boxes with Yes.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using AlleVia.Common.Streams;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Base.Cad;
using AlleVia.SMAP.Base.DB;
using AlleVia.SMAP.Controls;
using AlleVia.SMAP.DBAdmin;
using AlleVia.SMAP.Document;
using AlleVia.SMAP.Utilities.Importing;
using CadSystem;
using DevComponents.DotNetBar;
using SMAP6.DBAdmin;
using Xunit;
using static Tests.CatalogueRows;
using static Tests.MainWindow;

namespace Tests
{
	/// <summary>Browsing, finding and the part commands of the main window, behind the licence check.</summary>
	public class BrowseJobsTests
	{
		/// <summary>
		/// BoltGuid is the GUID of the Bolts category and names its preview picture; LenGuid is the
		/// property id of Length in every part's stream and variant.
		/// </summary>
		const string BoltGuid = "0123456789abcdef0123456789abcdef", LenGuid = "11112222333344445555666677778888";
		/// <summary>
		/// Reaches private and static members, for reading internal fields and calling internal
		/// methods by reflection.
		/// </summary>
		const BindingFlags Any = BindingFlags.NonPublic | BindingFlags.Public | BindingFlags.Instance | BindingFlags.Static;

		/// <summary>Bolts (M8x20, M8x30), Nuts (M8), Washers (W8): parts with a Length, an Author and a material, registered.</summary>
		static string[] Catalogue(TestCatalogue cat)
		{
			// Each entry reads category/part/length, e.g. "Bolts/M8x20/20" gives file
			// Std/Bolts/M8x20.prt with Length 20.
			var parts = new[] { "Bolts/M8x20/20", "Bolts/M8x30/30", "Nuts/M8/8", "Washers/W8/1" }.Select(p => p.Split('/')).ToArray();
			var files = parts.Select(p => Path.Combine(cat.Std, p[0], p[1] + ".prt")).ToArray();
			for (int i = 0; i < parts.Length; i++)
			{
				// Only the two Bolts parts share BoltGuid; the others get "g-" plus their
				// category, so each category has its own GUID.
				var s = new SMAPStream { Branch = parts[i][0], GUID = parts[i][0] == "Bolts" ? BoltGuid : "g-" + parts[i][0], Version = 1 };
				s.Properties.Add(new SMAPProp { GUID = LenGuid, Name = "Length", Class = PROP_CLASS.INPUT, Format = VAL_FORMAT.FreeForm });
				s.Variants.Add(new Dictionary<string, string> { { LenGuid, parts[i][2] } });
				// Every part gets Author "ann" and material Steel, the values later tests edit or
				// compare against.
				CadServer.CADMan.GeneratePart(files[i], s, new Dictionary<string, string> { { "Author", "ann" } }, "Steel");
			}
			TestCatalogue.RegisterFiles(files);
			CadServer.CADMan.Quit();
			return files;
		}

		/// <summary>What Main does after the licence check; the grid starts with the characteristics.</summary>
		static frmAdmin Open() => MainWindow.Open(STD.STDPState.MerksOnly);

		static string Label(frmAdmin f, string name) => Field<LabelItem>(f, name).Text;

		static string[] Rows(frmAdmin f)
		{
			var g = f.ctrSTD.flexSTD;
			// Row 0 is the header, so the data rows 1 to Count-1 are read from their DOC_partname
			// column.
			return Enumerable.Range(1, g.Rows.Count - 1).Select(r => Convert.ToString(g[r, "DOC_partname"])).ToArray();
		}

		static string Cell(frmAdmin f, string part, string caption)
		{
			var g = f.ctrSTD.flexSTD;
			// A part not shown gives index -1 and so row 0, the header; a caption not found makes
			// First throw.
			return Convert.ToString(g[Array.IndexOf(Rows(f), part) + 1, g.Cols.Cast<C1.Win.C1FlexGrid.Column>().First(c => c.Caption == caption).Index]);
		}

		/// <summary>
		/// Only visible columns count, in grid order.
		/// </summary>
		static string[] Cols(frmAdmin f) => f.ctrSTD.flexSTD.Cols.Cast<C1.Win.C1FlexGrid.Column>().Where(c => c.Visible).Select(c => c.Caption).ToArray();

		/// <summary>Selects the grid rows of these parts, as a click and Ctrl+clicks do.</summary>
		static void Select(frmAdmin f, params string[] parts)
		{
			var g = f.ctrSTD.flexSTD;
			var rows = parts.Select(p => Array.IndexOf(Rows(f), p) + 1).ToArray();
			// Select moves the cursor to the first row, then every row's Selected flag is set so
			// several rows are selected; DoEvents lets the window react, e.g. update the preview,
			// before the test reads it.
			g.Select(rows[0], 1);
			foreach (int r in rows) g.Rows[r].Selected = true;
			Application.DoEvents();
		}

		/// <summary>Runs the job; its dialogs go to answer, then message boxes are answered Yes. Returns the dialogs seen.</summary>
		static List<string> Run(Action job, Action<Form> answer = null)
		{
			using (var d = new Dialogs(x =>
			{
				// The test's answer runs first; a message box still open after it is closed with
				// Yes.
				answer?.Invoke(x);
				if (x.GetType().Name == "MessageBoxForm") Dialogs.Close(x, DialogResult.Yes);
			}))
			{
				job();
				// Seen holds one string per dialog, starting with its type name, as later asserts
				// read it.
				return d.Seen;
			}
		}

		static void Key(frmAdmin f, Keys k)
		{
			// OnKeyDown is protected, so it is called by reflection as if the key had been pressed
			// on the form.
			Call(f, "OnKeyDown", new KeyEventArgs(k));
			Application.DoEvents();
		}

		[Fact]
		public void TheWindowShowsTheCategoriesAndSelectingOneFillsTheGridAndTheStatusBar()
		{
			using var cat = new TestCatalogue("dbadmin_browse_tree");
			Catalogue(cat);
			using var f = Open();
			var tree = f.ctrSTD.tvwCat;
			// Top nodes are the categories in alphabetical order and the first is selected on
			// opening, so the grid starts with the Bolts parts.
			Assert.Equal(new[] { "Bolts", "Nuts", "Washers" }, tree.Nodes.Cast<TreeNode>().Select(n => n.Text));
			Assert.Equal("Bolts", tree.SelectedNode.Text);
			Assert.Equal(new[] { "M8x20", "M8x30" }, Rows(f));

			SelectCategory(f, "Nuts");

			Assert.Equal(new[] { "M8" }, Rows(f));
			// After choosing Nuts: 1 category and 1 part selected, 3 categories and 4 parts in
			// total.
			Assert.Equal(new[] { "1", "1", "3", "4" }, new[] { "lblSelCatsCount", "lblSelPartsCount", "lblTotalCatsCount", "lblTotalPartsCount" }.Select(n => Label(f, n)));
			// The time taken, in seconds with three decimals, e.g. "0.125 s".
			Assert.Matches(@"^\d+\.\d{3} s$", Label(f, "lblWatch"));
		}

		[Fact]
		public void ShowItemsSwitchesTheColumns()
		{
			using var cat = new TestCatalogue("dbadmin_browse_show");
			Catalogue(cat);
			using var f = Open();
			// A fresh list holding only Length, so the user-defined view shows Part name and
			// Length.
			INI.PropList = new OrderedGuidSet();
			INI.PropList.Add(LenGuid);

			Assert.Equal(new[] { "Part name", "Length" }, Cols(f));
			// Index 1 adds the file properties Author and MATERIAL; index 2 goes back to the
			// property list and sets StdMode to UserDefined.
			f.cmbShowItems.SelectedIndex = 1;
			Assert.Equal(new[] { "Part name", "Length", "Author", "MATERIAL" }, Cols(f));
			f.cmbShowItems.SelectedIndex = 2;
			Assert.Equal(new[] { "Part name", "Length" }, Cols(f));
			Assert.Equal(STD.STDPState.UserDefined, INI.StdMode);
		}

		[Fact]
		public void ThePreviewShowsTheSelectedPart()
		{
			using var cat = new TestCatalogue("dbadmin_browse_preview");
			Catalogue(cat);
			using var f = Open();
			// viewPath is a private static field of PreviewTab; the picture is named "en", the
			// Bolts GUID and "_front.png".
			string dir = (string)typeof(PreviewTab).GetField("viewPath", Any).GetValue(null), pic = Path.Combine(dir, "en" + BoltGuid + "_front.png");
			// a file named by the bare GUID is no view of the category and spoils none of the others
			string bare = Path.Combine(dir, BoltGuid + ".png");
			Directory.CreateDirectory(dir);
			using (var b = new System.Drawing.Bitmap(8, 8)) { b.Save(pic); b.Save(bare); }

			Select(f, "M8x30");

			// The preview group holds exactly one scroll picture, and it must show the front view
			// rather than the bare-GUID file.
			var view = (ctrScrollPict)f.ctrSTD.grpPreview1.Controls.Cast<Control>().Single();
			Assert.Equal(pic, view.Filepath);
			Assert.EndsWith("M8x30.prt", Label(f, "lblFilePath"));
			File.Delete(pic);
			File.Delete(bare);
		}

		[Fact]
		public void FindSelectsTheMatchingCategoryAndPart()
		{
			using var cat = new TestCatalogue("dbadmin_browse_find");
			Catalogue(cat);
			using var f = Open();
			// Find is private on FindManagerItem; "m8x3" in lower case still finds M8x30, so the
			// match ignores case.
			var find = typeof(FindManagerItem).GetMethod("Find", Any);
			f.findManager.Text = "m8x3";

			find.Invoke(f.findManager, new object[] { false });
			Assert.Equal("Bolts", f.ctrSTD.tvwCat.SelectedNode.Text);
			// Count runs a scalar query, here the id of M8x30, which must be the only selected id.
			Assert.Equal(new[] { Count("SELECT id_doc FROM documents WHERE partname='M8x30'") }, f.ctrSTD.flexSTD.SelectedIDs);

			f.findManager.Text = "M8";
			find.Invoke(f.findManager, new object[] { false });
			// The call with true continues from the earlier hit, and is expected to land on the M8
			// nut in Nuts.
			find.Invoke(f.findManager, new object[] { true });
			Assert.Equal("Nuts", f.ctrSTD.tvwCat.SelectedNode.Text);
			Assert.Equal("M8", Rows(f)[f.ctrSTD.flexSTD.Row - 1]);
		}

		[Fact]
		public void EditFilePropertiesWritesTheFilesAndTheCatalogue()
		{
			using var cat = new TestCatalogue("dbadmin_browse_props");
			var files = Catalogue(cat);
			using var f = Open();
			f.cmbShowItems.SelectedIndex = 1;
			Select(f, "M8x20", "M8x30");

			Run(() => f.btnEditFileProperties.RaiseClick(), x =>
			{
				// Only M8x20 is changed, in Author and in the "#material" column; closing with OK
				// writes the changes.
				if (x.Text != "Edit file properties") return;
				var row = ((DataTable)Find<DataGridView>(x, "grid").DataSource).Select("[#part]='M8x20'")[0];
				row["Author"] = "bob";
				row["#material"] = "Copper";
				Dialogs.Close(x, DialogResult.OK);
			});

			// The file, its material and the grid take the new values, while M8x30 keeps "ann".
			Assert.Equal("bob", CadServer.CADMan.GetFileProperties(files[0])["Author"]);
			Assert.Equal("Copper", CadServer.CADMan.GetMaterial(files[0]));
			Assert.Equal(new[] { "bob", "Copper", "ann" }, new[] { Cell(f, "M8x20", "Author"), Cell(f, "M8x20", "MATERIAL"), Cell(f, "M8x30", "Author") });
		}

		[Fact]
		public void APartOpenForWritingIsLeftOutAndStaysSelected()
		{
			using var cat = new TestCatalogue("dbadmin_browse_locked");
			var files = Catalogue(cat);
			using var f = Open();
			CadServer.CADMan.CAD_Get_Object();
			// Opening M8x20 in the CAD session makes it open for writing.
			CadServer.CADMan.DocumentOpen(files[0]);
			Select(f, "M8x20", "M8x30");
			var ids = f.ctrSTD.flexSTD.SelectedIDs;
			string[] parts = null;

			var seen = Run(() => f.btnEditFileProperties.RaiseClick(), x =>
			{
				if (x.Text != "Edit file properties") return;
				parts = ((DataTable)Find<DataGridView>(x, "grid").DataSource).Rows.Cast<DataRow>().Select(r => (string)r["#part"]).ToArray();
				Dialogs.Close(x, DialogResult.Cancel);
			});
			CadServer.CADMan.Quit();

			// Only M8x30 reaches the dialog, a message box about the left-out part comes first,
			// and the grid keeps both selected ids.
			Assert.Equal(new[] { "M8x30" }, parts);
			Assert.StartsWith("MessageBoxForm", seen[0]);
			Assert.Equal(ids.OrderBy(i => i), f.ctrSTD.flexSTD.SelectedIDs.OrderBy(i => i));
		}

		[Fact]
		public void ThePartEditorEditsTheSelectedPart()
		{
			using var cat = new TestCatalogue("dbadmin_browse_editor");
			var files = Catalogue(cat);
			using var f = Open();
			Select(f, "M8x30");
			Action<Form> edit = x =>
			{
				if (x.Text != "Part editor") return;
				((DataTable)Find<DataGridView>(x, "grid").DataSource).Select("Name='Length'")[0]["1"] = "35";
				Find<TextBox>(x, "txtSpec").Text = "Hex bolts";
				Dialogs.Close(x, DialogResult.OK);
			};

			// Length of variant column "1" becomes 35 in the grid and in the file as
			// "Value.1.<LenGuid>=35", and the specification text is stored on the Bolts category.
			Run(() => f.btnLaunchPartEditor.RaiseClick(), edit);
			Assert.Equal("35", Cell(f, "M8x30", "Length"));
			Assert.Contains("Value.1." + LenGuid + "=35", File.ReadAllLines(files[1]));
			Assert.Equal("Hex bolts", BaseDB.Scalar("SELECT specification FROM categories WHERE branch='Bolts'"));

			// a double click on a selected row
			var g = f.ctrSTD.flexSTD;
			Select(f, "M8x20");
			// y is the first pixel where the hit test at x 40 gives row 1, so the cursor sits over
			// the first data row when OnDoubleClick looks under the mouse.
			Cursor.Position = g.PointToScreen(new System.Drawing.Point(40, Enumerable.Range(0, g.Height).First(y => g.HitTest(40, y).Row == 1)));
			Run(() => Call(g, "OnDoubleClick", EventArgs.Empty), edit);
			Assert.Equal("35", Cell(f, "M8x20", "Length"));
		}

		[Fact]
		public void ExtendPartsRegistersTheNewVariants()
		{
			using var cat = new TestCatalogue("dbadmin_browse_extend");
			Catalogue(cat);
			using var f = Open();
			Select(f, "M8x20", "M8x30");

			Run(() => f.btnExtendParts.RaiseClick(), x =>
			{
				if (x.Text != "Part editor") return;
				// Three variants are asked for, and only variant 3 gets Length 40.
				Find<NumericUpDown>(x, "nudVariants").Value = 3;
				((DataTable)Find<DataGridView>(x, "grid").DataSource).Select("Name='Length'")[0]["3"] = "40";
				Dialogs.Close(x, DialogResult.OK);
			});

			// New files take the first part's name plus "-2_" and a number, e.g. M8x20-2_3; total
			// parts rise from 4 to 7.
			Assert.Equal(new[] { "M8x20", "M8x20-2_1", "M8x20-2_2", "M8x20-2_3", "M8x30" }, Rows(f));
			Assert.Equal("40", Cell(f, "M8x20-2_3", "Length"));
			Assert.True(File.Exists(Path.Combine(cat.Std, "Bolts", "M8x20-2_3.prt")));
			Assert.Equal("7", Label(f, "lblTotalPartsCount"));
			// the registration's progress form was disposed: DB events are told again
			Assert.False((bool)typeof(DBProp).GetField("remember", Any).GetValue(null));
		}

		[Fact]
		public void F3OpensTheSelectedPartInTheCadSystem()
		{
			using var cat = new TestCatalogue("dbadmin_browse_open");
			var files = Catalogue(cat);
			using var f = Open();
			Select(f, "M8x30");

			Key(f, Keys.F3);

			// The active document path is compared in full form.
			Assert.Equal(Path.GetFullPath(files[1]), CadApplication.ActiveDocumentPath);
			CadServer.CADMan.Quit();
		}

		[Fact]
		public void GenerateWritesTheSelectedParts()
		{
			using var cat = new TestCatalogue("dbadmin_browse_generate");
			// Two part rows, Pin_1 and Pin_2, in category Pins.
			var pins = cat.RegisterMultiPart("Pins/Pin", 2);
			CadServer.CADMan.Quit();
			using var f = Open();
			Select(f, "Pin_1", "Pin_2");

			Run(() => f.btnGeneratePart.RaiseClick());

			// Both rows get status GENERATED, the second file holds "Value.1.p-len=20", and no CAD
			// application is left running.
			Assert.Equal(2, Count("SELECT COUNT(*) FROM documents WHERE status=@p0", (int)STATUS.GENERATED));
			Assert.Contains("Value.1.p-len=20", File.ReadAllLines(pins[1]));
			Assert.False(CadApplication.IsRunning);
		}

		[Fact]
		public void UpdateReadsTheSelectedPartsFromTheirFilesAndKeepsTheUsersColumnWidths()
		{
			using var cat = new TestCatalogue("dbadmin_browse_update");
			var files = Catalogue(cat);
			using var f = Open();
			f.cmbShowItems.SelectedIndex = 1;
			var cols = f.ctrSTD.flexSTD.Cols;
			// Every width is set to 77 so that a reset of widths by the update would show.
			foreach (C1.Win.C1FlexGrid.Column c in cols) c.Width = 77;
			// Both files change Author but only M8x20 is selected, so M8x30 must still show the
			// old "ann".
			CadServer.CADMan.SetFileProperties(files[0], new Dictionary<string, string> { { "Author", "carl" } });
			CadServer.CADMan.SetFileProperties(files[1], new Dictionary<string, string> { { "Author", "dora" } });
			Select(f, "M8x20");

			f.btnUpdate.RaiseClick();

			Assert.Equal(new[] { "carl", "ann" }, new[] { Cell(f, "M8x20", "Author"), Cell(f, "M8x30", "Author") });
			Assert.All(cols.Cast<C1.Win.C1FlexGrid.Column>(), c => Assert.Equal(77, c.Width));
		}

		[Fact]
		public void DelRemovesThePartFromTheCatalogueOnly()
		{
			using var cat = new TestCatalogue("dbadmin_browse_remove");
			var files = Catalogue(cat);
			using var f = Open();
			Select(f, "M8x20");

			Run(() => Key(f, Keys.Delete));

			// Delete alone removes the catalogue row but leaves the file; total parts drop from 4
			// to 3.
			Assert.Equal(new[] { "M8x30" }, Rows(f));
			Assert.Equal(0, Count("SELECT COUNT(*) FROM documents WHERE filepath=@p0", files[0]));
			Assert.True(File.Exists(files[0]));
			Assert.Equal("3", Label(f, "lblTotalPartsCount"));
		}

		[Fact]
		public void ShiftDelDeletesTheFileTooAndTheEmptiedCategoryGoes()
		{
			using var cat = new TestCatalogue("dbadmin_browse_delete");
			var files = Catalogue(cat);
			using var f = Open();
			SelectCategory(f, "Nuts");
			Select(f, "M8");

			var seen = Run(() => Key(f, Keys.Shift | Keys.Delete));

			// Shift+Delete shows one dialog and deletes the file; as Nuts held only this part, its
			// category row and tree node go too, and NodesHT keys are the branch names in upper
			// case.
			Assert.Single(seen);
			Assert.False(File.Exists(files[2]));
			Assert.Equal(0, Count("SELECT COUNT(*) FROM categories WHERE branch='Nuts'"));
			Assert.Equal(new[] { "BOLTS", "WASHERS" }, f.ctrSTD.tvwCat.NodesHT.Keys.Cast<string>().OrderBy(k => k));
			Assert.Equal("2", Label(f, "lblTotalCatsCount"));
		}

		[Fact]
		public void APartPriorityFromTheMenuIsStored()
		{
			using var cat = new TestCatalogue("dbadmin_browse_priority");
			var files = Catalogue(cat);
			using var f = Open();
			Select(f, "M8x30");

			// SubItems[2] stores priority 3 for the selected part only, while M8x20 keeps 0.
			f.mitSetPartPriority.SubItems[2].RaiseClick();

			Assert.Equal(3, Count("SELECT priority FROM documents WHERE filepath=@p0", files[1]));
			Assert.Equal(0, Count("SELECT priority FROM documents WHERE filepath=@p0", files[0]));
		}

		[Fact]
		public void NewCustomPropertiesAppearUnderSelectedProperties()
		{
			using var cat = new TestCatalogue("dbadmin_browse_custom");
			Catalogue(cat);
			using var f = Open();
			// An empty property list makes the new property the only user-defined column.
			INI.PropList = new OrderedGuidSet();
			Select(f, "M8x20", "M8x30");

			Run(() => f.mitPartAddCustomProp.RaiseClick(), x =>
			{
				if (!(x is frmAddCustomProps p)) return;
				p.txtName.Text = "Coating";
				p.txtValue.Text = "Zinc";
				p.btnAdd.PerformClick();
				p.btnOK.PerformClick();
			});
			f.cmbShowItems.SelectedIndex = 2;

			Assert.Equal(new[] { "Part name", "Coating" }, Cols(f));
			Assert.Equal(new[] { "Zinc", "Zinc" }, new[] { Cell(f, "M8x20", "Coating"), Cell(f, "M8x30", "Coating") });
		}

		[Fact]
		public void ClosingSavesTheWindowAndReleasesTheSingleInstanceLock()
		{
			using var cat = new TestCatalogue("dbadmin_browse_close");
			Catalogue(cat);
			// The folder is made so the lock can be taken; closing must release it.
			Directory.CreateDirectory(Settings.SettingsFolder);
			Assert.True(Utils.AcquireSingleInstance());
			var f = Open();
			bool closed = false;
			f.Closed += (s, e) => closed = true;
			// Deleted first, so its presence afterwards shows that closing wrote it.
			File.Delete(Path.Combine(Path.GetTempPath(), "adminS.str"));
			var b = f.Bounds;

			f.Close();

			Assert.True(closed);
			Assert.False(File.Exists(Path.Combine(Settings.SettingsFolder, "DBAdmin.lock")));
			Assert.True(File.Exists(Path.Combine(Path.GetTempPath(), "adminS.str")));
			// Bounds are stored roaming as "X,Y,Width,Height" under Form.frmAdmin.
			Assert.Equal(string.Join(",", b.X, b.Y, b.Width, b.Height), BaseSettings.SettingsManagerRoaming.Get("Form.frmAdmin", "Bounds", ""));
			// The window is disposed only after the assertions, since no using wraps it.
			f.Dispose();
		}
	}
}
