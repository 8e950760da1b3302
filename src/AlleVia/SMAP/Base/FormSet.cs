/*
 * Saves and restores dialog state in the user settings file. SaveSet writes one value per item and
 * GetSet reads it back, using the same key for both: the optional prefix, then the item's Name (or
 * its type name), then ".Bounds" for a form or the state property's name otherwise. When app is
 * null the section is Branding.AppName.
 */
using System;
using System.Reflection;
using System.Windows.Forms;
using AlleVia.Common;
using AlleVia.Common.UserInterfaces.Controls;

namespace AlleVia.SMAP.Base
{
	/// <summary>
	/// Saves and restores the state of dialog items in the user settings file (section = application):
	/// a form's bounds, otherwise the item's Checked, else SelectedIndex, else Text property (found by
	/// reflection, so items that are no Control, such as bar check box items, work too).
	/// </summary>
	public static class FormSet
	{
		/// <summary>
		/// The first of these the item has wins, so a check box, which also has Text, is stored by
		/// Checked.
		/// </summary>
		static readonly string[] StateProps = { "Checked", "SelectedIndex", "Text" };

		static SettingsManager Store => BaseSettings.SettingsManagerRoaming;

		public static void GetSet(object item) { GetSet(item, null, null); }

		public static void GetSet(object item, string app, string key)
		{
			if (item == null) return;
			string name = Key(item, key);
			if (item is Form f)
			{
				FormC.ApplyBounds(f, GetIt2(app, name + ".Bounds", ""));
				return;
			}
			PropertyInfo p = StateProp(item);
			if (p == null || !p.CanWrite) return;
			string v = GetIt2(app, name + "." + p.Name, null);
			// When nothing is stored, the item keeps its current state.
			if (v == null) return;
			// The stored text is converted back to the property's type, e.g. "3" to int for
			// SelectedIndex; if conversion or the setter fails, the item stays unchanged.
			try { p.SetValue(item, Convert.ChangeType(v, p.PropertyType)); }
			catch (Exception) { }
		}

		public static void SaveSet(object item) { SaveSet(item, null, null); }

		public static void SaveSet(object item, string app, string key)
		{
			if (item == null) return;
			string name = Key(item, key);
			if (item is Form f)
			{
				SaveIt(app, name + ".Bounds", FormC.BoundsText(f));
				return;
			}
			PropertyInfo p = StateProp(item);
			if (p != null) SaveIt(app, name + "." + p.Name, Convert.ToString(p.GetValue(item)));
		}

		public static void GetIt(string app, string key, ref string value) { value = GetIt2(app, key, value); }

		public static string GetIt2(string app, string key, string def) => Store.Get(app ?? Branding.AppName, key, def);

		public static void SaveIt(string app, string key, string value)
		{
			SettingsManager s = Store;
			s.Set(app ?? Branding.AppName, key, value ?? "");
			// Each call writes the file at once.
			s.Save();
		}

		static string Key(object item, string key)
		{
			string name = item.GetType().GetProperty("Name", typeof(string))?.GetValue(item) as string;
			// For example, prefix "dlg." and a check box named "chkAll" give "dlg.chkAll", stored
			// as "dlg.chkAll.Checked".
			return (key ?? "") + (string.IsNullOrEmpty(name) ? item.GetType().Name : name);
		}

		static PropertyInfo StateProp(object item)
		{
			foreach (string n in StateProps)
			{
				PropertyInfo p = item.GetType().GetProperty(n, BindingFlags.Public | BindingFlags.Instance);
				// Indexed properties are skipped because they cannot be read or set without
				// arguments.
				if (p != null && p.GetIndexParameters().Length == 0) return p;
			}
			return null;
		}
	}
}
