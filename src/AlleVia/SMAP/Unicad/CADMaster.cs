using AlleVia.Common.Streams;
using AlleVia.SMAP.Base.Cad;

namespace AlleVia.SMAP.Unicad
{
    public static class CADMaster
    {
        /// <summary>The CAD system in use.</summary>
        public static CAD_TYPE CADType => CadServer.CADMan.nCadType;
    }
}
