using AlleVia.SMAP.Base;

namespace AlleVia.SMAP.Utilities.Importing
{
	public delegate void AbortEnableEventHandler(ref bool abort);
	public delegate void ErrorOccurredEventHandler(string file, string message);
	public delegate void MainCountChangeEventHandler(int count);
	public delegate void MainItemChangeEventHandler(string item, int index);
	public delegate void SubCountChangeEventHandler(int count);
	public delegate void SubItemChangeEventHandler(string item, int index);
	public delegate void SubItemTextChangeEventHandler(string text);

	/// <summary>A long job that reports a main progress (items) and a sub progress, and asks whether to stop.</summary>
	public interface I_MainSubProcess
	{
		event AbortEnableEventHandler AbortEnable;
		event ErrorOccurredEventHandler ErrorOccurred;
		event MainCountChangeEventHandler MainCountChange;
		event MainItemChangeEventHandler MainItemChange;
		event SubCountChangeEventHandler SubCountChange;
		event SubItemChangeEventHandler SubItemChange;
		event SubItemTextChangeEventHandler SubItemTextChange;
	}

	/// <summary>The events of <see cref="I_MainSubProcess"/> with the helpers that raise them.</summary>
	public abstract class MainSubProcess : I_MainSubProcess
	{
		public event AbortEnableEventHandler AbortEnable;
		public event ErrorOccurredEventHandler ErrorOccurred;
		public event MainCountChangeEventHandler MainCountChange;
		public event MainItemChangeEventHandler MainItemChange;
		public event SubCountChangeEventHandler SubCountChange;
		public event SubItemChangeEventHandler SubItemChange;
		public event SubItemTextChangeEventHandler SubItemTextChange;

		internal void Start(int count)
		{
			SubCountChange?.Invoke(0);
			MainCountChange?.Invoke(count);
		}

		/// <summary>Announces item index (1-based); true when the job is to stop.</summary>
		internal bool Step(string item, int index)
		{
			MainItemChange?.Invoke(item, index);
			bool abort = false;
			AbortEnable?.Invoke(ref abort);
			return abort;
		}

		internal void SubStep(string text, int count)
		{
			SubCountChange?.Invoke(count);
			SubItemTextChange?.Invoke(text);
			if (count > 0) SubItemChange?.Invoke(text, count);
		}

		/// <summary>Logs an error (LV_ERRORS) and reports it.</summary>
		internal void Error(string file, string message)
		{
			Log.Add(LogEvent.LV_ERRORS, file, message);
			ErrorOccurred?.Invoke(file, message);
		}
	}

	/// <summary>
	/// How files are registered. The folder rows of "Add parts" are stored with these values: standard
	/// folders as AddLink, which is the value the dialog lists (IM_IMPORT_ONLY), the working folder as
	/// MoveLink. STRUCT registers standard parts, SAVED (CADENAS) user documents; 0 imports nothing.
	/// </summary>
	public enum ImportMode
	{
		IM_IMPORT_ONLY = 0,
		AddLink = IM_IMPORT_ONLY,
		MoveLink = 1,
		STRUCT = 2,
		SAVED = 3,
		CADENAS = 4,
	}
}
