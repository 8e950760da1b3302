/*
 * Builds a ribbon drop-down button with one sub-button for each CatViewer.VersionBranchesModeEnum
 * value. The chosen mode is read from the user settings under "mergeCategories" when the item is
 * built, and it is shown checked. It is written back whenever VersionBranchesSetting is set.
 * Clicking another mode sets that property first and then raises VersionBranchesChanged, so
 * handlers read a value that is already saved.
 */
using System;
using AlleVia.Common;
using AlleVia.SMAP.Base;
using DevComponents.DotNetBar;
using Mode = AlleVia.SMAP.Controls.CatViewer.VersionBranchesModeEnum;

namespace AlleVia.SMAP.Controls
{
	/// <summary>
	/// Ribbon button whose menu chooses how the category tree shows the versions of a branch
	/// (VersionBranchesSetting, kept in the user settings).
	/// </summary>
	public class CatViewerSettingsItem : ButtonItem
	{
		const string SettingKey = "mergeCategories";
		Mode setting;

		/// <summary>Raised when the user chose another mode.</summary>
		public event EventHandler VersionBranchesChanged;

		public CatViewerSettingsItem()
		{
			var lrs = Singleton<LRS>.Instance;
			Text = lrs["AlleVia.SMAP.Controls", "CatViewerSettings.Text", "Versions"];
			// Enum.TryParse also accepts numeric text such as "7", so IsDefined rejects numbers
			// outside the enum; that case, like missing or unknown text, falls back to Standard.
			setting = Enum.TryParse(FormSet.GetIt2(null, SettingKey, ""), out Mode m) && Enum.IsDefined(typeof(Mode), m) ? m : Mode.Standard;
			AddMode(Mode.Standard, lrs["AlleVia.SMAP.Controls", "CatViewerSettings.Standard", "Versions below their branch"]);
			AddMode(Mode.noBranches, lrs["AlleVia.SMAP.Controls", "CatViewerSettings.noBranches", "Original categories"]);
			AddMode(Mode.allBranchVersions, lrs["AlleVia.SMAP.Controls", "CatViewerSettings.allBranchVersions", "Merge branches, show versions"]);
			AddMode(Mode.noBranchVersions, lrs["AlleVia.SMAP.Controls", "CatViewerSettings.noBranchVersions", "Merge branches"]);
		}

		void AddMode(Mode m, string text)
		{
			var b = new ButtonItem("mode" + m, text) { Tag = m, Checked = m == setting };
			b.Click += (s, e) =>
			{
				// Clicking the mode that is already checked changes nothing: no save and no event.
				if (setting == m) return;
				VersionBranchesSetting = m;
				VersionBranchesChanged?.Invoke(this, EventArgs.Empty);
			};
			SubItems.Add(b);
		}

		public Mode VersionBranchesSetting
		{
			get => setting;
			set
			{
				setting = value;
				// Setting the property from code updates the check marks and the setting but does
				// not raise VersionBranchesChanged.
				foreach (BaseItem i in SubItems)
					if (i is ButtonItem b) b.Checked = (Mode)b.Tag == value;
				FormSet.SaveIt(null, SettingKey, value.ToString());
			}
		}
	}
}
