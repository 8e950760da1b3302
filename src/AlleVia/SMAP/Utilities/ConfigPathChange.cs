using System;
using System.Data;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Base.DB;

namespace AlleVia.SMAP.Utilities
{
	/// <summary>The path change of the catalogue run from the command line (/changepath old new).</summary>
	public static class ConfigPathChange
	{
		public class PathChangeParams
		{
			public string pathOld;
			public string pathNew;
		}

		/// <summary>
		/// Moves the documents' file and source paths from pathOld to pathNew, then the stored root paths.
		/// A document with a source file keeps its file's place relative to the source's grandparent folder.
		/// </summary>
		public static void DBPathChange(PathChangeParams p)
		{
			foreach (DataRow r in Administrative.admin_ChangePathLoader(p.pathOld).Tables[0].Rows)
			{
				string src = Convert.ToString(r["sourcefilepath"]), file = Convert.ToString(r["filepath"]), newSrc = "#", newFile;
				try
				{
					if (src != "#" && src != "#@")
					{
						newSrc = Replace(src, p.pathOld, p.pathNew);
						newFile = Replace(file, Grandparent(src), Grandparent(newSrc));
					}
					else newFile = Replace(file, p.pathOld, p.pathNew);
					Administrative.UpdateFilePath(Convert.ToInt32(r["id_doc"]), newFile, newSrc);
				}
				catch (Exception e) { Log.Add(LogEvent.LV_ERRORS, file, e.Message); }
			}
			Administrative.admin_updatePath(p.pathOld, p.pathNew);
		}

		static string Grandparent(string path) => FileServer.GetParentFolderName(FileServer.GetParentFolderName(path));

		/// <summary>Replaces the first occurrence of old, found without regard to case.</summary>
		static string Replace(string what, string old, string with)
		{
			int i = string.IsNullOrEmpty(what) ? -1 : what.IndexOf(old, StringComparison.OrdinalIgnoreCase);
			return i < 0 ? what : what.Substring(0, i) + with + what.Substring(i + old.Length);
		}
	}
}
