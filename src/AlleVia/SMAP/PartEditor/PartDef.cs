using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.Linq;
using AlleVia.Common.Streams;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Base.Cad;
using AlleVia.SMAP.Base.DB;
using AlleVia.SMAP.GUIDS;

namespace AlleVia.SMAP.PartEditor
{
	/// <summary>
	/// A part file's content as the editors show it: the category of its SMAP stream (branch with '\',
	/// GUID, version), the properties in Props (columns Name, Class, GUID and one value column per
	/// variant, "1", "2" ...; rows of a file property class hold the file's custom properties, value in
	/// column "1") and the material.
	/// </summary>
	internal class PartDef
	{
		const int Fixed = 3;
		internal static readonly PROP_CLASS[] Classes = { PROP_CLASS.INPUT, PROP_CLASS.OUTPUT, PROP_CLASS.ATTRIBUTE, PROP_CLASS.FILE_PROPERTY };

		public string Branch = "", Specification = "", Guid = "", Material = "";
		/// <summary>The file (or for new parts the folder) the editor shows.</summary>
		public string FilePath = "";
		public int Version = 1;
		public STREAM_TYPE StreamType = STREAM_TYPE.stream_single;
		/// <summary>The branch the GUID belongs to; another branch means another category.</summary>
		public string OriginalBranch = "";
		/// <summary>The category cannot be changed (new variants of a category).</summary>
		public bool CategoryFixed;
		public readonly DataTable Props = new DataTable("Properties");

		public PartDef()
		{
			Props.Columns.Add("Name");
			Props.Columns.Add("Class");
			Props.Columns.Add("GUID");
			Props.Columns.Add("1");
		}

		public int Variants => Props.Columns.Count - Fixed;

		/// <summary>Adds or removes variant columns; a new variant starts as a copy of the first.</summary>
		public void SetVariants(int n)
		{
			while (Variants < Math.Max(1, n))
			{
				var c = Props.Columns.Add((Variants + 1).ToString());
				foreach (DataRow r in Props.Rows) r[c] = r["1"];
			}
			while (Variants > Math.Max(1, n)) Props.Columns.RemoveAt(Props.Columns.Count - 1);
		}

		public DataRow AddRow(string name, PROP_CLASS cls, string guid) => Props.Rows.Add(name, cls.ToString(), guid ?? "");

		static bool IsFileClass(string cls) => cls == PROP_CLASS.FILE_PROPERTY.ToString() || cls == PROP_CLASS.CUSTOM_PROPERTY.ToString();

		IEnumerable<DataRow> Named => Props.Rows.Cast<DataRow>().Where(r => r.RowState != DataRowState.Deleted && Convert.ToString(r["Name"]).Trim().Length > 0);

		/// <summary>Reads a part file: its SMAP stream (when it has one), file properties and material.</summary>
		public static PartDef FromFile(string file)
		{
			var d = new PartDef { FilePath = file, Material = CadServer.CADMan.GetMaterial(file) };
			var si = new SMAPInfo();
			if (si.TryRead(file))
			{
				var s = si.stream;
				d.Branch = d.OriginalBranch = s.Branch.Replace('/', '\\');
				d.Specification = Core.GetLastCat(d.Branch);
				d.Guid = s.GUID;
				d.Version = s.Version;
				d.StreamType = s.nStreamType;
				d.SetVariants(s.Variants.Count);
				foreach (var p in s.Properties)
				{
					var r = d.AddRow(p.Name, p.Class, p.GUID);
					for (int v = 0; v < s.Variants.Count; v++)
						r[Fixed + v] = s.Variants[v].TryGetValue(p.GUID, out string val) ? val : "";
				}
			}
			foreach (var fp in CadServer.CADMan.GetFileProperties(file))
				d.AddRow(fp.Key, PROP_CLASS.FILE_PROPERTY, null)["1"] = fp.Value;
			d.Props.AcceptChanges();
			return d;
		}

		/// <summary>
		/// Keeps the GUID while the branch is the original one; else takes the GUID of the catalogue's
		/// category of the branch, or a new one (a new category).
		/// </summary>
		void ResolveGuid()
		{
			if (Guid.Length > 0 && string.Equals(Branch, OriginalBranch, StringComparison.OrdinalIgnoreCase)) return;
			Guid = BaseDB.Scalar("SELECT aGUID FROM categories WHERE branch=@p0 AND aGUID<>'' ORDER BY version DESC LIMIT 1", Branch) as string
				?? System.Guid.NewGuid().ToString("N");
			OriginalBranch = Branch;
		}

		/// <summary>The SMAP stream; a property without GUID gets the one of its name.</summary>
		public SMAPStream ToStream()
		{
			ResolveGuid();
			var s = new SMAPStream
			{
				nStreamType = Variants > 1 ? STREAM_TYPE.stream_multi : StreamType,
				Branch = Branch.Replace('\\', '/'), GUID = Guid, Version = Version
			};
			for (int v = 0; v < Variants; v++) s.Variants.Add(new Dictionary<string, string>());
			foreach (var r in Named.Where(r => !IsFileClass(Convert.ToString(r["Class"]))))
			{
				string guid = Convert.ToString(r["GUID"]);
				if (guid.Length == 0) DataGuide.dg.AssignCustomGUID(Convert.ToString(r["Name"]), ref guid);
				r["GUID"] = guid;
				var values = Enumerable.Range(0, Variants).Select(v => Convert.ToString(r[Fixed + v])).ToList();
				bool number = values.All(x => x.Length == 0 || double.TryParse(x, NumberStyles.Float, CultureInfo.InvariantCulture, out _));
				s.Properties.Add(new SMAPProp { GUID = guid, Name = Convert.ToString(r["Name"]).Trim(), Format = number ? VAL_FORMAT.Number : VAL_FORMAT.FreeForm,
					Class = Enum.TryParse(Convert.ToString(r["Class"]), out PROP_CLASS c) ? c : PROP_CLASS.INPUT });
				for (int v = 0; v < Variants; v++)
					if (values[v].Length > 0) s.Variants[v][guid] = values[v];
			}
			return s;
		}

		public Dictionary<string, string> FileProps() =>
			Named.Where(r => IsFileClass(Convert.ToString(r["Class"]))).GroupBy(r => Convert.ToString(r["Name"]).Trim(), StringComparer.OrdinalIgnoreCase)
				.ToDictionary(g => g.Key, g => Convert.ToString(g.Last()["1"]), StringComparer.OrdinalIgnoreCase);

		/// <summary>Writes stream, file properties (dropping removed ones) and material to the existing part file.</summary>
		public void Save(string file)
		{
			new SMAPInfo { stream = ToStream() }.Write(file);
			var props = FileProps();
			foreach (string old in CadServer.CADMan.GetFileProperties(file).Keys)
				if (!props.ContainsKey(old)) props[old] = null;
			CadServer.CADMan.SetFileProperties(file, props);
			CadServer.CADMan.SetMaterial(file, Material);
		}

		/// <summary>Generates a new part file with this content through the CAD system.</summary>
		public void Create(string file) => CadServer.CADMan.GeneratePart(file, ToStream(), FileProps(), Material);

		/// <summary>The extension of standard part files.</summary>
		public static string PartExtension => CadServer.CADMan.GetFileExtension(CAD_Doc_Type.StdPart).Split(' ')[0];

		/// <summary>The folder of a branch below the standard folder.</summary>
		public static string FolderOf(string branch) =>
			FileServer.BuildPath(Settings.StandardFolder, (branch ?? "").Trim().Replace('\\', '/').Replace('/', System.IO.Path.DirectorySeparatorChar));
	}
}
