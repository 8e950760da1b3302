/*
 * Keeps the settings in three tables of one DataSet: folder and file rows keyed by path and import
 * mode, name/value settings keyed by name, and a plain list of property GUIDs. Each table's
 * constructor defines its columns and key, and the DataSet constructor registers all three. The
 * Add methods create a typed row, fill it and append it. The Find methods look a row up by its key
 * and return null when nothing matches.
 */
using System.Data;
using AlleVia.SMAP.Base;

namespace AlleVia.SMAP.DBAdmin.Classes
{
	/// <summary>
	/// The settings INI keeps in adminSet7.user: the folder rows of "Add parts" (Path), the named
	/// settings (Setting) and the GUIDs of the selected properties (SelProp).
	/// </summary>
	public class dsINI : DataSet
	{
		public PathDataTable Path { get; } = new PathDataTable();
		public SettingDataTable Setting { get; } = new SettingDataTable();
		public SelPropDataTable SelProp { get; } = new SelPropDataTable();

		public dsINI()
		{
			DataSetName = "dsINI";
			// The property initializers have already run before this body, so all three tables
			// exist when they are added here.
			Tables.Add(Path);
			Tables.Add(Setting);
			Tables.Add(SelProp);
		}

		/// <summary>A folder or file row: checked, path, import mode (ImportMode as int), file or folder. Key: (Path, Type).</summary>
		public class PathDataTable : TypedTable<PathRow>
		{
			/// <summary>
			/// The factory given to the base builds PathRow instances, which the casts in
			/// AddPathRow and FindByPathType rely on.
			/// </summary>
			public PathDataTable() : base(b => new PathRow(b))
			{
				TableName = "Path";
				Columns.Add("Selected", typeof(bool));
				Columns.Add("Path", typeof(string));
				Columns.Add("Type", typeof(int));
				Columns.Add("IsFile", typeof(bool));
				// The key is composite, so one path may appear once per Type: ("C:\Std", 0) and
				// ("C:\Std", 1) can both exist, but a second ("C:\Std", 0) makes Rows.Add throw a
				// ConstraintException.
				PrimaryKey = new[] { Columns["Path"], Columns["Type"] };
			}

			public DataColumn PathColumn => Columns["Path"];

			public PathRow AddPathRow(bool selected, string path, int type, bool isFile)
			{
				var r = (PathRow)NewRow();
				// The values must follow the column order Selected, Path, Type, IsFile.
				r.ItemArray = new object[] { selected, path, type, isFile };
				Rows.Add(r);
				return r;
			}

			/// <summary>
			/// The key values must be given in key order, path first and then type.
			/// </summary>
			public PathRow FindByPathType(string path, int type) => (PathRow)Rows.Find(new object[] { path, type });
			public void RemovePathRow(PathRow row) => Rows.Remove(row);
		}

		public class PathRow : DataRow
		{
			internal PathRow(DataRowBuilder builder) : base(builder) { }
			/// <summary>
			/// These getters cast directly, so reading a DBNull column throws InvalidCastException.
			/// For IsFile, check IsIsFileNull first.
			/// </summary>
			public bool Selected { get => (bool)this["Selected"]; set => this["Selected"] = value; }
			public string Path { get => (string)this["Path"]; set => this["Path"] = value; }
			public int Type { get => (int)this["Type"]; set => this["Type"] = value; }
			public bool IsFile { get => (bool)this["IsFile"]; set => this["IsFile"] = value; }
			public bool IsIsFileNull() => IsNull("IsFile");
		}

		/// <summary>Name/value pairs; Name is the key.</summary>
		public class SettingDataTable : TypedTable<SettingRow>
		{
			public SettingDataTable() : base(b => new SettingRow(b))
			{
				TableName = "Setting";
				Columns.Add("Name", typeof(string));
				Columns.Add("sValue", typeof(string));
				// Name is unique, so adding an existing name throws. Change its value through
				// FindByName instead.
				PrimaryKey = new[] { Columns["Name"] };
			}

			public SettingRow AddSettingRow(string name, string value)
			{
				var r = (SettingRow)NewRow();
				r.ItemArray = new object[] { name, value };
				Rows.Add(r);
				return r;
			}

			public SettingRow FindByName(string name) => (SettingRow)Rows.Find(name);
		}

		public class SettingRow : DataRow
		{
			internal SettingRow(DataRowBuilder builder) : base(builder) { }
			public string Name { get => (string)this["Name"]; set => this["Name"] = value; }
			/// <summary>
			/// Unlike Name, a DBNull value reads as an empty string here.
			/// </summary>
			public string sValue { get => this["sValue"] as string ?? ""; set => this["sValue"] = value; }
		}

		/// <summary>The GUIDs of the properties shown in "Selected properties" mode.</summary>
		public class SelPropDataTable : TypedTable<SelPropRow>
		{
			public SelPropDataTable() : base(b => new SelPropRow(b))
			{
				TableName = "SelProp";
				// This table has no primary key, so the same GUID can be added more than once.
				Columns.Add("aGUID", typeof(string));
			}

			public SelPropRow AddSelPropRow(string aGUID)
			{
				var r = (SelPropRow)NewRow();
				r.aGUID = aGUID;
				Rows.Add(r);
				return r;
			}
		}

		public class SelPropRow : DataRow
		{
			internal SelPropRow(DataRowBuilder builder) : base(builder) { }
			public string aGUID { get => (string)this["aGUID"]; set => this["aGUID"] = value; }
		}
	}
}
