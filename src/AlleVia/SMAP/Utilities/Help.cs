using System.Diagnostics;
using System.IO;
using System.Windows.Forms;
using AlleVia.SMAP.Base;

namespace AlleVia.SMAP.Utilities
{
	/// <summary>Shows topics of the program's help.</summary>
	public class Help
	{
		/// <summary>Opens the topic (a file of the program's help folder) with the system's viewer.</summary>
		public void ShowHelp(Control parent, string topic)
		{
			string file = Path.Combine(Settings.CreateHelpSettings().HelpFile, topic);
			if (!File.Exists(file)) throw new FileNotFoundException(file);
			Process.Start(new ProcessStartInfo(file) { UseShellExecute = true });
		}
	}
}
