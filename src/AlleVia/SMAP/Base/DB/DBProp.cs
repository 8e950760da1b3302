using System;
using System.Collections.Generic;
using System.Linq;
using AlleVia.Common.Streams;
using MySql.Data.MySqlClient;

namespace AlleVia.SMAP.Base.DB
{
	/// <summary>Property definitions, custom properties, and the DB events with their remembering.</summary>
	public static class DBProp
	{
		/// <summary>Raised when property definitions were added or removed (the property cache reloads).</summary>
		public static event Action PropertiesChanged;

		static readonly object sync = new object();
		static bool remember, propsPending;
		static readonly List<int> catsPending = new List<int>();

		/// <summary>From now on DB events are held back until EndEventRemember.</summary>
		public static void BeginEventRemember() { lock (sync) remember = true; }

		/// <summary>Ends remembering; raise=true sends the held-back events once (deleted categories merged), false drops them.</summary>
		public static void EndEventRemember(bool raise)
		{
			int[] cats; bool props;
			lock (sync)
			{
				remember = false;
				cats = catsPending.ToArray(); props = propsPending;
				catsPending.Clear(); propsPending = false;
			}
			if (!raise) return;
			if (cats.Length > 0) DBCat.FireCategoriesDeleted(cats);
			if (props) PropertiesChanged?.Invoke();
		}

		// true when the event was kept for later
		internal static bool Remembered(int[] cats, bool props)
		{
			lock (sync)
			{
				if (!remember) return false;
				if (cats != null) catsPending.AddRange(cats);
				propsPending |= props;
				return true;
			}
		}

		internal static void OnPropertiesChanged()
		{
			if (!Remembered(null, true)) PropertiesChanged?.Invoke();
		}

		/// <summary>id_prop and smap_type of the property with this GUID (unchanged when there is none).</summary>
		public static void GetIDSMtypByGUID(string guid, ref int id, ref PROP_CLASS smapType)
		{
			var t = BaseDB.Select("SELECT id_prop, smap_type FROM properties WHERE id_guid=@p0", guid);
			if (t.Rows.Count == 0) return;
			id = Convert.ToInt32(t.Rows[0][0]);
			smapType = (PROP_CLASS)Convert.ToInt32(t.Rows[0][1]);
		}

		/// <summary>Removes the property definitions that no document or category uses any more.</summary>
		public static void CleanProperties()
		{
			int n = BaseDB.Execute("DELETE FROM properties WHERE id_prop NOT IN (SELECT id_prop FROM docpropvalues) AND id_prop NOT IN (SELECT id_prop FROM catpropvalues)");
			if (n > 0) OnPropertiesChanged();
		}

		/// <summary>Closes the pooled connections (the next call opens a new one).</summary>
		public static void Disconnect() { MySqlConnection.ClearAllPools(); }

		/// <summary>
		/// Gives every id (documents or categories, by table) the custom properties (name, value, GUID).
		/// Returns false, writing nothing, when a name belongs to a property with another GUID, or with
		/// fullValidation when an id has a value for the property already.
		/// </summary>
		internal static bool AddCustomProps(string table, string idCol, List<int> ids, List<Tuple<string, string, string>> props, bool fullValidation)
		{
			var propIds = new int?[props.Count];
			for (int i = 0; i < props.Count; i++)
			{
				if (Convert.ToInt32(BaseDB.Scalar("SELECT COUNT(*) FROM properties WHERE name=@p0 AND id_guid<>@p1", props[i].Item1, props[i].Item3)) > 0)
					return false;
				propIds[i] = BaseDB.Scalar("SELECT id_prop FROM properties WHERE id_guid=@p0", props[i].Item3) is object o ? Convert.ToInt32(o) : (int?)null;
				if (fullValidation && propIds[i] != null && ids.Count > 0 &&
					Convert.ToInt32(BaseDB.Scalar("SELECT COUNT(*) FROM " + table + " WHERE id_prop=@p0 AND FIND_IN_SET(" + idCol + ", @p1)", propIds[i], string.Join(",", ids))) > 0)
					return false;
			}
			bool added = false;
			for (int i = 0; i < props.Count; i++)
			{
				if (propIds[i] == null)
				{
					propIds[i] = BaseDB.Insert("INSERT INTO properties (name, id_guid, smap_type) VALUES (@p0, @p1, @p2)", props[i].Item1, props[i].Item3, (int)PROP_CLASS.CUSTOM_PROPERTY);
					added = true;
				}
				foreach (int id in ids)
					BaseDB.Execute("INSERT INTO " + table + " (" + idCol + ", id_prop, value) VALUES (@p0, @p1, @p2) ON DUPLICATE KEY UPDATE value=@p2", id, propIds[i], props[i].Item2);
			}
			if (added) OnPropertiesChanged();
			return true;
		}
	}
}
