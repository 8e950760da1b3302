using System;
using System.Collections.Specialized;
using System.IO;
using System.Linq;
using System.Xml.Serialization;
using AlleVia.SMAP.Base;

namespace AlleVia.SMAP.Utilities.Importing
{
	/// <summary>
	/// The options and files of a standard parts registration. Write stores them (XML) with the position
	/// of the run in a pair of resume files in the settings folder, one pair per RegisterType, so that an
	/// interrupted run can be resumed; the run deletes them when it ends.
	/// </summary>
	public class RegisterStandardOptions
	{
		public enum ERegisterType { Folders, AddMore }

		/// <summary>The job whose resume files DefaultPosPath and DefaultXmlPath name.</summary>
		public static ERegisterType RegisterType { get; set; }

		public static string DefaultPosPath => Path.Combine(Settings.SettingsFolder, "RegisterStandard" + RegisterType + ".pos");
		public static string DefaultXmlPath => Path.Combine(Settings.SettingsFolder, "RegisterStandard" + RegisterType + ".xml");

		/// <summary>The options just written: the next Import_STD run keeps its position for them.</summary>
		internal static RegisterStandardOptions Running;

		public bool Log, CheckVer, Scanlinks, MultiPart, Update;
		public string[] Files = new string[0];
		/// <summary>1-based number of the first file to register.</summary>
		public int FileStart = 1;

		/// <summary>The number of the file the (interrupted) run was at; 1 when none is stored.</summary>
		public static int ProgressPosition
		{
			get => File.Exists(DefaultPosPath) && int.TryParse(File.ReadAllText(DefaultPosPath).Trim(), out int i) && i > 0 ? i : 1;
			set => File.WriteAllText(DefaultPosPath, value.ToString());
		}

		public static RegisterStandardOptions Read() => Read(null);

		/// <summary>Reads the options from the XML file (null: DefaultXmlPath); FileStart is where the run stopped.</summary>
		public static RegisterStandardOptions Read(string xml)
		{
			using (var s = File.OpenRead(xml ?? DefaultXmlPath))
			{
				var o = (RegisterStandardOptions)new XmlSerializer(typeof(RegisterStandardOptions)).Deserialize(s);
				o.FileStart = ProgressPosition;
				return o;
			}
		}

		/// <summary>Stores the options and the start position in the resume files.</summary>
		public void Write()
		{
			using (var s = File.Create(DefaultXmlPath))
				new XmlSerializer(typeof(RegisterStandardOptions)).Serialize(s, this);
			ProgressPosition = FileStart;
			Running = this;
		}

		public static void DeleteDefaultFiles()
		{
			foreach (string f in new[] { DefaultPosPath, DefaultXmlPath })
				if (File.Exists(f)) File.Delete(f);
		}

		/// <summary>
		/// Files = the part files of the paths (files as they are, folders through Import.LoadFiles with
		/// the filter); the folders are stored in the catalogue's paths.
		/// </summary>
		public void LoadFromPaths(Import importer, CountableStringCollection paths, bool subFolders, string filter)
		{
			var files = new StringDictionary();
			var folders = new StringDictionary();
			foreach (string p in paths)
			{
				string folder = p;
				if (FileServer.DirectoryExists(p)) importer.LoadFiles(files, p, subFolders, filter, ImportMode.STRUCT);
				else if (FileServer.FileExists(p))
				{
					if (!files.ContainsKey(p)) files.Add(p, p);
					folder = FileServer.GetParentFolderName(p);
				}
				else continue;
				if (!folders.ContainsKey(folder)) folders.Add(folder, folder);
			}
			importer.SavePaths2DB(new CountableWrapStringDict(folders), true);
			Files = files.Values.Cast<string>().OrderBy(f => f, StringComparer.OrdinalIgnoreCase).ToArray();
		}
	}
}
