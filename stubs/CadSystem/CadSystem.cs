// Stand-in for the CAD system that the product drives: its part files, and the running application
// (version, open document, selection set, material library, generating parts).
//
// PART FILE FORMAT (plain UTF-8 text; files *.prt parts, *.asm assemblies, *.drw drawings)
//   Line 1:  CADDOC <kind>   kind: part, assembly, drawing, pipe (piping part), frame (frame
//                            profile), fastener (fastener system; its parts are listed as occurrences)
//   Then sections, each opened by a header line in square brackets:
//   [Properties]   custom file properties, one "name=value" per line (values escape "\" as "\\",
//                  line breaks as "\n")
//   [Material]     one line: the material name
//   [Occurrences]  one part file path per line (the parts an assembly or fastener system holds)
//   [Stream NAME]  a data stream that an application stores in the file, kept line by line as
//                  given (lines must not start with "["). The standard parts library stores the
//                  stream "SMAP" as "name=value" lines:
//                    StreamType=stream_single | stream_multi   (one part / several parts in the file)
//                    Branch=<category branch, e.g. Fasteners/Screws/Hexagon>
//                    GUID=<category GUID>
//                    Version=<category version, integer>
//                    Prop.<property GUID>=<class>|<value format>|<property name>   (class and format
//                        by name, e.g. INPUT|Number|Length)
//                    Value.<variant no., from 1>.<property GUID>=<value>
// Example:
//   CADDOC part
//   [Properties]
//   Author=admin
//   [Material]
//   Steel
//   [Stream SMAP]
//   StreamType=stream_single
//   Branch=Fasteners/Screws
//   GUID=6f1c0e1a0b6d4a3f9d0e5b7c2a1f4e3d
//   Version=1
//   Prop.0a1b=INPUT|Number|Length
//   Value.1.0a1b=20
//
// Settings: CadSystem.ini beside this assembly, "name=value" lines: UseSmap=true|false (the CAD
// option to use the standard parts library), Material=<name> (one line per material in the
// material library).
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;

namespace CadSystem
{
    /// <summary>A part file on disk (see the format above). Reading and writing needs no running application.</summary>
    public class PartFile
    {
        public const string Header = "CADDOC";
        public string Kind = "part";
        public Dictionary<string, string> Properties = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        public string Material = "";
        public List<string> Occurrences = new List<string>();
        public Dictionary<string, List<string>> Streams = new Dictionary<string, List<string>>(StringComparer.OrdinalIgnoreCase);

        public static bool IsPartFile(string path)
        {
            if (!File.Exists(path)) return false;
            using (var r = new StreamReader(path, Encoding.UTF8))
                return (r.ReadLine() ?? "").StartsWith(Header + " ");
        }

        public static PartFile Load(string path)
        {
            var lines = File.Exists(path) ? File.ReadAllLines(path, Encoding.UTF8) : new string[0];
            if (lines.Length == 0 || !lines[0].StartsWith(Header + " ")) throw new InvalidDataException("Not a part file: " + path);
            var f = new PartFile { Kind = lines[0].Substring(Header.Length + 1).Trim() };
            string section = "";
            foreach (var line in lines.Skip(1))
            {
                if (line.StartsWith("[") && line.EndsWith("]"))
                {
                    section = line.Substring(1, line.Length - 2);
                    if (section.StartsWith("Stream ")) f.Streams[section.Substring(7)] = new List<string>();
                    continue;
                }
                if (section.StartsWith("Stream ")) f.Streams[section.Substring(7)].Add(line);
                else if (line.Length == 0) continue;
                else if (section == "Properties")
                {
                    int i = line.IndexOf('=');
                    if (i > 0) f.Properties[line.Substring(0, i)] = Unescape(line.Substring(i + 1));
                }
                else if (section == "Material") f.Material = line;
                else if (section == "Occurrences") f.Occurrences.Add(line);
            }
            return f;
        }

