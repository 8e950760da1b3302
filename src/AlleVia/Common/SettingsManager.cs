/*
 * Keeps a settings file in memory as named sections of key/value pairs. The constructor reads the
 * file once. Get and Set touch only memory, and Save rewrites the whole file from memory, creating
 * its folder first. Nothing reaches the disk until Save is called.
 */
using System.Collections.Generic;
using System.IO;
using System.Text;

namespace AlleVia.Common
{
	/// <summary>
	/// A plain settings file: "[section]" lines followed by "key=value" lines.
	/// </summary>
	public class SettingsManager
	{
		readonly string filePath;
		readonly Dictionary<string, Dictionary<string, string>> sections = new Dictionary<string, Dictionary<string, string>>();

		public SettingsManager(string filePath)
		{
			this.filePath = filePath;
			if (!File.Exists(filePath))
				return;
			// Lines before the first header go to the unnamed section "". Save writes that section
			// under a "[]" header, which reading parses back to "".
			Dictionary<string, string> sec = Section("");
			foreach (string raw in File.ReadAllLines(filePath))
			{
				string line = raw.Trim();
				int eq = line.IndexOf('=');
				// A header needs both brackets. A later duplicate key overwrites the earlier one.
				// A line with no '=', or one starting with '=', is dropped. Keys and values lose
				// their surrounding spaces.
				if (line.StartsWith("[") && line.EndsWith("]"))
					sec = Section(line.Substring(1, line.Length - 2));
				else if (eq > 0)
					sec[line.Substring(0, eq).Trim()] = line.Substring(eq + 1).Trim();
			}
		}

		Dictionary<string, string> Section(string name)
		{
			if (!sections.TryGetValue(name, out var sec))
				sections[name] = sec = new Dictionary<string, string>();
			return sec;
		}

		public string Get(string section, string key, string def)
		{
			return sections.TryGetValue(section, out var sec) && sec.TryGetValue(key, out var v) ? v : def;
		}

		public void Set(string section, string key, string value)
		{
			Section(section)[key] = value;
		}

		public void Save()
		{
			var sb = new StringBuilder();
			foreach (var sec in sections)
			{
				// Sections that were created but never filled are not written.
				if (sec.Value.Count == 0)
					continue;
				sb.AppendLine("[" + sec.Key + "]");
				foreach (var kv in sec.Value)
					sb.AppendLine(kv.Key + "=" + kv.Value);
			}
			string dir = Path.GetDirectoryName(Path.GetFullPath(filePath));
			Directory.CreateDirectory(dir);
			File.WriteAllText(filePath, sb.ToString());
		}
	}
}
