/*
 * Runs batch document generation and reports progress to listeners through events. GenerateCats
 * loads each category by key and walks its documents, while Generate walks one document array.
 * Only documents with status CHECKIN are generated; the others are just reported. After each
 * document, the AbortEnable handlers get m_abort by reference and may set it to stop the run.
 */
using System;


using AlleVia.SMAP.Base;

using AlleVia.SMAP.Document;

using AlleVia.SMAP.Utilities.Importing;

namespace AlleVia.SMAP.DBAdmin.Generating
{
	/// <summary>
	/// Visualization needed for Generating docs
	/// </summary>
	internal class GeneratorVis : I_MainSubProcess
	{
		#region Members
		/// <summary>
		/// Set only by AbortEnable handlers through the ref argument; once it is true, the loops
		/// stop at their next check.
		/// </summary>
		bool m_abort;
		#endregion
		#region Events
		public event AbortEnableEventHandler			AbortEnable;
		public event ErrorOccurredEventHandler			ErrorOccurred;
		public event MainCountChangeEventHandler		MainCountChange;
		public event MainItemChangeEventHandler			MainItemChange;
		public event SubCountChangeEventHandler			SubCountChange;
		public event SubItemChangeEventHandler			SubItemChange;
		public event SubItemTextChangeEventHandler		SubItemTextChange;
		#endregion // events
		#region Methods
		public void GenerateCats(CatListID iCats)
		{
			// x = category counter 
			// y = document counter in x
			StdDocument fname	= null;
			Category fCat		= null;
			int x				= 1;
			int y;

			System.Threading.Thread.Sleep(150);
			SubCountChange?.Invoke(0);
			// The main count is the number of categories, and each category's document count
			// becomes the sub count; both item indexes start at 1.
			MainCountChange?.Invoke(iCats.Count);

			// search all categories
			foreach (int key in iCats)
			{
				fCat		= new Category();
				fCat.DB_Load(key);
				y			= 1;
				MainItemChange?.Invoke(fCat.Specification, x);
				SubCountChange?.Invoke(fCat.Count);
				foreach (System.Collections.DictionaryEntry fdoc in fCat)
				{
					fname	= (StdDocument)fdoc.Value;
					SubItemChange?.Invoke(fname.PartName, y);
					if(fname.StatusID == STATUS.CHECKIN)
					{
						fname.Generate(new AlleVia.SMAP.Base.LogMan(), false, null, false);
					}
					AbortEnable?.Invoke(ref m_abort);
					// This break leaves only the document loop; the check after disposal then ends
					// the category loop.
					if(m_abort) break;
					y++;
				} // for each doc of cat
				x++;
				// A failure while disposing a category is ignored, so the run goes on with the
				// next key.
				try
				{
					fCat.Dispose();
				}
				catch
				{
				}
				fCat	= null;
				AbortEnable?.Invoke(ref m_abort);
				if(m_abort) break;
			} // for each cat
			
			fname	= null;
		} // end method

		public void Generate(DBDocArray Docs)
		{
			// x = document counter in category
			StdDocument fname	= null;
			System.Threading.Thread.Sleep(150);
			int x				= 1;
			MainCountChange?.Invoke(Docs.Count);
			foreach (System.Collections.DictionaryEntry doc in Docs)
			{
				fname	= (StdDocument)doc.Value;
				MainItemChange?.Invoke(fname.PartName, x);
				if(fname.StatusID == STATUS.CHECKIN)
				{
					fname.Generate(new AlleVia.SMAP.Base.LogMan(), false, null, false);
				}

				AbortEnable?.Invoke(ref m_abort);
				// Returning here ends the run right after the current document.
				if(m_abort) return;
				x++;

			} // for each doc
		} // end method
		#endregion
	} // end class
}