        public void Save(string path)
        {
            var sb = new StringBuilder().AppendLine(Header + " " + Kind).AppendLine("[Properties]");
            foreach (var p in Properties) sb.AppendLine(p.Key + "=" + Escape(p.Value));
            sb.AppendLine("[Material]").AppendLine(Material ?? "");
            if (Occurrences.Count > 0) sb.AppendLine("[Occurrences]");
            foreach (var o in Occurrences) sb.AppendLine(o);
            foreach (var s in Streams)
            {
                sb.AppendLine("[Stream " + s.Key + "]");
                foreach (var l in s.Value) sb.AppendLine(l);
            }
            File.WriteAllText(path, sb.ToString(), new UTF8Encoding(false));
        }

        static string Escape(string v) => (v ?? "").Replace("\\", "\\\\").Replace("\r", "").Replace("\n", "\\n");

        static string Unescape(string v)
        {
            var sb = new StringBuilder();
            for (int i = 0; i < v.Length; i++)
            {
                if (v[i] == '\\' && i + 1 < v.Length) { i++; sb.Append(v[i] == 'n' ? '\n' : v[i]); }
                else sb.Append(v[i]);
            }
            return sb.ToString();
        }
    }

    /// <summary>The running CAD application (one per process).</summary>
    public static class CadApplication
    {
        public static readonly Version Version = new Version(1, 0);
        /// <summary>The name this CAD system reports for itself.</summary>
        public const string SystemName = "CAD1";
        public static readonly string[] PartExtensions = { "prt" };
        public static readonly string[] AssemblyExtensions = { "asm" };
        public static readonly string[] DrawingExtensions = { "drw" };

        static readonly List<string> selectSet = new List<string>();
        static List<string> materials;
        static bool useSmap;

        public static bool IsRunning { get; private set; }
        /// <summary>Path of the open document, or null.</summary>
        public static string ActiveDocumentPath { get; private set; }
        public static PartFile ActiveDocument { get; private set; }
        /// <summary>Paths of the selected occurrences of the open document.</summary>
        public static IList<string> SelectSet => selectSet.AsReadOnly();

        public static void Start(bool visible)
        {
            IsRunning = true;
        }

        public static void Quit()
        {
            Close();
            IsRunning = false;
        }

        public static void Open(string path)
        {
            CheckRunning();
            ActiveDocument = PartFile.Load(path);
            ActiveDocumentPath = Path.GetFullPath(path);
            selectSet.Clear();
        }

        public static void Close()
        {
            ActiveDocument = null;
            ActiveDocumentPath = null;
            selectSet.Clear();
        }

        /// <summary>Adds an occurrence of the open document to the selection set (as a user's click does).</summary>
        public static void Select(string occurrence)
        {
            if (ActiveDocument == null || !ActiveDocument.Occurrences.Contains(occurrence, StringComparer.OrdinalIgnoreCase))
                throw new InvalidOperationException("Not an occurrence of the open document: " + occurrence);
            selectSet.Add(occurrence);
        }

        /// <summary>Writes a new part file from the given data.</summary>
        public static void Generate(string path, PartFile data)
        {
            CheckRunning();
            string dir = Path.GetDirectoryName(Path.GetFullPath(path));
            Directory.CreateDirectory(dir);
            data.Save(path);
        }

        public static IList<string> Materials
        {
            get { if (materials == null) ReadSettings(); return materials.AsReadOnly(); }
        }

        public static bool UseSmap
        {
            get { if (materials == null) ReadSettings(); return useSmap; }
        }

        /// <summary>Reads CadSystem.ini again.</summary>
        public static void ReadSettings()
        {
            materials = new List<string>();
            useSmap = false;
            string ini = Path.Combine(Path.GetDirectoryName(typeof(CadApplication).Assembly.Location), "CadSystem.ini");
            if (!File.Exists(ini)) return;
            foreach (var line in File.ReadAllLines(ini))
            {
                int i = line.IndexOf('=');
                if (i <= 0) continue;
                string k = line.Substring(0, i).Trim(), v = line.Substring(i + 1).Trim();
                if (k.Equals("Material", StringComparison.OrdinalIgnoreCase) && v.Length > 0) materials.Add(v);
                else if (k.Equals("UseSmap", StringComparison.OrdinalIgnoreCase)) useSmap = v.Equals("true", StringComparison.OrdinalIgnoreCase);
            }
        }

        static void CheckRunning()
        {
            if (!IsRunning) throw new InvalidOperationException("The CAD application is not running.");
        }
    }
}
