using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using AlleVia.Common;
using AlleVia.Common.UserInterfaces.Controls;
using AlleVia.SMAP.Base.DB;

namespace AlleVia.SMAP.Base
{
	/// <summary>
	/// The program's settings. Defaults come from DBAdmin.settings (key=value lines) next to the assembly;
	/// values saved with <see cref="SaveSettings"/> go to section "Settings" of the user settings file
	/// (<see cref="BaseSettings.SettingsManagerRoaming"/>) and override the defaults. Every member can be set
	/// (in memory) so that tests can redirect it. A leading "~" in a folder stands for the user's home.
	/// </summary>
	public static class Settings
	{
		public enum ETargetPlatform { FileSystem, Teamcenter }

		const string Section = "Settings";
		static Dictionary<string, string> values;

		/// <summary>The shipped defaults file.</summary>
		public static string FilePath { get; set; } = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DBAdmin.settings");

		/// <summary>
		/// Reads the defaults file and then the values saved in the user settings file (found through the
		/// current settings folder, on the first load the one of the defaults file).
		/// </summary>
		public static void Load()
		{
			var v = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
			if (File.Exists(FilePath))
				foreach (string raw in File.ReadAllLines(FilePath))
				{
					string line = raw.Trim();
					int eq = line.IndexOf('=');
					if (eq > 0 && !line.StartsWith("#"))
						v[line.Substring(0, eq).Trim()] = line.Substring(eq + 1).Trim();
				}
			if (values == null) values = v;
			SettingsManager user = BaseSettings.SettingsManagerRoaming;
			foreach (string key in v.Keys.Concat(typeof(Settings).GetProperties().Select(p => p.Name)).Distinct(StringComparer.OrdinalIgnoreCase).ToList())
			{
				string saved = user.Get(Section, key, null);
				if (saved != null) v[key] = saved;
			}
			values = v;
		}

		/// <summary>Stores the current values in the user settings file.</summary>
		public static void SaveSettings()
		{
			SettingsManager user = BaseSettings.SettingsManagerRoaming;
			foreach (var kv in Values)
				user.Set(Section, kv.Key, kv.Value);
			user.Save();
		}

		static Dictionary<string, string> Values { get { if (values == null) Load(); return values; } }

		internal static string Get(string key, string def) => Values.TryGetValue(key, out string v) && v.Length > 0 ? v : def;
		static void Put(string key, object value) { Values[key] = Convert.ToString(value); }
		internal static bool GetBool(string key, bool def) => bool.TryParse(Get(key, null), out bool b) ? b : def;
		internal static T GetEnum<T>(string key, T def) where T : struct => Enum.TryParse(Get(key, null), true, out T e) ? e : def;

		/// <summary>A folder setting, "~" expanded, created when missing.</summary>
		static string GetFolder(string key, string def)
		{
			string f = Get(key, def);
			if (f == null) return null;
			if (f.StartsWith("~"))
				f = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) + f.Substring(1);
			f = FileServer.TrimSlashRight(f);
			try { Directory.CreateDirectory(f); } catch (Exception) { }
			return f;
		}

