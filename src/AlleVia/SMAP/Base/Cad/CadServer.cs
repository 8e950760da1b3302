using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using AlleVia.Common.Streams;
using CadSystem;

namespace AlleVia.SMAP.Base.Cad
{
    public enum CAD_Doc_Type
    {
        Unknown,
        StdPart,
        CAD_PART,
        CAD_DESIGN,
        UNICAD_PART,
    }

    public enum CheckSelectSetMode
    {
        FastenerSystem,
        FrameProfile,
        Piping,
    }

    /// <summary>Holds the one CAD manager of the process.</summary>
    public static class CadServer
    {
        public static readonly CadManager CADMan = new CadManager();
    }

    /// <summary>Drives the CAD system: connection, documents, selection set, part files and their properties.</summary>
    public class CadManager
    {
        bool connected;
        bool rmStarted;

        public CAD_TYPE nCadType => Enum.TryParse(CadApplication.SystemName, out CAD_TYPE t) ? t : CAD_TYPE.Unknown;

        public Version Version => CadApplication.Version;

        /// <summary>The CAD option "use the standard parts library".</summary>
        public bool GetUseSmapKey() => CadApplication.UseSmap;

        public bool pf_CanGenerate() => nCadType != CAD_TYPE.Unknown;

        #region file types
        string[] Extensions(CAD_Doc_Type t)
        {
            switch (t)
            {
                case CAD_Doc_Type.StdPart:
                case CAD_Doc_Type.CAD_PART:
                case CAD_Doc_Type.UNICAD_PART: return CadApplication.PartExtensions;
                case CAD_Doc_Type.CAD_DESIGN: return CadApplication.AssemblyExtensions;
                default: return new string[0];
            }
        }

        static string Norm(string ext) => (ext ?? "").TrimStart('.').ToLowerInvariant();

        /// <summary>Space-separated extensions (without dot) of the document type.</summary>
        public string GetFileExtension(CAD_Doc_Type t) => string.Join(" ", Extensions(t));

        /// <summary>File dialog filter for the document type.</summary>
        public string strFilter(CAD_Doc_Type t)
        {
            string p = string.Join(";", Extensions(t).Select(e => "*." + e));
            return p + "|" + p;
        }

        public bool IsExtensionSupported(string ext) =>
            CadApplication.PartExtensions.Concat(CadApplication.AssemblyExtensions).Concat(CadApplication.DrawingExtensions).Contains(Norm(ext));

        /// <summary>CAD documents that are never standard parts (drawings).</summary>
        public bool isExtNotToImport(string ext) => CadApplication.DrawingExtensions.Contains(Norm(ext));

        public CAD_Doc_Type GetDocumentType(string path)
        {
            string ext = Norm(Path.GetExtension(path ?? ""));
            if (CadApplication.PartExtensions.Contains(ext)) return CAD_Doc_Type.CAD_PART;
            if (CadApplication.AssemblyExtensions.Contains(ext)) return CAD_Doc_Type.CAD_DESIGN;
            return CAD_Doc_Type.Unknown;
        }
        #endregion

        #region connection
        /// <summary>Connects to the CAD application, starting it when <paramref name="start"/> is set.</summary>
        public void Connect(bool visible, bool start)
        {
            if (!CadApplication.IsRunning && start) CadApplication.Start(visible);
            connected = CadApplication.IsRunning;
        }

        public void EnsureConnect()
        {
            if (!IsConnected()) Connect(true, true);
        }

        public bool IsConnected() => connected && CadApplication.IsRunning;

        public void Disconnect() => connected = false;

        /// <summary>Connects (starting the CAD application if needed); returns whether it was already running.</summary>
        public bool CAD_Get_Object(bool visible = true)
        {
            bool running = CadApplication.IsRunning;
            Connect(visible, true);
            return running;
        }

        public void Quit()
        {
            CadApplication.Quit();
            connected = false;
        }

        /// <summary>Starts the CAD application in the background for a silent run.</summary>
        public void rvmStartRMApp() => rmStarted = !CAD_Get_Object(false);

        /// <summary>Quits the CAD application if rvmStartRMApp started it.</summary>
        public void rvmStopRMApp()
        {
            if (rmStarted) Quit();
            rmStarted = false;
        }
        #endregion

        #region documents and selection
        public void DocumentOpen(string path) => CadApplication.Open(path);

        public bool IsAssemblyOpen() => CadApplication.ActiveDocument?.Kind == "assembly";

        public int SelectSetCount => CadApplication.SelectSet.Count;

        /// <summary>File of the selected occurrence i (1-based).</summary>
        public string SelectSetOccName(int i) => CadApplication.SelectSet[i - 1];

        /// <summary>
        /// True when every selected occurrence is a part of the kind the mode asks for; count gets
        /// the number of parts they hold (the parts of a fastener system, else one each).
        /// </summary>
        public bool CheckSelectSetFile(CheckSelectSetMode mode, ref int count)
        {
            string kind = mode == CheckSelectSetMode.Piping ? "pipe" : mode == CheckSelectSetMode.FrameProfile ? "frame" : "fastener";
            count = 0;
            foreach (var occ in CadApplication.SelectSet)
            {
                var f = PartFile.Load(occ);
                if (f.Kind != kind) { count = 0; return false; }
                count += Math.Max(1, f.Occurrences.Count);
            }
            return count > 0;
        }
        #endregion

        #region part files
        /// <summary>Generates a part file (the CAD application is started if needed).</summary>
        public void GeneratePart(string path, SMAPStream stream, IDictionary<string, string> properties, string material)
        {
            EnsureConnect();
            var f = new PartFile { Material = material ?? "" };
            if (properties != null)
                foreach (var p in properties) f.Properties[p.Key] = p.Value;
            if (stream != null) f.Streams[SMAPInfo.StreamName] = stream.ToLines();
            CadApplication.Generate(path, f);
        }

        public Dictionary<string, string> GetFileProperties(string path) =>
            new Dictionary<string, string>(PartFile.Load(path).Properties, StringComparer.OrdinalIgnoreCase);

        /// <summary>Sets (adds or overwrites) the given custom file properties; a null value removes one.</summary>
        public void SetFileProperties(string path, IDictionary<string, string> properties)
        {
            var f = PartFile.Load(path);
            foreach (var p in properties)
            {
                if (p.Value == null) f.Properties.Remove(p.Key);
                else f.Properties[p.Key] = p.Value;
            }
            f.Save(path);
        }

        public string GetMaterial(string path) => PartFile.Load(path).Material;

        public void SetMaterial(string path, string material)
        {
            var f = PartFile.Load(path);
            f.Material = material ?? "";
            f.Save(path);
        }

        /// <summary>The materials of the CAD material library; refresh reads the library again.</summary>
        public string[] GetMaterialList(bool refresh)
        {
            if (refresh) CadApplication.ReadSettings();
            return CadApplication.Materials.ToArray();
        }
        #endregion
    }
}
