using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Data;
using System.Linq;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Base.DB;

namespace AlleVia.SMAP.Document
{
	public interface I_SMAPDocArray
	{
		bool Contains(int id);
		object this[int id] { get; }
	}

	public interface I_DocEnumerable
	{
		object this[int id] { get; }
	}

	/// <summary>Holds back change events between EventRememberStart and EventRememberEnd.</summary>
	public interface I_EventMemory
	{
		void EventRememberStart();
		void EventRememberEnd();
	}

	/// <summary>An ordered set of documents, enumerated as DictionaryEntry (key = id, value = document).</summary>
	public abstract class DocArray : IEnumerable
	{
		// keys are boxed ints: OrderedDictionary[int] would index by position
		protected readonly OrderedDictionary items = new OrderedDictionary();

		public int Count => items.Count;

		public IEnumerator GetEnumerator() => items.GetEnumerator();
	}

	/// <summary>
	/// Documents of the catalogue keyed by id_doc; a document that has no id yet gets a temporary key
	/// -2, -3, ... DataChanged tells the reports that the content changed; between EventRememberStart
	/// and EventRememberEnd the changes are collected and told once at the end.
	/// </summary>
	public class DBDocArray : DocArray, I_SMAPDocArray, I_DocEnumerable, I_EventMemory
	{
		int nextTemp = -2, remember;
		bool pending;

		public event EventHandler DataChanged;

		public DBDocArray() { }

		/// <summary>Handed to the constructor of each new document (which does not use it); never set.</summary>
		public I_PropArray Properties { get; set; }

		/// <summary>Creates a document of this array's kind and adds it.</summary>
		public virtual I_Document getNew()
		{
			var d = NewDoc();
			InnerAdd(d);
			return d;
		}

		protected virtual DBDocument NewDoc() => new StdDocument(Properties);

		public IDictionary DocbyID => items;

		public DBDocument this[int id] => items[(object)id] as DBDocument;
		object I_SMAPDocArray.this[int id] => this[id];
		object I_DocEnumerable.this[int id] => this[id];

		/// <summary>Adds without telling listeners; a document already held under its id is replaced.</summary>
		public void InnerAdd(I_Document doc)
		{
			int id = (doc as DBDocument)?.ID ?? 0;
			if (id <= 0)
			{
				foreach (DictionaryEntry e in items)
					if (ReferenceEquals(e.Value, doc)) return;
				if (items.Count == 0) nextTemp = -2;
				id = nextTemp--;
			}
			items[(object)id] = doc;
		}

		public void Add(I_Document doc)
		{
			InnerAdd(doc);
			onDataChange(EventArgs.Empty);
		}

		public bool Contains(int id) => items.Contains(id);

		public bool Contains(string path) => items.Values.Cast<I_Document>().Any(d => SamePath(d.FilePath, path));

		public void Delete(string path)
		{
			foreach (var k in items.Cast<DictionaryEntry>().Where(e => SamePath(((I_Document)e.Value).FilePath, path)).Select(e => e.Key).ToList())
				items.Remove(k);
			onDataChange(EventArgs.Empty);
		}

		public virtual void Clear()
		{
			items.Clear();
			onDataChange(EventArgs.Empty);
		}

		/// <summary>The document under this id (or temporary key), null when there is none.</summary>
		public DBDocument GetISmapDoc(int id) => this[id];

		static bool SamePath(string a, string b) => a != null && b != null && string.Equals(a, b, StringComparison.OrdinalIgnoreCase);

		public void onDataChange(EventArgs e)
		{
			if (remember > 0) pending = true;
			else DataChanged?.Invoke(this, e);
		}

		public void EventRememberStart() { remember++; }

		public void EventRememberEnd()
		{
			if (remember > 0 && --remember == 0 && pending)
			{
				pending = false;
				DataChanged?.Invoke(this, EventArgs.Empty);
			}
		}

		/// <summary>Reloads the documents from the catalogue (those no longer there are dropped) and tells listeners.</summary>
		public virtual void onFilterChanged()
		{
			var ids = items.Keys.Cast<int>().Where(i => i > 0).ToList();
			var temp = items.Cast<DictionaryEntry>().Where(e => (int)e.Key <= 0).ToList();
			items.Clear();
			if (ids.Count > 0)
				Load("FIND_IN_SET(id_doc, @p0)", string.Join(",", ids));
			foreach (var e in temp) items[e.Key] = e.Value;
			onDataChange(EventArgs.Empty);
		}

		/// <summary>Adds the documents of the catalogue that meet the condition, with their property values.</summary>
		protected void Load(string where, params object[] args)
		{
			var docs = new List<StdDocument>();
			foreach (DataRow r in BaseDB.Select("SELECT * FROM documents WHERE " + where + " ORDER BY partname, id_doc", args).Rows)
			{
				var d = NewDoc();
				d.Fill(r);
				items[(object)d.ID] = d;
				if (d is StdDocument sd) docs.Add(sd);
			}
			if (docs.Count > 0)
				DocProperties.LoadValues(docs, "d.id_doc IN (SELECT id_doc FROM documents WHERE " + where + ")", args);
		}
	}

	/// <summary>A document filter in disjunctive normal form: a document is taken when one of the terms holds.</summary>
	public class MultiDocFilter
	{
		public List<DocDNFTerm> DocFilter { get; } = new List<DocDNFTerm>();

		public void Clear() { DocFilter.Clear(); }

		internal string ToSql(List<object> args) => string.Join(" OR ", DocFilter.Select(t => t.ToSql(args)));
	}

	/// <summary>The documents of the catalogue that meet Filter, loaded on onFilterChanged.</summary>
	public class MultiDocArray : DBDocArray, I_EventMemory, I_SMAPDocArray, IDisposable
	{
		public MultiDocFilter Filter { get; } = new MultiDocFilter();

		public MultiDocArray() { }

		public override void onFilterChanged()
		{
			items.Clear();
			var args = new List<object>();
			if (Filter.DocFilter.Count > 0)
				Load("(" + Filter.ToSql(args) + ")", args.ToArray());
			onDataChange(EventArgs.Empty);
		}

		public void Dispose() { items.Clear(); }
	}

	/// <summary>Pages through a document array: onFilterChanged reloads it and shows StartPage.</summary>
	public class Pager
	{
		readonly DBDocArray docs;

		public Pager(DBDocArray docs) { this.docs = docs; }

		public int StartPage { get; set; }
		public int Page { get; set; }

		public void onFilterChanged()
		{
			Page = StartPage;
			docs.onFilterChanged();
		}
	}
}
