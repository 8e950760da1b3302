using System;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;
using AlleVia.Common;

namespace AlleVia.SMAP.Base
{
	/// <summary>
	/// Saves and restores the state of dialog items in the user settings file (section = application):
	/// a form's bounds, otherwise the item's Checked, else SelectedIndex, else Text property (found by
	/// reflection, so items that are no Control, such as bar check box items, work too).
	/// </summary>
	public static class FormSet
	{
		static readonly string[] StateProps = { "Checked", "SelectedIndex", "Text" };

		static SettingsManager Store => BaseSettings.SettingsManagerRoaming;

		public static void GetSet(object item) { GetSet(item, null, null); }

		public static void GetSet(object item, string app, string key)
		{
			if (item == null) return;
			string name = Key(item, key);
			if (item is Form f)
			{
				int[] b = Array.ConvertAll((GetIt2(app, name + ".Bounds", "") ?? "").Split(','), t => int.TryParse(t, out int n) ? n : -1);
				if (b.Length != 4 || b[2] <= 0 || b[3] <= 0) return;
				var r = new Rectangle(b[0], b[1], b[2], b[3]);
				if (!Array.Exists(Screen.AllScreens, sc => sc.WorkingArea.IntersectsWith(r))) return;
				f.StartPosition = FormStartPosition.Manual;
				if (f.FormBorderStyle == FormBorderStyle.Sizable || f.FormBorderStyle == FormBorderStyle.SizableToolWindow) f.Bounds = r;
				else f.Location = r.Location;
				return;
			}
			PropertyInfo p = StateProp(item);
			if (p == null || !p.CanWrite) return;
			string v = GetIt2(app, name + "." + p.Name, null);
			if (v == null) return;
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
				Rectangle r = f.WindowState == FormWindowState.Normal ? f.Bounds : f.RestoreBounds;
				SaveIt(app, name + ".Bounds", r.X + "," + r.Y + "," + r.Width + "," + r.Height);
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
			s.Save();
		}

		static string Key(object item, string key)
		{
			string name = item.GetType().GetProperty("Name", typeof(string))?.GetValue(item) as string;
			return (key ?? "") + (string.IsNullOrEmpty(name) ? item.GetType().Name : name);
		}

		static PropertyInfo StateProp(object item)
		{
			foreach (string n in StateProps)
			{
				PropertyInfo p = item.GetType().GetProperty(n, BindingFlags.Public | BindingFlags.Instance);
				if (p != null && p.GetIndexParameters().Length == 0) return p;
			}
			return null;
		}
	}
}
