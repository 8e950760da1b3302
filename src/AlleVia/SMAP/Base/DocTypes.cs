using System.Collections.Generic;
using AlleVia.Common.Streams;

namespace AlleVia.SMAP.Base
{
	/// <summary>
	/// Status of a catalogue document (stored as its number). The code names the state of a part that is
	/// registered but not yet generated four ways: ORIGINAL (STD generate pre-check), CHECKIN (the only
	/// status GeneratorVis generates), NOT_GENERATED (GUI update/extend) and NONE (silent update). The
	/// GUI and silent update passes must select the same documents and Generate must find the parts that
	/// the pre-check found, so these four are one value.
	/// </summary>
	public enum STATUS
	{
		NOT_GENERATED = 0,
		ORIGINAL = NOT_GENERATED,
		CHECKIN = NOT_GENERATED,
		NONE = NOT_GENERATED,
		GENERATED = 1,
		NOT_EXISTING = 2,
		NEW_PUBLISHED = 3,
		PUBLISHED = 4,
		COMMON_MODE = 5,
	}

	/// <summary>
	/// Document attributes. In a report the member's name is the grid column (id_doc, DOC_partname,
	/// DOC_filepath, DOC_type); <see cref="DocAttribs.Column"/> gives the catalogue column behind it.
	/// </summary>
	public enum DOCATTRIB
	{
		id_doc,
		DOC_partname,
		DOC_filepath,
		DOC_type,
		CATEGORY,
	}

	public static class DocAttribs
	{
		/// <summary>The catalogue (documents table) column of an attribute.</summary>
		public static string Column(DOCATTRIB a)
		{
			switch (a)
			{
				case DOCATTRIB.id_doc: return "id_doc";
				case DOCATTRIB.DOC_partname: return "partname";
				case DOCATTRIB.DOC_filepath: return "filepath";
				case DOCATTRIB.DOC_type: return "type";
				default: return "id_cat";
			}
		}
	}

	public enum Comparation
	{
		EQ,
	}

	/// <summary>One conjunction of a document filter in disjunctive normal form: all clauses must hold.</summary>
	public class DocDNFTerm
	{
		public class Clause
		{
			public DOCATTRIB Attrib;
			public Comparation Comp;
			public object Value;
		}

		public List<Clause> Clauses { get; } = new List<Clause>();

		public void AddDocClause(DOCATTRIB attrib, Comparation comp, object value)
		{
			Clauses.Add(new Clause { Attrib = attrib, Comp = comp, Value = value });
		}

		/// <summary>The SQL condition of this term; values are appended to args and bound as @p0, @p1 ...</summary>
		public string ToSql(IList<object> args)
		{
			if (Clauses.Count == 0) return "1=1";
			var parts = new List<string>();
			foreach (Clause c in Clauses)
			{
				parts.Add(DocAttribs.Column(c.Attrib) + " = @p" + args.Count);
				args.Add(c.Value);
			}
			return "(" + string.Join(" AND ", parts) + ")";
		}
	}

	public interface I_Property
	{
		string GUIDProp { get; }
		PROP_CLASS SmapType { get; }
	}

	/// <summary>A set of property definitions that documents read their values against.</summary>
	public interface I_PropArray
	{
	}

	public interface I_Document
	{
		string FilePath { get; }
	}
}
