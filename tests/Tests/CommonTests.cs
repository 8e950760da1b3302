/*
 * Checks two shared helpers: the LRS text lookup with and without a default text, and
 * SettingsManager, whose saved section/key values must be readable by a new instance over the same
 * file.
 */
using System;
using System.IO;
using AlleVia.Common;
using Xunit;

namespace Tests
{
	public class CommonTests
	{
		[Fact]
		public void LrsReturnsTheDefaultTextElseTheKey()
		{
			// No text is found in the test environment, so the given default comes back, and
			// without a default the key itself comes back.
			Assert.Equal("#<strOK>", Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "strOK", "#<strOK>"]);
			Assert.Equal("dbaCompressionDone", Singleton<LRS>.Instance["dbaCompressionDone"]);
		}

		[Fact]
		public void SettingsManagerKeepsSavedValues()
		{
			// A fresh folder per run; the finally block deletes it together with the settings
			// file.
			string file = Path.Combine(Path.GetTempPath(), "commontests_" + Guid.NewGuid().ToString("N"), "user.settings");
			try
			{
				var s = new SettingsManager(file);
				s.Set("Form.frmAdmin", "Bounds", "10,20,800,600");
				s.Save();
				// A new instance can only see the value if Save wrote it to the file.
				Assert.Equal("10,20,800,600", new SettingsManager(file).Get("Form.frmAdmin", "Bounds", null));
				// A key that was never set returns the passed default.
				Assert.Equal("def", new SettingsManager(file).Get("Form.frmAdmin", "WindowState", "def"));
			}
			finally { Directory.Delete(Path.GetDirectoryName(file), true); }
		}
	}
}
