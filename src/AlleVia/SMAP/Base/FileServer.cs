using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Microsoft.VisualBasic;

namespace AlleVia.SMAP.Base
{
	/// <summary>
	/// Files and folders of the catalogue. Paths are plain local paths; both '/' and '\' count as separators.
	/// Link files: "LNK_name.ext" (a link link) stands for the data files "DAT_name.*" beside it.
	/// </summary>
	public static class FileServer
	{
		public enum BROWSE_STYLE { BROWSE_FILES, BROWSE_FOLDERS }

		static readonly char[] Seps = { '/', '\\' };
		static char Sep => Path.DirectorySeparatorChar;

		#region path strings
		public static string TrimSlashRight(string path) => path == null ? null : (path.Length > 1 ? path.TrimEnd(Seps) : path);

		public static string BuildPath(string folder, string name)
		{
			if (string.IsNullOrEmpty(name)) return folder;
			if (string.IsNullOrEmpty(folder)) return name;
			return TrimSlashRight(folder) + (folder == "/" ? "" : Sep.ToString()) + name.TrimStart(Seps);
		}

		public static string GetFileName(string path)
		{
			if (path == null) return "";
			path = TrimSlashRight(path);
			return path.Substring(path.LastIndexOfAny(Seps) + 1);
		}

		/// <summary>The folder part, without a trailing separator ("" when there is none).</summary>
		public static string GetParentFolderName(string path)
		{
			if (path == null) return "";
			path = TrimSlashRight(path);
			int i = path.LastIndexOfAny(Seps);
			return i < 0 ? "" : (i == 0 ? path.Substring(0, 1) : path.Substring(0, i));
		}

		/// <summary>The extension without the dot ("" when there is none).</summary>
		public static string GetExtensionName(string path)
		{
			string n = GetFileName(path);
			int i = n.LastIndexOf('.');
			return i < 0 ? "" : n.Substring(i + 1);
		}

		public static string GetFileNameWithoutExtension(string path)
		{
			string n = GetFileName(path);
			int i = n.LastIndexOf('.');
			return i < 0 ? n : n.Substring(0, i);
		}

		public static string AddExtension(string name, string ext) => name + "." + (ext ?? "").TrimStart('.');

		public static string GetTempDirectory() => TrimSlashRight(Path.GetTempPath());

		/// <summary>A rooted path as it is, any other in the temp folder; null for null or "".</summary>
		public static string InTempDirectory(string path) =>
			string.IsNullOrEmpty(path) ? null : Path.IsPathRooted(path) ? path : BuildPath(GetTempDirectory(), path);
		#endregion

		#region queries
		public static bool FileExists(string path) => !string.IsNullOrEmpty(path) && File.Exists(path);
		public static bool DirectoryExists(string path) => !string.IsNullOrEmpty(path) && Directory.Exists(path);

		public static bool IsLinkLink(string path) => GetFileName(path).StartsWith("LNK_", StringComparison.OrdinalIgnoreCase);
		public static bool IsLinkData(string path) => GetFileName(path).StartsWith("DAT_", StringComparison.OrdinalIgnoreCase);

		public static bool IsReadOnly(string path) => FileExists(path) && (File.GetAttributes(path) & FileAttributes.ReadOnly) != 0;
		public static void SetReadOnly(string path) { File.SetAttributes(path, File.GetAttributes(path) | FileAttributes.ReadOnly); }
		public static void ClearReadOnly(string path) { File.SetAttributes(path, File.GetAttributes(path) & ~FileAttributes.ReadOnly); }

		/// <summary>True when the path is one of the standard parts folders or lies below one.</summary>
		public static bool IsStdFolder(string path)
		{
			if (string.IsNullOrEmpty(path)) return false;
			string p = Normal(path);
			foreach (string f in Settings.StandardFoldersAll)
			{
				if (string.IsNullOrEmpty(f)) continue;
				string s = Normal(f);
				if (p.Equals(s, StringComparison.OrdinalIgnoreCase) || p.StartsWith(s + "/", StringComparison.OrdinalIgnoreCase))
					return true;
			}
			return false;
		}

		static string Normal(string path) => TrimSlashRight(path.Trim().Replace('\\', '/'));

		/// <summary>A rooted path without invalid characters (its folder may be created later).</summary>
		public static bool IsValidPath(string path)
		{
			if (string.IsNullOrWhiteSpace(path) || path.IndexOfAny(Path.GetInvalidPathChars()) >= 0) return false;
			try { return Path.IsPathRooted(path) && Path.GetFileName(Path.GetFullPath(path)).Length > 0; }
			catch (Exception) { return false; }
		}
		#endregion

		#region storage forms of a path
		/// <summary>The local form of a stored path ("file://" URIs become local paths).</summary>
		public static string GetLocalPath(string path)
		{
			if (path != null && path.StartsWith("file://", StringComparison.OrdinalIgnoreCase) && Uri.TryCreate(path, UriKind.Absolute, out Uri u))
				return u.LocalPath;
			return path;
		}

		/// <summary>The full path (local drives have no share name here).</summary>
		public static string GetUNC(string path) => string.IsNullOrEmpty(path) ? path : Path.GetFullPath(GetLocalPath(path));
		public static string GetDisplayPath(string path) => GetLocalPath(path);
		public static string GetDataPath(string path) => GetLocalPath(path);

		/// <summary>A local file that can be read; local files are read in place.</summary>
		public static string DownloadForRead(string path) => GetLocalPath(path);

		/// <summary>Makes sure a folder that receives cached files (previews) exists.</summary>
		public static void AddSpecialCachingDir(string path)
		{
			try { CreateDir(path); } catch (Exception) { }
		}
		#endregion

