using System;
using System.Collections.Generic;
using System.IO;
using AlleVia.SMAP.Base.Cad;
using CadSystem;

namespace AlleVia.SMAP.Base.PDMCad
{
    /// <summary>Write state of a CAD file.</summary>
    public enum DocumentStatus
    {
        NotFound,
        ReadOnly,
        /// <summary>The file can be written.</summary>
        CanWrite,
        /// <summary>The file is open in the CAD system for writing.</summary>
        Write,
    }

    /// <summary>File-level access to CAD documents (no running CAD application needed).</summary>
    public static class CADMaster
    {
        public static DocumentStatus GetDocumentRWStatus(string path)
        {
            if (!File.Exists(path)) return DocumentStatus.NotFound;
            if (CadApplication.ActiveDocumentPath != null && string.Equals(Path.GetFullPath(path), CadApplication.ActiveDocumentPath, StringComparison.OrdinalIgnoreCase))
                return DocumentStatus.Write;
            return (File.GetAttributes(path) & FileAttributes.ReadOnly) != 0 ? DocumentStatus.ReadOnly : DocumentStatus.CanWrite;
        }

        /// <summary>Sets one custom file property.</summary>
        public static void SetPropetry(string path, string name, string value) =>
            CadServer.CADMan.SetFileProperties(path, new Dictionary<string, string> { { name, value } });

        public static class CADSlave
        {
            public static CAD_Doc_Type GetDocumentType(string path) => CadServer.CADMan.GetDocumentType(path);
        }
    }
}
