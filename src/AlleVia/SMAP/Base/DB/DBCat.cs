using System;
using System.Collections.Generic;

namespace AlleVia.SMAP.Base.DB
{
	/// <summary>Categories in the catalogue.</summary>
	public static class DBCat
	{
		/// <summary>Raised with the ids of removed categories (held back while DBProp remembers events).</summary>
		public static event Action<int[]> CategoriesDeleted;

		/// <summary>False: RemoveCategory raises no event; the caller calls onCategoriesDeleted once at the end.</summary>
		public static bool RaiseEvents { get; set; } = true;

		public static int GetDocCountByIDCat(int idCat) => Convert.ToInt32(BaseDB.Scalar("SELECT COUNT(*) FROM documents WHERE id_cat=@p0", idCat));

		/// <summary>Removes the category with its documents, their values and the category's custom property values.</summary>
		public static void RemoveCategory(int idCat)
		{
			// documents, docpropvalues and catpropvalues go with the category (ON DELETE CASCADE)
			BaseDB.Execute("DELETE FROM docpropvals WHERE id_cat=@p0; DELETE FROM categories WHERE id_cat=@p0", idCat);
			onCategoriesDeleted(new[] { idCat });
		}

		public static void onCategoriesDeleted(int[] ids)
		{
			if (RaiseEvents && !DBProp.Remembered(ids, false)) FireCategoriesDeleted(ids);
		}

		internal static void FireCategoriesDeleted(int[] ids) { CategoriesDeleted?.Invoke(ids); }

		public static void Update_Priority_Cat(int idCat, int priority)
		{
			BaseDB.Execute("UPDATE categories SET priority=@p1 WHERE id_cat=@p0", idCat, priority);
		}

		/// <summary>Custom properties (name, value, GUID) for categories; see DBProp.AddCustomProps.</summary>
		public static bool AddCustomProps(List<int> ids, List<Tuple<string, string, string>> props, bool fullValidation)
		{
			if (!DBProp.AddCustomProps("catpropvalues", "id_cat", ids, props, fullValidation)) return false;
			if (!Administrative.GroupImport)
				foreach (int id in ids) Administrative.RefreshDocPropValsOfCat(id);
			return true;
		}
	}
}
