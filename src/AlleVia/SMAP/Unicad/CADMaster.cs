using AlleVia.Common.Streams;
using AlleVia.SMAP.Base.Cad;

namespace AlleVia.SMAP.Unicad
{
    public enum UNICAD_OBJECT_TYPE
    {
        uiUnknown,
    }

    public static class CADMaster
    {
        /// <summary>The CAD system in use.</summary>
        public static CAD_TYPE CADType => CadServer.CADMan.nCadType;
    }
}
