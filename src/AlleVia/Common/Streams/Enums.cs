namespace AlleVia.Common.Streams
{
    /// <summary>Class of a property (DB column smap_type). 300..400 are file properties.</summary>
    public enum PROP_CLASS : short
    {
        type_of_none = 0,
        INPUT = 100,
        INPUT_USER = 110,
        OUTPUT = 200,
        ATTRIBUTE = 250,
        FILE_PROPERTY = 300,
        CAD_PROPERTY = 350,
        CUSTOM_PROPERTY = 400,
    }

    /// <summary>Properties the CAD system keeps itself (not custom file properties).</summary>
    public enum CAD_ID
    {
        MATERIAL,
    }

    public enum CAD_TYPE
    {
        Unknown,
        CAD1,
        SolidEdge,
    }

    /// <summary>Kind of SMAP stream: one part per file, or several.</summary>
    public enum STREAM_TYPE
    {
        stream_none,
        stream_single,
        stream_multi,
    }

    public enum VAL_FORMAT
    {
        FreeForm,
        Number,
    }
}