		/// <summary>Holds the user settings file, the single-instance lock and the log files.</summary>
		public static string SettingsFolder { get => GetFolder("SettingsFolder", "~/.DBAdmin"); set => Put("SettingsFolder", value); }
		public static string SMAPFolder { get => GetFolder("SMAPFolder", "~/DBAdmin"); set => Put("SMAPFolder", value); }
		public static string StandardFolder { get => GetFolder("StandardFolder", "~/DBAdmin/Standard"); set => Put("StandardFolder", value); }
		public static string WorkingFolder { get => GetFolder("WorkingFolder", "~/DBAdmin/Working"); set => Put("WorkingFolder", value); }
		public static string HelpFolder { get => GetFolder("HelpFolder", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Help")); set => Put("HelpFolder", value); }

		/// <summary>Every standard parts folder: the ';'-separated list "StandardFoldersAll", else the standard folder alone.</summary>
		public static IEnumerable<string> StandardFoldersAll
		{
			get
			{
				string all = Get("StandardFoldersAll", null);
				if (all == null) return new[] { StandardFolder };
				return all.Split(new[] { ';' }, StringSplitOptions.RemoveEmptyEntries).Select(f => FileServer.TrimSlashRight(f.Trim())).ToArray();
			}
			set => Put("StandardFoldersAll", string.Join(";", value ?? new string[0]));
		}

		public static bool GetUNCForFolders { get => GetBool("GetUNCForFolders", false); set => Put("GetUNCForFolders", value); }
		public static bool SPFMode { get => GetBool("SPFMode", false); set => Put("SPFMode", value); }
		public static ETargetPlatform TargetPlatform { get => GetEnum("TargetPlatform", ETargetPlatform.FileSystem); set => Put("TargetPlatform", value); }

		public static DBType DBType { get => GetEnum("DBType", DBType.Ms); set => Put("DBType", value); }
		public static string DBServer { get => Get("DBServer", "127.0.0.1"); set => Put("DBServer", value); }
		public static int DBPort { get => int.TryParse(Get("DBPort", null), out int p) ? p : 3306; set => Put("DBPort", value); }
		public static string DBServerUser { get => Get("DBServerUser", "dbadmin"); set => Put("DBServerUser", value); }
		public static string DBServerPwd { get => Get("DBServerPwd", "dbadmin"); set => Put("DBServerPwd", value); }
		public static string DBName { get => Get("DBName", "smap"); set => Put("DBName", value); }
		public static bool UsePasswordDB { get => GetBool("UsePasswordDB", false); set => Put("UsePasswordDB", value); }
		public static string PasswordDB { get => Get("PasswordDB", ""); set => Put("PasswordDB", value); }
		public static bool UsePriority { get => GetBool("UsePriority", false); set => Put("UsePriority", value); }

		public static Language DefaultLanguage { get => GetEnum("DefaultLanguage", Language.English); set => Put("DefaultLanguage", value); }

		/// <summary>The ';'-separated list "SupportedLanguages", else the default language alone.</summary>
		public static IEnumerable<Language> SupportedLanguages
		{
			get
			{
				var list = Get("SupportedLanguages", "").Split(';').Select(s => Enum.TryParse(s.Trim(), true, out Language l) ? (Language?)l : null)
					.Where(l => l != null).Select(l => l.Value).Distinct().ToList();
				if (list.Count == 0) list.Add(DefaultLanguage);
				return list;
			}
			set => Put("SupportedLanguages", string.Join(";", value ?? new Language[0]));
		}

		public static SettingsManager SettingsManagerRoaming => BaseSettings.SettingsManagerRoaming;

		/// <summary>Help of an application: its topic folder under the help folder, opened at keyword.</summary>
		public static HelpSettings CreateHelpSettings(string app, string keyword) => new HelpSettings(Path.Combine(HelpFolder, app), keyword);

		public static HelpSettings CreateHelpSettings() => CreateHelpSettings("DBAdmin", null);
	}

	/// <summary>The user settings store (form states, user options, saved settings).</summary>
	public class BaseSettings
	{
		static SettingsManager roaming;
		static string roamingPath;

		public static BaseSettings Instance { get; } = new BaseSettings();

		/// <summary>The instance stands for the user settings store.</summary>
		public static implicit operator SettingsManager(BaseSettings b) => SettingsManagerRoaming;

		/// <summary>The file "user.settings" in the settings folder; reopened when the folder changes.</summary>
		public static SettingsManager SettingsManagerRoaming
		{
			get
			{
				string path = Path.Combine(Settings.SettingsFolder, "user.settings");
				if (roaming == null || roamingPath != path)
				{
					roaming = new SettingsManager(path);
					roamingPath = path;
				}
				return roaming;
			}
		}
	}

	public enum BRANDING_TYPE { ALLEVIA, SIEMENS, AU, TeamcenterStandard, PARTSERV_CATIA }

	public static class Branding
	{
		static string appName;
		static BRANDING_TYPE? type;

		public static string AppName { get => appName ?? (appName = Settings.Get("AppName", "DBAdmin")); set => appName = value; }
		public static BRANDING_TYPE BrandingType
		{
			get => type ?? (type = Settings.GetEnum("Branding", BRANDING_TYPE.ALLEVIA)).Value;
			set => type = value;
		}
	}

	/// <summary>Registered (per user) settings, kept in the user settings file by application section.</summary>
	public static class RegServer
	{
		static bool? useSMAP;

		/// <summary>Another SMAP installation takes the role of this program (setting "UseSMAP").</summary>
		public static bool UseSMAP
		{
			get => useSMAP ?? (useSMAP = Settings.GetBool("UseSMAP", false)).Value;
			set => useSMAP = value;
		}

		public static string GetUserSetting(string app, string key, string def) => BaseSettings.SettingsManagerRoaming.Get(app, key, def);

		public static void SaveUserSetting(string app, string key, string value)
		{
			SettingsManager m = BaseSettings.SettingsManagerRoaming;
			m.Set(app, key, value);
			m.Save();
		}
	}
}
