using System;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using AlleVia.Common;

namespace AlleVia.SMAP.Base
{
	public static class Utils
	{
		static string lockFile;

		/// <summary>
		/// Takes the single-instance lock: the file "DBAdmin.lock" in the settings folder holding the id of the
		/// running process. Fails while that process still runs; a stale lock is taken over.
		/// </summary>
		public static bool AcquireSingleInstance()
		{
			string path = Path.Combine(Settings.SettingsFolder, "DBAdmin.lock");
			int me = Process.GetCurrentProcess().Id;
			try
			{
				if (File.Exists(path) && int.TryParse(File.ReadAllText(path).Trim(), out int pid) && pid != me && IsRunning(pid))
					return false;
				File.WriteAllText(path, me.ToString());
				lockFile = path;
				return true;
			}
			catch (IOException) { return false; }
			catch (UnauthorizedAccessException) { return false; }
		}

		static bool IsRunning(int pid)
		{
			try { return !Process.GetProcessById(pid).HasExited; }
			catch (ArgumentException) { return false; }
		}

		public static void ReleaseSingleInstance()
		{
			if (lockFile == null) return;
			try { File.Delete(lockFile); } catch (IOException) { }
			lockFile = null;
		}

		/// <summary>The preview images of the standard parts: StandardFolder\Previews.</summary>
		public static string GetPreviewPath() => FileServer.BuildPath(Settings.StandardFolder, "Previews");

		/// <summary>The DXF previews: StandardFolder\Previews2.</summary>
		public static string GetPreview2Path() => FileServer.BuildPath(Settings.StandardFolder, "Previews2");

		/// <summary>Vertical screen scaling against 96 dpi.</summary>
		public static double GetScreenRatioY2()
		{
			try { using (Graphics g = Graphics.FromHwnd(IntPtr.Zero)) return g.DpiY / 96.0; }
			catch (Exception) { return 1.0; }
		}
	}

	/// <summary>The CAD system's helper processes.</summary>
	public static class UGS
	{
		/// <summary>Stops the CAD helper processes left at exit. The CAD stand-in runs in-process, so none is left.</summary>
		public static void Kill() { }
	}

	/// <summary>Localized strings of the SMAP programs.</summary>
	public static class LocalLRS
	{
		static Language? langUI;

		/// <summary>The user interface language (setting "LanguageUI").</summary>
		public static Language LangUI
		{
			get => langUI ?? (langUI = Settings.GetEnum("LanguageUI", Settings.DefaultLanguage)).Value;
			set => langUI = value;
		}

		public static string GetStr(string key) => GetStr(key, null);
		public static string GetStr(string key, string def) => Singleton<LRS>.Instance[key, def];
		public static string GetStr(string key, string def, Language lang) => Singleton<LRS>.Instance[key, def];

		public static ILRS CreateILRSx() => Singleton<LRS>.Instance;

		/// <summary>Reads the settings and sets the string language.</summary>
		public static void CommonInit()
		{
			Settings.Load();
			SetLanguages();
		}

		public static void SetLanguages() { Singleton<LRS>.Instance.Language = LangUI; }

		public static C1.Util.Localization.Language GetFlexGridLang(Language lang) =>
			Enum.TryParse(lang.ToString(), true, out C1.Util.Localization.Language l) ? l : C1.Util.Localization.Language.ENGLISH;
	}

	/// <summary>Shared helpers of the SMAP programs.</summary>
	public static class Core
	{
		static Language? dbLanguage;

		/// <summary>The language of the catalogue's texts (setting "DbLanguage").</summary>
		public static Language DbLanguage
		{
			get => dbLanguage ?? (dbLanguage = Settings.GetEnum("DbLanguage", Settings.DefaultLanguage)).Value;
			set => dbLanguage = value;
		}

		/// <summary>True for null, DBNull and empty text.</summary>
		public static bool IsDBEmpty(object o) => o == null || o is DBNull || Convert.ToString(o).Length == 0;

		/// <summary>The last category of a branch ("A\B\C" gives "C").</summary>
		public static string GetLastCat(string branch) => branch == null ? "" : branch.Substring(branch.LastIndexOf('\\') + 1);

		/// <summary>
		/// Makes text usable in a file name: every pairs[i,1] is written as its escape pairs[i,0]
		/// (e.g. {"#I", "/"} writes "/" as "#I").
		/// </summary>
		public static string ReplaceAll(string s, string[,] pairs)
		{
			if (s == null) return null;
			for (int i = 0; i <= pairs.GetUpperBound(0); i++)
				s = s.Replace(pairs[i, 1], pairs[i, 0]);
			return s;
		}
	}

	/// <summary>Catalogue tables addressed by name.</summary>
	public enum TBLNames { PrTab }

	public enum FILE_SYSTEM { OS_FS, SMAP_FS, MANAGED_FS }

	/// <summary>A stored path: local or UNC paths are OS_FS, "smap://" paths SMAP_FS, other "scheme://" paths MANAGED_FS.</summary>
	public class UriPath
	{
		public string Path { get; }

		public UriPath(string path) { Path = path ?? ""; }

		public FILE_SYSTEM FileSystem
		{
			get
			{
				int i = Path.IndexOf("://", StringComparison.Ordinal);
				if (i <= 1 || Path.StartsWith("file://", StringComparison.OrdinalIgnoreCase)) return FILE_SYSTEM.OS_FS;
				return Path.StartsWith("smap://", StringComparison.OrdinalIgnoreCase) ? FILE_SYSTEM.SMAP_FS : FILE_SYSTEM.MANAGED_FS;
			}
		}
	}

	/// <summary>Art of the base library (blank placeholders: no artwork ships with the code).</summary>
	public static class Resources
	{
		static Icon help;

		public static Icon _16_Help => help ?? (help = Blank());

		static Icon Blank()
		{
			using (var b = new Bitmap(16, 16))
				return Icon.FromHandle(b.GetHicon());
		}
	}

	public static class Constants
	{
		/// <summary>Error codes of the import jobs.</summary>
		public enum ERROR_CODES { }
	}
}
