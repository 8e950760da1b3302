using System;
using System.Collections;
using System.ComponentModel;
using System.IO;
using System.Linq;
using AlleVia.SMAP.Base;

namespace AlleVia.SMAP.Document
{
	/// <summary>
	/// Documents the user picked (bookmarks), kept in a file of their paths, one a line. Online: loading
	/// takes the catalogue's documents of those paths (paths no longer registered are dropped); else
	/// each path becomes a plain file document. A file name without folder is kept in the temp folder.
	/// </summary>
	public class BookmarkArray : DBDocArray, IComponent
	{
		[DefaultValue(false)]
		public bool Online { get; set; }

		[DefaultValue(null)]
		public string SourceFileName { get; set; }

		string FilePath(string file) => FileServer.InTempDirectory(file ?? SourceFileName);

		/// <summary>Replaces the bookmarks by those of the file (null: SourceFileName).</summary>
		public void LoadFile(string file)
		{
			string f = FilePath(file);
			items.Clear();
			if (f != null && File.Exists(f))
			{
				var paths = File.ReadAllLines(f).Where(l => l.Trim().Length > 0).Distinct(StringComparer.OrdinalIgnoreCase).ToArray();
				if (Online && paths.Length > 0)
					Load("filepath IN (" + string.Join(",", paths.Select((p, i) => "@p" + i)) + ")", paths);
				else
					foreach (string p in paths) InnerAdd(new FileDocument(p));
			}
			onDataChange(EventArgs.Empty);
		}

		/// <summary>Writes the bookmarked paths to the file (null: SourceFileName), after its lines when append.</summary>
		public void SaveFile(string file, bool append)
		{
			string f = FilePath(file);
			if (f == null) return;
			var lines = items.Values.Cast<I_Document>().Select(d => d.FilePath);
			if (append) File.AppendAllLines(f, lines); else File.WriteAllLines(f, lines);
		}

		/// <summary>Adds the documents (or DictionaryEntry values that are documents) not bookmarked yet.</summary>
		public void AddBookmarks(IEnumerable docs)
		{
			foreach (object o in docs)
				if ((o is DictionaryEntry e ? e.Value : o) is I_Document d && !Contains(d.FilePath))
					InnerAdd(d);
			onDataChange(EventArgs.Empty);
		}

		public void ClearBookmarks() { Clear(); }

		public ISite Site { get; set; }
		public event EventHandler Disposed;
		public void Dispose() { Disposed?.Invoke(this, EventArgs.Empty); }
	}
}
