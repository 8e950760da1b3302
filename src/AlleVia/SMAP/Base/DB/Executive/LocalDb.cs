using System;
using System.Data;
using System.IO;
using Mono.Data.Sqlite;

namespace AlleVia.SMAP.Base.DB.Executive
{
	/// <summary>Finds the delivered library database (QuickDB).</summary>
	public static class QuickDBTools
	{
		public const string FileName = "QuickDB.db";

		/// <summary>QuickDB.db in the SMAP settings folder, or null when it is not there.</summary>
		public static string GetQuickDBFilePath()
		{
			string p = Path.Combine(Settings.SMAPFolder ?? "", FileName);
			return File.Exists(p) ? p : null;
		}
	}

	/// <summary>Reads a delivered library database: an SQLite file with the tables of quickdb.sql.</summary>
	public class LocalDb
	{
		readonly string path;

		public LocalDb(string path) { this.path = path; }

		SqliteConnection Open()
		{
			if (!File.Exists(path)) throw new FileNotFoundException(path);
			var c = new SqliteConnection("Data Source=" + path + ";Version=3;Read Only=True");
			c.Open();
			return c;
		}

		/// <summary>Throws when the file cannot be opened as a library database.</summary>
		public void TestConnection() { Select("SELECT COUNT(*) FROM categories"); }

		/// <summary>Runs a query; args bind to @p0, @p1, ...</summary>
		public DataTable Select(string sql, params object[] args)
		{
			using (var c = Open())
			using (var cmd = new SqliteCommand(sql, c))
			{
				for (int i = 0; i < args.Length; i++) cmd.Parameters.AddWithValue("@p" + i, args[i] ?? DBNull.Value);
				var t = new DataTable();
				new SqliteDataAdapter(cmd).Fill(t);
				return t;
			}
		}

		/// <summary>One row per category and source file: branch, aguid, version, specification, sourcefilepath, count (its documents).</summary>
		public DataTable GetCategories()
		{
			var src = Select("SELECT c.branch, c.aguid, c.version, c.specification, d.sourcefilepath, COUNT(*) FROM documents d " +
				"JOIN categories c ON c.id_cat=d.id_cat GROUP BY c.id_cat, d.sourcefilepath ORDER BY c.branch, d.sourcefilepath");
			var t = new DataTable();
			t.Columns.Add("branch", typeof(string)); t.Columns.Add("aguid", typeof(string)); t.Columns.Add("version", typeof(int));
			t.Columns.Add("specification", typeof(string)); t.Columns.Add("sourcefilepath", typeof(string)); t.Columns.Add("count", typeof(int));
			foreach (DataRow r in src.Rows)
				t.Rows.Add(r[0] as string, r[1] as string, Convert.ToInt32(r[2]), r[3] as string, r[4] as string, Convert.ToInt32(r[5]));
			return t;
		}
	}
}
