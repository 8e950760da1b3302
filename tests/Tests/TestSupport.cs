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
using AlleVia.SMAP.Base.DB.Executive;
using AlleVia.SMAP.DBAdmin;
using AlleVia.SMAP.Document;
using AlleVia.SMAP.Utilities.Importing;
using Mono.Data.Sqlite;

namespace Tests
{
	/// <summary>
	/// A fresh catalogue database of the given name and fresh folders (standard, working, SMAP, settings) in a
	/// temporary directory; Dispose puts the settings back.
	/// </summary>
	public class TestCatalogue : IDisposable
	{
		public readonly string Dir = Path.Combine(Path.GetTempPath(), "dbadmintests", Path.GetRandomFileName());
		readonly string oldDb = Settings.DBName, oldStd = Settings.StandardFolder, oldWork = Settings.WorkingFolder,
			oldSmap = Settings.SMAPFolder, oldSet = Settings.SettingsFolder;
		readonly IEnumerable<string> oldAll = Settings.StandardFoldersAll;

		public TestCatalogue(string dbName)
		{
			// switched to as the program switches catalogues (the caches of the last one are dropped)
			Administrative.DBInfo.SetNewDBInfo(Settings.DBServer, dbName, Settings.DBType, Settings.DBServerUser, Settings.DBServerPwd);
			using (var c = new MySql.Data.MySqlClient.MySqlConnection("Server=127.0.0.1;Port=3306;User ID=dbadmin;Password=dbadmin;SslMode=None"))
			{
				c.Open();
				new MySql.Data.MySqlClient.MySqlCommand("DROP DATABASE IF EXISTS `" + dbName + "`", c).ExecuteNonQuery();
			}
			BaseDB.CreateCatalogue(dbName);
			Settings.StandardFolder = Std;
			Settings.StandardFoldersAll = new[] { Std };
			Settings.WorkingFolder = Path.Combine(Dir, "Working");
			Settings.SMAPFolder = Dir;
			Settings.SettingsFolder = Path.Combine(Dir, "Settings");
		}

		public string Std => Path.Combine(Dir, "Standard");

		/// <summary>Makes part files "Branch/Name" (one category per branch, GUID "g-Branch", version 1) through the CAD stand-in.</summary>
		public string[] MakeParts(params string[] parts) => MakeParts(1, parts);

		/// <summary>Makes (or rewrites) part files "Branch/Name" as the given version of their categories.</summary>
		public string[] MakeParts(int version, params string[] parts)
		{
			var files = parts.Select(p => Path.Combine(Std, p + ".prt")).ToArray();
			foreach (string p in files)
			{
				string cat = Path.GetFileName(Path.GetDirectoryName(p));
				CadServer.CADMan.GeneratePart(p, new SMAPStream { Branch = cat, GUID = "g-" + cat, Version = version }, null, "Steel");
			}
			return files;
		}

		/// <summary>Makes the multi-part file "Branch/Name" (GUID "g-Branch") with n variants, Length 10, 20, ...</summary>
		public string MakeMultiPart(string part, int n, int version = 1)
		{
			string file = Path.Combine(Std, part + ".prt"), branch = Path.GetFileName(Path.GetDirectoryName(file));
			var s = new SMAPStream { nStreamType = STREAM_TYPE.stream_multi, Branch = branch, GUID = "g-" + branch, Version = version };
			s.Properties.Add(new SMAPProp { GUID = "p-len", Name = "Length", Class = PROP_CLASS.INPUT, Format = VAL_FORMAT.FreeForm });
			for (int i = 1; i <= n; i++) s.Variants.Add(new Dictionary<string, string> { ["p-len"] = (10 * i).ToString() });
			CadServer.CADMan.GeneratePart(file, s, null, "Steel");
			return file;
		}

