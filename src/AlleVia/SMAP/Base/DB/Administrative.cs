using System;
using System.Data;
using System.Linq;
using AlleVia.SMAP.Base.DB.Executive;
using MySql.Data.MySqlClient;

namespace AlleVia.SMAP.Base.DB
{
	/// <summary>Catalogue-wide jobs: counts, stored paths, path change, priorities, the DocPropVals table.</summary>
	public static class Administrative
	{
		/// <summary>The catalogue in use: Settings, overridden by /srv and /db on the command line.</summary>
		public static class DBInfo
		{
			public static string Server => DbSettingsFromCmdInfo.dbSettingsFromCmd && !string.IsNullOrEmpty(DbSettingsFromCmdInfo.cmdServer) ? DbSettingsFromCmdInfo.cmdServer : Settings.DBServer;
			public static string DBName => DbSettingsFromCmdInfo.dbSettingsFromCmd && !string.IsNullOrEmpty(DbSettingsFromCmdInfo.cmdDBName) ? DbSettingsFromCmdInfo.cmdDBName : Settings.DBName;
			public static int Port => Settings.DBPort;
			public static string User => Settings.DBServerUser;
			public static string Pwd => Settings.DBServerPwd;
			public static DBType Typ => Settings.DBType;
			// Oracle only; no Oracle server here
			public static string SID => "";
			public static string OracleDefTableSpace => "";
			/// <summary>Whether registering reads the CAD application info of the files.</summary>
			public static bool ReadSEApps { get; set; }

			public static bool IsServerLocal
			{
				get
				{
					string s = Server.Split('\\')[0];
					return new[] { "127.0.0.1", "localhost", ".", "(local)", "::1", Environment.MachineName }.Contains(s, StringComparer.OrdinalIgnoreCase);
				}
			}

			public static string DisplayName() => DBName + " (" + Server + ")";

			/// <summary>Stores the catalogue in use in the settings.</summary>
			public static void Write()
			{
				Settings.DBServer = Server;
				Settings.DBName = DBName;
				Settings.SaveSettings();
			}

			/// <summary>Switches to another catalogue.</summary>
			public static void SetNewDBInfo(string server, string dbName, DBType typ, string user, string pwd)
			{
				BeforeDBChange?.Invoke();
				DbSettingsFromCmdInfo.dbSettingsFromCmd = false;
				Settings.DBServer = server; Settings.DBName = dbName; Settings.DBType = typ;
				Settings.DBServerUser = user; Settings.DBServerPwd = pwd;
				MySqlConnection.ClearAllPools();
			}
		}

		public static event Action BeforeDBChange;

		/// <summary>True while a group import runs: per-document DocPropVals upkeep waits for the rebuild at its end.</summary>
		public static bool GroupImport { get; private set; }

		public static void setGroupImport(bool on) { GroupImport = on; }

		public static void deleteDataInDocPropVals() { BaseDB.Execute("DELETE FROM docpropvals"); }

		/// <summary>Rebuilds DocPropVals from the document and category values.</summary>
		public static void insertDataIntoDocPropVals() { FillDocPropVals("1=1"); }

		/// <summary>Rebuilds the DocPropVals rows of one document.</summary>
		public static void insertDataIntoDocPropVals(int idDoc)
		{
			BaseDB.Execute("DELETE FROM docpropvals WHERE id_doc=@p0", idDoc);
			FillDocPropVals("d.id_doc=@p0", idDoc);
		}

		internal static void RefreshDocPropValsOfCat(int idCat)
		{
			BaseDB.Execute("DELETE FROM docpropvals WHERE id_cat=@p0", idCat);
			FillDocPropVals("d.id_cat=@p0", idCat);
		}

