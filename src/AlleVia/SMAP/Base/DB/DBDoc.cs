using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;

namespace AlleVia.SMAP.Base.DB
{
	/// <summary>Documents in the catalogue.</summary>
	public static class DBDoc
	{
		/// <summary>id_doc of the document with this file path, 0 when there is none.</summary>
		public static int Get_DocID_By_FilePath(string filePath) => Convert.ToInt32(BaseDB.Scalar("SELECT id_doc FROM documents WHERE filepath=@p0 LIMIT 1", filePath) ?? 0);

		static ICountable Paths(DataTable t) => new CountableWrapStringDict(t.Rows.Cast<DataRow>().Select(r => (string)r[0]).ToArray());

		/// <summary>File paths of the standard documents with this status.</summary>
		public static ICountable u_GetStdDocs(STATUS status) =>
			Paths(BaseDB.Select("SELECT filepath FROM documents WHERE type=0 AND status=@p0", (int)status));

		/// <summary>File paths of the standard documents with this status in the given categories.</summary>
		public static ICountable u_GetStdDocs(IEnumerable<int> catIds, STATUS status) =>
			Paths(BaseDB.Select("SELECT filepath FROM documents WHERE type=0 AND status=@p0 AND FIND_IN_SET(id_cat, @p1)", (int)status, string.Join(",", catIds)));

		/// <summary>File paths of the user documents.</summary>
		public static ICountable u_GetUserDocs() => Paths(BaseDB.Select("SELECT filepath FROM documents WHERE type=1"));

		public static void UpdateDocPriority(int idDoc, int priority)
		{
			BaseDB.Execute("UPDATE documents SET priority=@p1 WHERE id_doc=@p0", idDoc, priority);
		}

		/// <summary>Custom properties (name, value, GUID) for documents; see DBProp.AddCustomProps.</summary>
		public static bool AddCustomProps(List<int> ids, List<Tuple<string, string, string>> props, bool fullValidation)
		{
			if (!DBProp.AddCustomProps("docpropvalues", "id_doc", ids, props, fullValidation)) return false;
			if (!Administrative.GroupImport)
				foreach (int id in ids) Administrative.insertDataIntoDocPropVals(id);
			return true;
		}
	}
}