		/// <summary>Makes the multi-part file and registers it so that each variant is a part still to generate; returns the parts' files.</summary>
		public string[] RegisterMultiPart(string part, int n)
		{
			string file = MakeMultiPart(part, n);
			new Import().Import_STD(new CountableWrapStringDict(new[] { file }), false, false, "Adding", true, 1);
			return Enumerable.Range(1, n).Select(i => Path.Combine(Path.GetDirectoryName(file), Path.GetFileNameWithoutExtension(file) + "_" + i + ".prt")).ToArray();
		}

		/// <summary>Makes the part files and registers them as the program does.</summary>
		public string[] Register(params string[] parts) => RegisterFiles(MakeParts(parts));

		/// <summary>Registers the part files as the program does.</summary>
		public static string[] RegisterFiles(params string[] files)
		{
			new Import().Import_STD(new CountableWrapStringDict(files), false, false, "Adding", false, 1);
			return files;
		}

		public void Dispose()
		{
			Settings.DBName = oldDb;
			Settings.StandardFolder = oldStd;
			Settings.StandardFoldersAll = oldAll;
			Settings.WorkingFolder = oldWork;
			Settings.SMAPFolder = oldSmap;
			Settings.SettingsFolder = oldSet;
		}
	}

	/// <summary>Catalogue rows, part files and the library database for the tests, beside TestCatalogue.</summary>
	static class CatalogueRows
	{
		public static int Count(string sql, params object[] args) => Convert.ToInt32(BaseDB.Scalar(sql, args));

		/// <summary>The first column of a query's rows, as text.</summary>
		public static string[] Column(string sql, params object[] args) => BaseDB.Select(sql, args).Rows.Cast<DataRow>().Select(r => Convert.ToString(r[0])).ToArray();

		public static int Cat(string branch, int version = 1) =>
			BaseDB.Insert("INSERT INTO categories (branch, specification, aGUID, version) VALUES (@p0, @p1, @p2, @p3)",
				branch, branch.Substring(branch.LastIndexOf('\\') + 1), "guid-" + branch, version);

		/// <summary>A document row; the part name is the file name without extension unless given.</summary>
		public static int Doc(int? cat, string fp, string name = null, STATUS status = STATUS.NOT_GENERATED, int type = 0) =>
			BaseDB.Insert("INSERT INTO documents (id_cat, filepath, partname, status, type) VALUES (@p0, @p1, @p2, @p3, @p4)",
				cat, fp, name ?? Path.GetFileNameWithoutExtension(fp), (int)status, type);

		public static int Prop(string name, PROP_CLASS cls) => BaseDB.Insert("INSERT INTO properties (name, id_guid, smap_type) VALUES (@p0, @p1, @p2)", name, Guid.NewGuid().ToString(), (int)cls);

		public static void Val(int doc, int prop, string v) => BaseDB.Execute("INSERT INTO docpropvalues (id_doc, id_prop, value) VALUES (@p0, @p1, @p2)", doc, prop, v);

		/// <summary>Makes the part file rel below the standard folder: a stream with one "Length" variant, file property Author, material Steel.</summary>
		public static string Part(this TestCatalogue catalogue, string rel, string branch, string guid, int version = 1, string length = "10")
		{
			string path = Path.Combine(catalogue.Std, rel);
			var s = new SMAPStream { Branch = branch, GUID = guid, Version = version };
			s.Properties.Add(new SMAPProp { GUID = "len-" + guid, Name = "Length", Class = PROP_CLASS.INPUT, Format = VAL_FORMAT.Number });
			s.Variants.Add(new Dictionary<string, string> { { "len-" + guid, length } });
			CadServer.CADMan.GeneratePart(path, s, new Dictionary<string, string> { { "Author", "admin" } }, "Steel");
			return path;
		}

