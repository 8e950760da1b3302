using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using AlleVia.Common.Streams;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Base.DB;

namespace AlleVia.SMAP.Document
{
	/// <summary>A property definition of the catalogue (table properties).</summary>
	public class PropDef : I_Property
	{
		public int ID { get; internal set; }
		public string Name { get; internal set; }
		public string GUIDProp { get; internal set; }
		public PROP_CLASS SmapType { get; internal set; }
		public string Unit { get; internal set; }
	}

	/// <summary>Property definitions keyed by their GUID; enumerated as DictionaryEntry (GUID, I_Property).</summary>
	public class PropsDict : Hashtable
	{
		public PropsDict() : base(StringComparer.OrdinalIgnoreCase) { }

		public void Add(I_Property prop) { this[prop.GUIDProp] = prop; }
	}

	/// <summary>The properties that the documents of categories have values for.</summary>
	public class CatPropDict
	{
		/// <summary>
		/// The characteristics of these categories: the properties of a class below FILE_PROPERTY that
		/// their documents, or the categories themselves, have values for, by id_prop.
		/// </summary>
		public PropertyIDList FindByIDs_CAT(int[] ids)
		{
			var list = new PropertyIDList();
			if (ids == null || ids.Length == 0) return list;
			string cats = string.Join(",", ids);
			var t = BaseDB.Select("SELECT DISTINCT p.id_prop FROM properties p WHERE p.smap_type < @p1 AND (" +
				"p.id_prop IN (SELECT v.id_prop FROM docpropvalues v JOIN documents d ON d.id_doc=v.id_doc WHERE FIND_IN_SET(d.id_cat, @p0)) OR " +
				"p.id_prop IN (SELECT id_prop FROM catpropvalues WHERE FIND_IN_SET(id_cat, @p0))) ORDER BY p.id_prop", cats, (int)PROP_CLASS.FILE_PROPERTY);
			list.AddFrom(t.Rows.Cast<DataRow>().Select(r => Convert.ToInt32(r[0])));
			return list;
		}
	}

	/// <summary>
	/// The catalogue's property definitions, read once and read again after the properties changed
	/// (DBProp.PropertiesChanged), the database changed, or an unknown id was asked for.
	/// </summary>
	public static class DBCache
	{
		static readonly PropsDict props = new PropsDict();
		static Dictionary<int, PropDef> byId;
		static readonly object sync = new object();

		static DBCache()
		{
			DBProp.PropertiesChanged += Reset;
			Administrative.BeforeDBChange += Reset;
		}

		static void Reset() { lock (sync) byId = null; }

		/// <summary>All property definitions (PropDef values).</summary>
		public static PropsDict Properties { get { Loaded(); return props; } }

		public static CatPropDict CatProp { get; } = new CatPropDict();

		static Dictionary<int, PropDef> Loaded()
		{
			lock (sync) return byId ?? Reload();
		}

		/// <summary>Reads the definitions again (into the same Properties object).</summary>
		internal static Dictionary<int, PropDef> Reload()
		{
			lock (sync)
			{
				var d = new Dictionary<int, PropDef>();
				foreach (DataRow r in BaseDB.Select("SELECT id_prop, name, id_guid, smap_type, unit FROM properties ORDER BY id_prop").Rows)
				{
					var p = new PropDef { ID = Convert.ToInt32(r[0]), Name = r[1] as string ?? "", GUIDProp = r[2] as string ?? "", SmapType = (PROP_CLASS)Convert.ToInt16(r[3]), Unit = r[4] as string };
					d[p.ID] = p;
				}
				props.Clear();
				foreach (var p in d.Values) props.Add(p);
				return byId = d;
			}
		}

		/// <summary>The definition with this id (reading the catalogue again when it is not known yet), else null.</summary>
		internal static PropDef Find(int id)
		{
			if (Loaded().TryGetValue(id, out var p) || Reload().TryGetValue(id, out p)) return p;
			return null;
		}

		internal static int MaxID => Loaded().Keys.DefaultIfEmpty(0).Max();
	}

	/// <summary>The catalogue's properties as the property set of standard documents.</summary>
	public class StdPropArray : I_PropArray
	{
		/// <summary>
		/// Ids above this belong to virtual properties (not stored in the catalogue yet): the highest
		/// stored id_prop.
		/// </summary>
		public int VirtualStartPos => DBCache.MaxID;
	}

	public static class Cache
	{
		public static StdPropArray StdProperties { get; } = new StdPropArray();
	}
}
