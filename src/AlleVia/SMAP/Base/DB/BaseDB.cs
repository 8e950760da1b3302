using System;
using System.Data;
using System.IO;
using System.Linq;
using MySql.Data.MySqlClient;

namespace AlleVia.SMAP.Base.DB
{
	/// <summary>Database kinds; the MariaDB server plays the role of the SQL server (Ms).</summary>
	public enum DBType { Ms, Ora, Access }

	/// <summary>
	/// Access to the catalogue database. SQL values are passed as args and bound to @p0, @p1, ...
	/// The connection follows Administrative.DBInfo (Settings, or /srv and /db on the command line);
	/// a database that does not exist yet is created from catalogue.sql on first use.
	/// </summary>
	public static class BaseDB
	{
		static string ConnString(string db)
		{
			var b = new MySqlConnectionStringBuilder
			{
				Server = Administrative.DBInfo.Server, Port = (uint)Administrative.DBInfo.Port,
				UserID = Administrative.DBInfo.User, Password = Administrative.DBInfo.Pwd,
				CharacterSet = "utf8mb4", SslMode = MySqlSslMode.None, AllowUserVariables = true
			};
			if (!string.IsNullOrEmpty(db)) b.Database = db;
			return b.ConnectionString;
		}

		/// <summary>Opens a connection to the current catalogue, creating it when it is missing.</summary>
		public static MySqlConnection Open()
		{
			string db = Administrative.DBInfo.DBName;
			var c = new MySqlConnection(ConnString(db));
			try { c.Open(); }
			catch (MySqlException e) when ((e.InnerException as MySqlException ?? e).Number == 1049)
			{
				CreateCatalogue(db);
				c.Open();
			}
			return c;
		}

		static MySqlCommand Cmd(MySqlConnection c, string sql, object[] args)
		{
			var cmd = new MySqlCommand(sql, c);
			for (int i = 0; i < args.Length; i++)
				cmd.Parameters.AddWithValue("@p" + i, args[i] ?? DBNull.Value);
			return cmd;
		}

		public static DataTable Select(string sql, params object[] args)
		{
			using (var c = Open())
			using (var a = new MySqlDataAdapter(Cmd(c, sql, args)))
			{
				var t = new DataTable();
				a.Fill(t);
				return t;
			}
		}

		public static int Execute(string sql, params object[] args)
		{
			using (var c = Open())
				return Cmd(c, sql, args).ExecuteNonQuery();
		}

		/// <summary>First column of the first row, or null.</summary>
		public static object Scalar(string sql, params object[] args)
		{
			using (var c = Open())
			{
				object o = Cmd(c, sql, args).ExecuteScalar();
				return o == DBNull.Value ? null : o;
			}
		}

		/// <summary>Runs an INSERT and returns the new auto id.</summary>
		public static int Insert(string sql, params object[] args)
		{
			using (var c = Open())
			{
				var cmd = Cmd(c, sql, args);
				cmd.ExecuteNonQuery();
				return (int)cmd.LastInsertedId;
			}
		}

		/// <summary>Creates database dbName (if it is not there) with the tables of catalogue.sql.</summary>
		public static void CreateCatalogue(string dbName)
		{
			string dir = Path.GetDirectoryName(typeof(BaseDB).Assembly.Location);
			string file = Path.Combine(dir, "catalogue.sql");
			if (!File.Exists(file))
				file = Directory.GetFiles(dir, "catalogue.sql", SearchOption.AllDirectories).First();
			string q = "`" + dbName.Replace("`", "``") + "`";
			using (var c = new MySqlConnection(ConnString(null)))
			{
				c.Open();
				if (Cmd(c, "SELECT SCHEMA_NAME FROM information_schema.SCHEMATA WHERE SCHEMA_NAME=@p0", new object[] { dbName }).ExecuteScalar() != null)
					return;
				new MySqlCommand("CREATE DATABASE " + q + " CHARACTER SET utf8mb4", c).ExecuteNonQuery();
				c.ChangeDatabase(dbName);
				new MySqlCommand(File.ReadAllText(file), c).ExecuteNonQuery();
			}
		}

		/// <summary>Schema version of the catalogue (dbinfo 'version').</summary>
		public static int GetDBVersion()
		{
			return Convert.ToInt32(Scalar("SELECT value FROM dbinfo WHERE name='version'") ?? 0);
		}

		/// <summary>Access only: resets the document counter after compacting. A server database keeps its counter.</summary>
		public static void FixDocumentAutoCounterInAccess()
		{
			if (Administrative.DBInfo.Typ == DBType.Access)
				Execute("ALTER TABLE documents AUTO_INCREMENT = 1");
		}
	}
}
