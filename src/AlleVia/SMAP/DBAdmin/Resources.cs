/*
 * Returns the program's images and icons by name from the embedded resource set. Every property
 * call does a new lookup through the one shared ResourceManager and casts the result. A missing
 * name gives null, and an entry of another type throws InvalidCastException.
 */
using System.Drawing;
using System.Resources;

namespace AlleVia.SMAP.DBAdmin
{
	/// <summary>The program's own images and icons (Resources.resx).</summary>
	internal static class Resources
	{
		static readonly ResourceManager rm = new ResourceManager("AlleVia.SMAP.DBAdmin.Resources", typeof(Resources).Assembly);

		internal static Image ExpandAll => (Image)rm.GetObject("ExpandAll");
		internal static Image _16_ExpandAll => (Image)rm.GetObject("_16_ExpandAll");
		internal static Image CollapseAll => (Image)rm.GetObject("CollapseAll");
		internal static Image _16_CollapseAll => (Image)rm.GetObject("_16_CollapseAll");
		internal static Image Siemens_Splash_Background => (Image)rm.GetObject("Siemens_Splash_Background");
		internal static Icon _16_About => (Icon)rm.GetObject("_16_About");
		internal static Icon _16_Help => (Icon)rm.GetObject("_16_Help");
		internal static Icon _16_Options => (Icon)rm.GetObject("_16_Options");
	}
}