		// the document's own value first; INSERT IGNORE then keeps it over the category's value
		static void FillDocPropVals(string where, params object[] args)
		{
			const string ins = "INSERT IGNORE INTO docpropvals (id_doc,id_cat,id_prop,filepath,partname,branch,name,id_guid,smap_type,value) " +
				"SELECT d.id_doc,d.id_cat,p.id_prop,d.filepath,d.partname,c.branch,p.name,p.id_guid,p.smap_type,v.value ";
			BaseDB.Execute(ins + "FROM docpropvalues v JOIN documents d ON d.id_doc=v.id_doc JOIN properties p ON p.id_prop=v.id_prop " +
				"LEFT JOIN categories c ON c.id_cat=d.id_cat WHERE " + where + ";" +
				ins + "FROM catpropvalues v JOIN documents d ON d.id_cat=v.id_cat JOIN properties p ON p.id_prop=v.id_prop " +
				"JOIN categories c ON c.id_cat=d.id_cat WHERE " + where, args);
		}

		/// <summary>Documents whose file or source path starts with oldPath: id_doc, filepath, sourcefilepath.</summary>
		public static DataSet admin_ChangePathLoader(string oldPath)
		{
			var ds = new DataSet();
			ds.Tables.Add(BaseDB.Select("SELECT id_doc, filepath, sourcefilepath FROM documents " +
				"WHERE LEFT(filepath, CHAR_LENGTH(@p0))=@p0 OR LEFT(sourcefilepath, CHAR_LENGTH(@p0))=@p0", oldPath));
			return ds;
		}

		public static void UpdateFilePath(int idDoc, string filePath, string sourceFilePath)
		{
			BaseDB.Execute("UPDATE documents SET filepath=@p1, sourcefilepath=@p2 WHERE id_doc=@p0;" +
				"UPDATE docpropvals SET filepath=@p1 WHERE id_doc=@p0", idDoc, filePath, sourceFilePath);
		}

		/// <summary>Moves the stored root paths under oldPath to newPath.</summary>
		public static void admin_updatePath(string oldPath, string newPath)
		{
			BaseDB.Execute("UPDATE paths SET Path=CONCAT(@p1, SUBSTRING(Path, CHAR_LENGTH(@p0)+1)) WHERE LEFT(Path, CHAR_LENGTH(@p0))=@p0", oldPath, newPath);
		}

		/// <summary>Counts of categories and of standard, user and project documents.</summary>
		public static void LoadDBInfo(ref int cats, ref int std, ref int user, ref int proj)
		{
			var t = BaseDB.Select("SELECT (SELECT COUNT(*) FROM categories), SUM(type=0), SUM(type=1), SUM(type=2) FROM documents");
			var r = t.Rows[0];
			cats = Convert.ToInt32(r[0]);
			std = r.IsNull(1) ? 0 : Convert.ToInt32(r[1]);
			user = r.IsNull(2) ? 0 : Convert.ToInt32(r[2]);
			proj = r.IsNull(3) ? 0 : Convert.ToInt32(r[3]);
		}

		public static int GetCategoryCount() => Convert.ToInt32(BaseDB.Scalar("SELECT COUNT(*) FROM categories"));

		/// <summary>Refreshes the server's table statistics after many changes.</summary>
		public static void UpdateDBStatistics()
		{
			BaseDB.Select("ANALYZE TABLE categories, documents, properties, docpropvalues, catpropvalues, docpropvals");
		}

		static readonly string[] Tables = { "dbinfo", "categories", "documents", "properties", "docpropvalues", "catpropvalues", "docpropvals", "priority", "paths" };

		/// <summary>All rows of a catalogue table.</summary>
		public static DataSet Get_table(string name)
		{
			name = Tables.First(t => t.Equals(name, StringComparison.OrdinalIgnoreCase));
			var ds = new DataSet();
			ds.Tables.Add(BaseDB.Select("SELECT * FROM " + name));
			return ds;
		}

		public static void Truncate(TBLNames table)
		{
			if (table == TBLNames.PrTab) BaseDB.Execute("DELETE FROM priority");
		}

		/// <summary>Stores the name of priority id in one language column of the priority grid.</summary>
		public static void AddPriority(object id, string langCol, object text)
		{
			BaseDB.Execute("INSERT INTO priority (id, lang, name) VALUES (@p0, @p1, @p2) ON DUPLICATE KEY UPDATE name=@p2",
				Convert.ToInt32(id), langCol, text == null || text == DBNull.Value ? null : text.ToString());
		}
	}
}
