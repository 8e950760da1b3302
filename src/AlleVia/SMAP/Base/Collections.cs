using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Data;
using System.Linq;

namespace AlleVia.SMAP.Base
{
	/// <summary>A counted sequence of work items (file paths or document ids) handed to the import and update jobs.</summary>
	public interface ICountable : IEnumerable
	{
		int Count { get; }
	}

	/// <summary>Paths kept in a StringDictionary (key = path, value = path as written); enumerates the values.</summary>
	public class CountableWrapStringDict : ICountable
	{
		public StringDictionary Dictionary { get; }

		public CountableWrapStringDict(StringDictionary dict) { Dictionary = dict ?? new StringDictionary(); }

		public CountableWrapStringDict(string[] items) : this(new StringDictionary())
		{
			foreach (string s in items ?? new string[0])
				if (!Dictionary.ContainsKey(s)) Dictionary.Add(s, s);
		}

		public int Count => Dictionary.Count;

		public IEnumerator GetEnumerator() => Dictionary.Values.GetEnumerator();
	}

	public class CountableStringCollection : List<string>, ICountable
	{
	}

	/// <summary>Category ids.</summary>
	public class CatListID : List<int>
	{
	}

	/// <summary>A set of ids (documents, categories); counts and enumerates its members.</summary>
	public class IDSet : HashSet<int>, ICountable
	{
		public IDSet() { }
		public IDSet(IEnumerable<int> ids) : base(ids) { }
	}

	/// <summary>Property ids (id_prop) in order.</summary>
	public class PropertyIDList : List<int>
	{
		public void AddFrom(IEnumerable<int> ids) { if (ids != null) AddRange(ids); }
	}

	/// <summary>A set of GUID strings, compared without case.</summary>
	public class GUIDSet : IEnumerable<string>
	{
		protected readonly HashSet<string> set = new HashSet<string>(System.StringComparer.OrdinalIgnoreCase);

		public virtual void Add(string guid) { set.Add(guid); }
		public bool Contains(string guid) => guid != null && set.Contains(guid);
		public int Count => set.Count;
		public virtual void Clear() { set.Clear(); }
		public virtual IEnumerator<string> GetEnumerator() => set.GetEnumerator();
		IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
	}

	/// <summary>A GUID set that enumerates in the order the GUIDs were added.</summary>
	public class OrderedGuidSet : GUIDSet
	{
		private readonly List<string> order = new List<string>();

		public override void Add(string guid) { if (guid != null && set.Add(guid)) order.Add(guid); }
		public override void Clear() { set.Clear(); order.Clear(); }
		public override IEnumerator<string> GetEnumerator() => order.GetEnumerator();
	}

	/// <summary>A typed DataTable: its rows are TRow, made by newRow, and it enumerates them as TRow.</summary>
	public class TypedTable<TRow> : DataTable, IEnumerable<TRow> where TRow : DataRow
	{
		readonly Func<DataRowBuilder, TRow> newRow;

		protected TypedTable(Func<DataRowBuilder, TRow> newRow) { this.newRow = newRow; }

		public IEnumerator<TRow> GetEnumerator() => Rows.Cast<TRow>().GetEnumerator();
		IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
		protected override Type GetRowType() => typeof(TRow);
		protected override DataRow NewRowFromBuilder(DataRowBuilder builder) => newRow(builder);
	}
}
