using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using CadSystem;

namespace AlleVia.Common.Streams
{
    /// <summary>A property the SMAP stream defines.</summary>
    public class SMAPProp
    {
        public string GUID;
        public string Name;
        public PROP_CLASS Class;
        public VAL_FORMAT Format;
    }

    /// <summary>
    /// The SMAP stream of a part file: category (branch, GUID, version), the properties and the values
    /// of each variant (part) in the file. Its lines are documented in the CAD stand-in's part file format.
    /// </summary>
    public class SMAPStream
    {
        public STREAM_TYPE nStreamType = STREAM_TYPE.stream_single;
        public string Branch = "";
        public string GUID = "";
        public int Version;
        public List<SMAPProp> Properties = new List<SMAPProp>();
        /// <summary>Per variant: property GUID to value.</summary>
        public List<Dictionary<string, string>> Variants = new List<Dictionary<string, string>>();

        public List<string> ToLines()
        {
            var l = new List<string> { "StreamType=" + nStreamType, "Branch=" + Branch, "GUID=" + GUID, "Version=" + Version };
            l.AddRange(Properties.Select(p => $"Prop.{p.GUID}={p.Class}|{p.Format}|{p.Name}"));
            for (int i = 0; i < Variants.Count; i++)
                l.AddRange(Variants[i].Select(v => $"Value.{i + 1}.{v.Key}={v.Value}"));
            return l;
        }

        public static SMAPStream Parse(IEnumerable<string> lines)
        {
            var s = new SMAPStream();
            foreach (var line in lines)
            {
                int i = line.IndexOf('=');
                if (i <= 0) continue;
                string k = line.Substring(0, i), v = line.Substring(i + 1);
                if (k == "StreamType") s.nStreamType = (STREAM_TYPE)Enum.Parse(typeof(STREAM_TYPE), v);
                else if (k == "Branch") s.Branch = v;
                else if (k == "GUID") s.GUID = v;
                else if (k == "Version") s.Version = int.Parse(v);
                else if (k.StartsWith("Prop."))
                {
                    var f = v.Split(new[] { '|' }, 3);
                    s.Properties.Add(new SMAPProp { GUID = k.Substring(5), Class = (PROP_CLASS)Enum.Parse(typeof(PROP_CLASS), f[0]), Format = (VAL_FORMAT)Enum.Parse(typeof(VAL_FORMAT), f[1]), Name = f[2] });
                }
                else if (k.StartsWith("Value."))
                {
                    var f = k.Split(new[] { '.' }, 3);
                    int n = int.Parse(f[1]);
                    while (s.Variants.Count < n) s.Variants.Add(new Dictionary<string, string>());
                    s.Variants[n - 1][f[2]] = v;
                }
            }
            return s;
        }
    }

    /// <summary>Reads (and writes) the SMAP stream of a part file.</summary>
    public class SMAPInfo
    {
        public const string StreamName = "SMAP";
        public SMAPStream stream;

        public bool HasStream(string file) => PartFile.IsPartFile(file) && PartFile.Load(file).Streams.ContainsKey(StreamName);

        /// <summary>
        /// Reads the stream into <see cref="stream"/> when the file is a part file with one (loading it once);
        /// false, <see cref="stream"/> left as it is, otherwise.
        /// </summary>
        public bool TryRead(string file)
        {
            if (!PartFile.IsPartFile(file) || !PartFile.Load(file).Streams.TryGetValue(StreamName, out var lines))
                return false;
            stream = SMAPStream.Parse(lines);
            return true;
        }

        /// <summary>Reads the stream into <see cref="stream"/>; throws when the file has none.</summary>
        public void Read(string file)
        {
            if (!PartFile.Load(file).Streams.TryGetValue(StreamName, out var lines))
                throw new InvalidDataException("No SMAP stream in " + file);
            stream = SMAPStream.Parse(lines);
        }

        /// <summary>Stores <see cref="stream"/> in an existing part file.</summary>
        public void Write(string file)
        {
            var f = PartFile.Load(file);
            f.Streams[StreamName] = stream.ToLines();
            f.Save(file);
        }
    }
}
