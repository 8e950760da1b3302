using System.Collections.Generic;
using System.IO;
using AlleVia.Common.Streams;
using AlleVia.SMAP.Base.Cad;
using AlleVia.SMAP.Base.Licensing;
using AlleVia.SMAP.Utilities;
using Xunit;

namespace Tests
{
    public class CadTests
    {
        [Fact]
        public void GeneratedPartReadsBackThroughSMAPInfo()
        {
            string path = Path.Combine(Path.GetTempPath(), "cadtests", Path.GetRandomFileName() + ".prt");
            var s = new SMAPStream { nStreamType = STREAM_TYPE.stream_multi, Branch = "Fasteners/Screws", GUID = "6f1c0e1a0b6d4a3f", Version = 3 };
            s.Properties.Add(new SMAPProp { GUID = "p1", Name = "Length", Class = PROP_CLASS.INPUT, Format = VAL_FORMAT.Number });
            s.Variants.Add(new Dictionary<string, string> { { "p1", "20" } });
            s.Variants.Add(new Dictionary<string, string> { { "p1", "25" } });

            CadServer.CADMan.GeneratePart(path, s, new Dictionary<string, string> { { "Author", "a\nb" } }, "Steel");

            var info = new SMAPInfo();
            Assert.True(info.HasStream(path));
            info.Read(path);
            Assert.Equal(STREAM_TYPE.stream_multi, info.stream.nStreamType);
            Assert.Equal("Fasteners/Screws", info.stream.Branch);
            Assert.Equal("6f1c0e1a0b6d4a3f", info.stream.GUID);
            Assert.Equal(3, info.stream.Version);
            Assert.Equal(PROP_CLASS.INPUT, info.stream.Properties[0].Class);
            Assert.Equal("25", info.stream.Variants[1]["p1"]);
            Assert.Equal("a\nb", CadServer.CADMan.GetFileProperties(path)["Author"]);
            Assert.Equal("Steel", CadServer.CADMan.GetMaterial(path));
            File.Delete(path);
        }

        [Fact]
        public void LicenceServerRefusesEveryLicence()
        {
            var lic = new LicenseClient(true);
            Assert.False(lic.GetLicense(new[] { LIC_PRODUCTS.LIC_SIEMENS_SMAP_PARTFINDER_LIB }, true));
            Assert.Empty(lic.CatLicInfo(true));
            Assert.Empty(lic.GetAllAvailableProducts(true));
            Assert.False(AppStarter.StartCheck(lic, false, false, "test"));
        }
    }
}
