using System;
using System.Data;
using System.Linq;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Base.DB;

namespace AlleVia.SMAP.Document
{
	/// <summary>
	/// The names of the priorities 0..9 per language, from table priority (read once, again on Reload).
	/// </summary>
	public static class PriorityDisp
	{
		static DataTable names;

		static PriorityDisp() { Administrative.BeforeDBChange += () => names = null; }

		/// <summary>Reads the names from the catalogue again.</summary>
		public static void Reload()
		{
			names = BaseDB.Select("SELECT id, lang, name FROM priority");
		}

		/// <summary>The name of the priority in the catalogue's language, or null when none is stored.</summary>
		public static string PriorityStr(int id)
		{
			if (names == null) Reload();
			string hz = ((int)Core.DbLanguage).ToString();
			return names.Rows.Cast<DataRow>().Where(n => Convert.ToInt32(n["id"]) == id && n["lang"] as string == hz)
				.Select(n => n["name"] as string).FirstOrDefault(n => !string.IsNullOrEmpty(n));
		}

		/// <summary>
		/// A table of the priorities: id, HZ (the name in the catalogue's language) and a column per
		/// supported language named after its number; allLanguages=false keeps only the catalogue's language.
		/// </summary>
		public static TableReport Report(bool allLanguages)
		{
			if (names == null) Reload();
			var langs = Settings.SupportedLanguages.Where(l => allLanguages || l == Core.DbLanguage).Select(l => ((int)l).ToString()).Distinct().ToList();
			var t = new DataTable("Priority");
			t.Columns.Add("id", typeof(int));
			t.Columns.Add("HZ", typeof(string));
			foreach (string l in langs) t.Columns.Add(l, typeof(string));
			string hz = ((int)Core.DbLanguage).ToString();
			for (int id = 0; id <= 9; id++)
			{
				DataRow r = t.Rows.Add(id);
				foreach (DataRow n in names.Rows.Cast<DataRow>().Where(n => Convert.ToInt32(n["id"]) == id))
				{
					string lang = n["lang"] as string;
					if (t.Columns.Contains(lang)) r[lang] = n["name"];
					if (lang == hz) r["HZ"] = n["name"];
				}
			}
			t.AcceptChanges();
			return new TableReport { DataSource = t };
		}
	}
}
