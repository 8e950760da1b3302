/*
 * Checks that with this licence client no part-finder licence is granted and the start check
 * refuses the start.
 */
using AlleVia.SMAP.Base.Licensing;
using AlleVia.SMAP.Utilities;
using Xunit;

namespace Tests
{
	public class CadTests
	{
		[Fact]
		public void LicenceCheckRefusesTheStart()
		{
			var lic = new LicenseClient(true);
			Assert.False(lic.GetLicense(new[] { LIC_PRODUCTS.LIC_SIEMENS_SMAP_PARTFINDER_LIB }, true));
			Assert.False(AppStarter.StartCheck(lic, false, false, "test"));
		}
	}
}
