using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Base.DB;
using AlleVia.SMAP.DBAdmin;
using DevComponents.DotNetBar;
using Xunit;

namespace Tests
{
	/// <summary>The jobs that add and update parts and the catalogue commands, behind the licence check.</summary>
	[Collection("Catalogue database")]
	public class AddJobsTests
	{
		/// <summary>Opens the main window, clicks the item while the handler answers the dialogs; returns the forms seen.</summary>
		static List<string> Run(TestCatalogue cat, Func<frmAdmin, BaseItem> item, Action<Form> handler, Action<frmAdmin> check = null)
		{
			frmAdmin.Mode = frmAdmin.SMAP_MODE.RT;
			INI.Read();
			using (var f = new frmAdmin())
			{
				f.Show();
				Application.DoEvents();
				var worker = new List<string>();
				using (var d = new Dialogs(x => { if (x.InvokeRequired) { worker.Add(x.GetType().Name); x.BeginInvoke(new Action(() => Dialogs.Close(x, DialogResult.Cancel))); } else handler(x); }))
				{
					item(f).RaiseClick();
					Application.DoEvents();
					check?.Invoke(f);
					f.Close();
					Assert.Empty(worker);   // no form from a worker thread
					return d.Seen;
				}
			}
		}

		static int Count(string sql, params object[] p) => Convert.ToInt32(BaseDB.Select(sql, p).Rows[0][0]);

		[Fact]
		public void AddOnePartRegistersTheChosenFile()
		{
			using var cat = new TestCatalogue("dbadmin_addparts_g5");
			cat.Register("Bolts/M8x20");
			string file = cat.MakeParts("Nuts/M8")[0];
			var seen = Run(cat, f => f.btnAddPart, d =>
			{
				if (d is frmAdd1 a) { a.rbSTD1.Checked = true; a.brsPath.Text = file; a.btnOK.PerformClick(); }
				else Dialogs.Close(d, DialogResult.OK);
			});
			Console.WriteLine(string.Join("\n", seen));
			Assert.Equal(1, Count("SELECT COUNT(*) FROM documents WHERE filepath=@p0", file));
		}

		[Fact]
		public void AFileWithoutStreamAsksAndOpensThePartEditor()
		{
			using var cat = new TestCatalogue("dbadmin_addparts_g5q");
			cat.Register("Bolts/M8x20");
			string file = Path.Combine(cat.Std, "Washers", "W8.prt");
			Directory.CreateDirectory(Path.GetDirectoryName(file));
			new CadSystem.PartFile().Save(file);
			var seen = Run(cat, f => f.btnAddPart, d =>
			{
				if (d is frmAdd1 a) { a.brsPath.Text = file; a.btnOK.PerformClick(); }
				else if (d is frmQuestion q) q.btnYes.PerformClick();
				else if (d.GetType().Name == "frmPartEditor") ((Button)d.AcceptButton).PerformClick();
				else if (!(d is frmProgress)) Dialogs.Close(d, DialogResult.OK);
			});
			Console.WriteLine(string.Join("\n", seen));
			Assert.Equal(1, Count("SELECT COUNT(*) FROM documents WHERE filepath=@p0", file));
		}

		[Fact]
		public void AddOnePartMakesANewPipingPartFromTheCadSelection()
		{
			using var cat = new TestCatalogue("dbadmin_addparts_g5n");
			cat.Register("Bolts/M8x20");
			string pipe = Path.Combine(cat.Dir, "Work", "P20.prt"), asm = Path.Combine(cat.Dir, "Work", "Plant.asm");
			CadSystem.CadApplication.Start(false);
			CadSystem.CadApplication.Generate(pipe, new CadSystem.PartFile { Kind = "pipe" });
			var a = new CadSystem.PartFile { Kind = "assembly" };
			a.Occurrences.Add(pipe);
			CadSystem.CadApplication.Generate(asm, a);
			CadSystem.CadApplication.Open(asm);
			CadSystem.CadApplication.Select(pipe);
			var seen = Run(cat, f => f.btnAddPart, d =>
			{
				if (d is frmAdd1 a1) { a1.rbCreateNew1.Checked = true; a1.rbPiping.Checked = true; a1.btnOK.PerformClick(); }
				else if (d.GetType().Name == "frmPartEditor") ((Button)d.AcceptButton).PerformClick();
				else if (!(d is frmProgress)) Dialogs.Close(d, DialogResult.OK);
			});
			CadSystem.CadApplication.Quit();
			Console.WriteLine(string.Join("\n", seen));
			var made = BaseDB.Select("SELECT filepath FROM documents WHERE filepath LIKE '%P20%'").Rows;
			Assert.Equal(1, made.Count);
			Assert.Equal("pipe", CadSystem.PartFile.Load((string)made[0][0]).Kind);
		}
	}
}