		#region listing
		public static string[] GetFiles(string folder) => GetFiles(folder, "*", false);
		public static string[] GetFiles(string folder, string pattern) => GetFiles(folder, pattern, false);

		/// <summary>Full paths of the files matching pattern, sorted; none when the folder is missing.</summary>
		public static string[] GetFiles(string folder, string pattern, bool recurse)
		{
			if (!DirectoryExists(folder)) return new string[0];
			string[] f = Directory.GetFiles(folder, string.IsNullOrEmpty(pattern) ? "*" : pattern, recurse ? SearchOption.AllDirectories : SearchOption.TopDirectoryOnly);
			Array.Sort(f, StringComparer.OrdinalIgnoreCase);
			return f;
		}

		public static string[] GetDirectories(string folder)
		{
			if (!DirectoryExists(folder)) return new string[0];
			string[] d = Directory.GetDirectories(folder);
			Array.Sort(d, StringComparer.OrdinalIgnoreCase);
			return d;
		}

		/// <summary>
		/// Adds to found the files (files=true) or the folders (files=false) of folder, with its sub-folders when
		/// subFolders is set. patterns: null for all, else a string or a Collection of file patterns.
		/// </summary>
		public static void RecurseTree(string folder, bool files, bool subFolders, ref Collection found, object patterns)
		{
			if (found == null) found = new Collection();
			if (!DirectoryExists(folder)) return;
			var pats = new List<string>();
			if (patterns is string s) pats.Add(s);
			else if (patterns is System.Collections.IEnumerable e) pats.AddRange(e.Cast<object>().Select(Convert.ToString));
			if (pats.Count == 0) pats.Add("*");
			var opt = subFolders ? SearchOption.AllDirectories : SearchOption.TopDirectoryOnly;
			IEnumerable<string> items = files
				? pats.SelectMany(p => Directory.GetFiles(folder, p, opt)).Distinct()
				: Directory.GetDirectories(folder, "*", opt);
			foreach (string i in items.OrderBy(x => x, StringComparer.OrdinalIgnoreCase))
				found.Add(i);
		}
		#endregion

		#region changes
		public static void CreateDir(string path) { Directory.CreateDirectory(path); }

		/// <summary>Deletes a file; force also deletes a read-only file. A missing file is no error.</summary>
		public static void DeleteFile(string path, bool force)
		{
			if (!FileExists(path)) return;
			if (force && IsReadOnly(path)) ClearReadOnly(path);
			File.Delete(path);
		}

		public static void Move(string source, string target) { File.Move(source, target); }

		public static void WriteToTextFile(string path, string text, bool append)
		{
			if (append) File.AppendAllText(path, text); else File.WriteAllText(path, text);
		}
		#endregion

		#region dialogs
		/// <summary>
		/// Lets the user pick a folder (BROWSE_FOLDERS) or a file, starting at path (or initialDir); the choice is
		/// returned in path. False when cancelled.
		/// </summary>
		public static bool Browse(IWin32Window owner, ref string path, string title, BROWSE_STYLE style, string filter, string defaultExt,
			bool save, string initialDir, bool showNewFolderButton)
		{
			if (style == BROWSE_STYLE.BROWSE_FOLDERS)
			{
				using (var d = new FolderBrowserDialog { Description = title ?? "", ShowNewFolderButton = showNewFolderButton })
				{
					string start = DirectoryExists(path) ? path : initialDir;
					if (DirectoryExists(start)) d.SelectedPath = start;
					if (d.ShowDialog(owner) != DialogResult.OK) return false;
					path = d.SelectedPath;
					return true;
				}
			}
			using (FileDialog f = save ? (FileDialog)new SaveFileDialog() : new OpenFileDialog())
			{
				f.Title = title ?? "";
				if (!string.IsNullOrEmpty(filter)) f.Filter = filter;
				if (!string.IsNullOrEmpty(defaultExt)) f.DefaultExt = defaultExt;
				string dir = DirectoryExists(path) ? path : (string.IsNullOrEmpty(initialDir) ? GetParentFolderName(path) : initialDir);
				if (DirectoryExists(dir)) f.InitialDirectory = dir;
				if (FileExists(path)) f.FileName = GetFileName(path);
				if (f.ShowDialog(owner) != DialogResult.OK) return false;
				path = f.FileName;
				return true;
			}
		}

		/// <summary>A file (or folder) chooser whose choice is read from FileNames.</summary>
		public class BrowseDialog
		{
			public string InitialDirectory { get; set; }
			public string Filter { get; set; }
			public string Title { get; set; }
			public bool MultiSelect { get; set; }
			public string[] FileNames { get; private set; } = new string[0];

			public DialogResult ShowDialog(BROWSE_STYLE style, Form owner)
			{
				if (style == BROWSE_STYLE.BROWSE_FOLDERS)
				{
					string p = InitialDirectory;
					if (!Browse(owner, ref p, Title, style, null, null, false, InitialDirectory, true)) return DialogResult.Cancel;
					FileNames = new[] { p };
					return DialogResult.OK;
				}
				using (var d = new OpenFileDialog { Multiselect = MultiSelect, Title = Title ?? "" })
				{
					if (!string.IsNullOrEmpty(Filter)) d.Filter = Filter;
					if (DirectoryExists(InitialDirectory)) d.InitialDirectory = InitialDirectory;
					DialogResult r = d.ShowDialog(owner);
					if (r == DialogResult.OK) FileNames = d.FileNames;
					return r;
				}
			}
		}
		#endregion
	}
}
