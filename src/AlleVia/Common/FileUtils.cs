using System.Diagnostics;

namespace AlleVia.Common
{
	public static class FileUtils
	{
		/// <summary>Starts a program with the given command line arguments.</summary>
		public static Process StartProcess(string exe, string args)
		{
			return Process.Start(new ProcessStartInfo(exe, args) { UseShellExecute = false });
		}
	}
}
