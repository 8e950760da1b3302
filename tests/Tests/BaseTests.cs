/*
 * Checks base-library rules directly, without the main window: path helpers, standard-folder
 * matching, settings that persist, form state for non-controls, log routing and the
 * single-instance lock. xUnit builds a new instance for every test and calls Dispose after it, so
 * each test starts with its own catalogue.
 */
using System;
using System.IO;
using System.Linq;
using AlleVia.SMAP.Base;
using Xunit;

namespace Tests
{
	/// <summary>Base library rules.</summary>
	public class BaseTests : IDisposable
	{
		readonly TestCatalogue catalogue = new TestCatalogue("dbadmin_basetests");

		public void Dispose() => catalogue.Dispose();

		/// <summary>Item of a bar: not a Control, state in Checked.</summary>
		class BarCheckItem { public string Name { get; set; } = "chkBarItem"; public bool Checked { get; set; } }

		[Fact]
		public void PathHelpersSplitOnEitherSeparator()
		{
			// Both separators count, and a trailing separator is ignored, so "/std/bolts/m8.par/"
			// still loses only "m8.par".
			Assert.Equal(@"C:\Std\Bolts", FileServer.GetParentFolderName(@"C:\Std\Bolts\M8.par"));
			Assert.Equal("/std/bolts", FileServer.GetParentFolderName("/std/bolts/m8.par/"));
			// Only the text after the last dot is the extension: "m8.x.par" gives "par", and a
			// name with no dot gives an empty string.
			Assert.Equal("par", FileServer.GetExtensionName("/std/m8.x.par"));
			Assert.Equal("", FileServer.GetExtensionName("/std/readme"));
			Assert.Equal("m8.x", FileServer.GetFileNameWithoutExtension(@"C:\Std\m8.x.par"));
			// The expected value is built with Path.Combine from the bare folder, so the trailing
			// "/" of the folder must not double the separator and the check holds with the
			// platform's own separator.
			Assert.Equal(Path.Combine("/std", "m8.par"), FileServer.BuildPath("/std/", "m8.par"));
			Assert.Equal("DAT_m8.*", FileServer.AddExtension("DAT_m8", "*"));
		}

		[Fact]
		public void StdFolderIncludesSubfoldersButNotSiblingsWithTheSamePrefix()
		{
			// Matching ignores case and separator kind and takes the folder itself and its
			// subfolders; "/lib/Std2" shares the prefix of "/lib/Std" but is a sibling, not inside
			// it.
			Settings.StandardFoldersAll = new[] { "/lib/Std", "/lib/Other" };
			Assert.True(FileServer.IsStdFolder("/lib/std/bolts/m8.par"));
			Assert.True(FileServer.IsStdFolder(@"\lib\Other"));
			Assert.False(FileServer.IsStdFolder("/lib/Std2/m8.par"));
		}

		[Fact]
		public void SavedSettingsSurviveAReload()
		{
			bool old = Settings.UsePriority;
			try
			{
				// The flipped value is saved and then the old one is put back in memory, so only
				// Load can bring the saved value back.
				Settings.UsePriority = !old;
				Settings.SaveSettings();
				Settings.UsePriority = old;
				Settings.Load();
				Assert.Equal(!old, Settings.UsePriority);
				// The settings folder lies under this test's catalogue directory.
				Assert.Equal(Path.Combine(catalogue.Dir, "Settings"), Settings.SettingsFolder);
			}
			finally { Settings.UsePriority = old; }
		}

		[Fact]
		public void FormSetRestoresItemsThatAreNoControls()
		{
			// BarCheckItem is no Control, so FormSet must save and restore it through its Checked
			// property; both calls use the same form name and empty key.
			FormSet.SaveSet(new BarCheckItem { Checked = true }, "BaseTests", "");
			var item = new BarCheckItem();
			FormSet.GetSet(item, "BaseTests", "");
			Assert.True(item.Checked);
		}

		[Fact]
		public void LoggersGetOnlyTheLevelsTheyRegisteredFor()
		{
			// The string logger takes only the error level and the file logger takes entries added
			// to the DB; an entry reaches a logger as file name, tab, message.
			var errors = new StringLogger();
			errors.Register(LogEvent.LV_ERRORS);
			string path = Path.Combine(Settings.SettingsFolder, "log.txt");
			var file = new XLog_Logger(path, "app");
			file.Register(LogEvent.entryAddedToDB);
			try
			{
				Log.Add(LogEvent.entryAddedToDB, "a.par", "added");
				Log.Add(LogEvent.LV_ERRORS, "b.par", "failed");
			}
			finally { errors.DeRegister(); file.Close(); }
			Assert.Equal(new[] { "b.par\tfailed" }, errors.Entries.Values.ToArray());
			string text = File.ReadAllText(path);
			Assert.Contains("a.par\tadded", text);
			Assert.Contains("b.par\tfailed", text);
		}

		[Fact]
		public void SecondInstanceIsRefusedWhileTheFirstRuns()
		{
			Assert.True(Utils.AcquireSingleInstance());
			// AcquireSingleInstance leaves exactly one .lock file in the settings folder; Single
			// fails the test otherwise.
			string lockFile = Directory.GetFiles(Settings.SettingsFolder, "*.lock").Single();
			File.WriteAllText(lockFile, "1");        // held by a running process
			Assert.False(Utils.AcquireSingleInstance());
			File.WriteAllText(lockFile, int.MaxValue.ToString());  // its process has gone
			Assert.True(Utils.AcquireSingleInstance());
			// Releasing must delete the lock file again.
			Utils.ReleaseSingleInstance();
			Assert.False(File.Exists(lockFile));
		}
	}
}