		/// <summary>Writes the library database (the tables of quickdb.sql with the given rows) into the SMAP folder, under the library's file name unless another is given.</summary>
		public static string QuickDb(this TestCatalogue catalogue, string rows, string name = null)
		{
			string file = Path.Combine(catalogue.Dir, name ?? QuickDBTools.FileName);
			Directory.CreateDirectory(catalogue.Dir);
			string schema = Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "quickdb.sql", SearchOption.AllDirectories).First();
			using (var c = new SqliteConnection("Data Source=" + file + ";Version=3"))
			{
				c.Open();
				new SqliteCommand(File.ReadAllText(schema) + rows, c).ExecuteNonQuery();
			}
			return file;
		}
	}

	/// <summary>The main window as Main opens it, and what the user reaches in it and in the program's forms.</summary>
	public static class MainWindow
	{
		/// <summary>What Main does after the licence check, in a new process; with a mode, the grid starts with its columns.</summary>
		public static frmAdmin Open(STD.STDPState? mode = null)
		{
			frmAdmin.Mode = frmAdmin.SMAP_MODE.RT;
			typeof(INI).TypeInitializer.Invoke(null, null);   // INI's settings as a new process has them
			INI.Read();
			if (mode != null) INI.StdMode = mode.Value;
			var f = new frmAdmin();
			f.Show();
			Application.DoEvents();
			return f;
		}

		/// <summary>The category node of the branch (sub-branches by '\').</summary>
		public static CatNode Node(frmAdmin f, string branch) => (CatNode)f.ctrSTD.tvwCat.NodesHT[branch.ToUpper()];

		/// <summary>Selects the category node of the branch, as a click does.</summary>
		public static void SelectCategory(frmAdmin f, string branch) { f.ctrSTD.tvwCat.SelectedNode = Node(f, branch); Application.DoEvents(); }

		/// <summary>A control of a form or control by its field (or, in VB, property) name.</summary>
		public static T Field<T>(object o, string name)
		{
			const BindingFlags all = BindingFlags.NonPublic | BindingFlags.Public | BindingFlags.Instance;
			return (T)(o.GetType().GetField(name, all)?.GetValue(o) ?? o.GetType().GetProperty(name, all).GetValue(o));
		}

		/// <summary>Calls a protected method, such as the event methods (OnKeyDown) that the user's input calls.</summary>
		public static void Call(object o, string method, params object[] args) =>
			o.GetType().GetMethod(method, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(o, args);

		/// <summary>Drags the files or folders onto the window and drops them; returns the effect the window offered when they entered.</summary>
		public static DragDropEffects Drop(frmAdmin f, params string[] paths)
		{
			var e = new DragEventArgs(new DataObject(DataFormats.FileDrop, paths), 0, 0, 0, DragDropEffects.All, DragDropEffects.None);
			Call(f, "OnDragEnter", e);
			var offered = e.Effect;
			Call(f, "OnDragDrop", e);
			return offered;
		}

		/// <summary>The one control of that name in the form or control.</summary>
		public static T Find<T>(Control c, string name) where T : Control => (T)c.Controls.Find(name, true).Single();
	}

	/// <summary>
	/// Answers modal dialogs for a test: while armed, a UI-thread timer hands every newly opened form
	/// (message boxes included) to the handler, which fills it in and closes it.
	/// </summary>
	public sealed class Dialogs : IDisposable
	{
		readonly Timer timer = new Timer { Interval = 50 };
		readonly HashSet<Form> seen = new HashSet<Form>();
		public readonly List<string> Seen = new List<string>();

		public Dialogs(Action<Form> handler)
		{
			foreach (Form f in Application.OpenForms) seen.Add(f);
			timer.Tick += (s, e) =>
			{
				foreach (Form f in Application.OpenForms.Cast<Form>().ToList())
					if (f.Visible && seen.Add(f)) { Seen.Add(f.GetType().Name + ": " + f.Text); handler(f); }
			};
			timer.Start();
		}

		/// <summary>Closes the form with the given result.</summary>
		public static void Close(Form f, DialogResult r) { f.DialogResult = r; f.Close(); }

		/// <summary>The text of a message box (Mono's MessageBoxForm keeps it in msgbox_text); else the form's caption.</summary>
		public static string Message(Form f) =>
			f.GetType().GetField("msgbox_text", System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic)?.GetValue(f) as string ?? f.Text;

		public void Dispose() => timer.Dispose();
	}
}
