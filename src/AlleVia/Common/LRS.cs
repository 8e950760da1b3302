using System;
using System.Windows.Forms;

namespace AlleVia.Common
{
	/// <summary>Looks up a localized string.</summary>
	public interface ILRS
	{
		string GetString(string key, string def);
	}

	public enum Language
	{
		Original, English, French, Thai,
		EN = English
	}

	/// <summary>How a component registered with LangRes takes part in localization.</summary>
	public enum LRSOption : byte
	{
		None, Yes, No, Default, Custom, LRS_YES, LRS_NO, Enabled, Disabled, Children, All, Necessary, UseParentControl,
		Same, Localized, Free, Text, Localizable, ReadOnly, Static, LRSable, NotLRSable, Equals,
		Common, ControlText, LRS_DYNAMIC, LRS_DefalutTrue, LRS_HASLANG, LRS_HASTOOLTIP, Parent, ToolTip
	}

	/// <summary>An exception whose message is a localized string.</summary>
	public class MultiLangException : Exception
	{
		public MultiLangException(string key, string def) : base(Singleton<LRS>.Instance[key, def]) { }
	}

	/// <summary>
	/// Localized strings. There is no language table: a lookup returns the default text the caller
	/// passes, else the key.
	/// </summary>
	public class LRS : Singleton<LRS>, ILRS
	{
		public Language Language { get; set; } = Language.English;

		public string this[string key] => this[null, key, null];

		public string this[string key, string def] => this[null, key, def];

		public string this[string ns, string key, string def] => def ?? key;

		public string GetString(string key, string def) => this[key, def];

		/// <summary>Gives the localizable components registered with <paramref name="res"/> their texts.</summary>
		public void Load(LangRes res)
		{
			foreach (var item in res.Items)
			{
				if (item.Value == LRSOption.No || item.Value == LRSOption.None || item.Value == LRSOption.LRS_NO || item.Value == LRSOption.NotLRSable)
					continue;
				var t = item.Key.GetType();
				var text = t.GetProperty("Text", typeof(string));
				if (text == null || !text.CanWrite)
					continue;
				string name = item.Key == res.Parent ? "" : (t.GetProperty("Name", typeof(string))?.GetValue(item.Key) as string);
				if (name == null)
					continue;
				string key = res.ControlClass + (name.Length > 0 ? "." + name : "") + ".Text";
				text.SetValue(item.Key, this[res.Namespace, key, (string)text.GetValue(item.Key)]);
			}
		}

		/// <summary>The two-letter code of a language.</summary>
		public static string LangToSymbol(Language lang)
		{
			switch (lang)
			{
				case Language.French: return "fr";
				case Language.Thai: return "th";
				default: return "en";
			}
		}
	}
}
