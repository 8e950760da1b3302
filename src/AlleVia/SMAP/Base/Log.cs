using System;
using System.Collections.Generic;
using System.IO;
using System.Net;

namespace AlleVia.SMAP.Base
{
	/// <summary>
	/// Log levels, from the fewest entries to the most. A logger registered for a level receives the
	/// entries of that level and of every level above it in this list.
	/// </summary>
	public enum LogEvent
	{
		LV_ERRORS,
		LV_INFO_REGISTER_STD_END,
		entryAddedToDB,
	}

	/// <summary>A receiver of log entries (see <see cref="Log"/>).</summary>
	public abstract class LogReceiver
	{
		public LogEvent Level { get; private set; }

		/// <summary>Starts receiving the entries up to level.</summary>
		public void Register(LogEvent level)
		{
			Level = level;
			Log.Attach(this);
		}

		public void DeRegister() { Log.Detach(this); }

		protected internal abstract void Write(LogEvent ev, string file, string message);
	}

	/// <summary>The logging hub: sends each entry to every registered logger whose level covers it.</summary>
	public static class Log
	{
		static readonly List<LogReceiver> receivers = new List<LogReceiver>();

		internal static void Attach(LogReceiver r) { lock (receivers) if (!receivers.Contains(r)) receivers.Add(r); }
		internal static void Detach(LogReceiver r) { lock (receivers) receivers.Remove(r); }

		public static void Add(LogEvent ev, string file, string message)
		{
			LogReceiver[] rs;
			lock (receivers) rs = receivers.ToArray();
			foreach (LogReceiver r in rs)
				if (ev <= r.Level) r.Write(ev, file ?? "", message ?? "");
		}

		/// <summary>An information line (end-of-job level).</summary>
		public static void LogInformation(string message, string file) { Add(LogEvent.LV_INFO_REGISTER_STD_END, file, message); }
	}

	public class LogMan
	{
		/// <summary>The application name shown in messages and logs.</summary>
		public static string strApp => Branding.AppName;

		public static string strNow() => DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss");
	}

	/// <summary>Writes the entries it receives to a text file, one tab-separated line each (time, file, message).</summary>
	public class XLog_Logger : LogReceiver
	{
		StreamWriter writer;

		public XLog_Logger(string path, string app)
		{
			writer = new StreamWriter(path, true) { AutoFlush = true };
			writer.WriteLine(LogMan.strNow() + "\t" + app);
		}

		protected internal override void Write(LogEvent ev, string file, string message)
		{
			lock (this) writer?.WriteLine(LogMan.strNow() + "\t" + file + "\t" + message);
		}

		public void Close()
		{
			DeRegister();
			lock (this) { writer?.Dispose(); writer = null; }
		}
	}

	/// <summary>Collects the entries it receives; Entries holds "file\tmessage" by entry number.</summary>
	public class StringLogger : LogReceiver
	{
		public Dictionary<string, string> Entries { get; } = new Dictionary<string, string>();

		public int Count { get { lock (Entries) return Entries.Count; } }

		protected internal override void Write(LogEvent ev, string file, string message)
		{
			lock (Entries) Entries.Add(Entries.Count.ToString(), file + "\t" + message);
		}
	}

	/// <summary>A log file written directly (not through the hub).</summary>
	public abstract class xLog : IDisposable
	{
		protected StreamWriter writer;

		protected xLog(string path) { writer = new StreamWriter(path, true) { AutoFlush = true }; }

		public abstract void Log(string text);

		/// <summary>An entry about a file; error marks it as an error.</summary>
		public abstract void Log(string file, string message, bool error);

		public virtual void Dispose() { writer?.Dispose(); writer = null; }
	}

	public class TXTLog : xLog
	{
		public TXTLog(string path) : base(path) { }

		public override void Log(string text) { writer.WriteLine(text); }

		public override void Log(string file, string message, bool error) { writer.WriteLine((error ? "ERROR\t" : "") + file + "\t" + message); }
	}

	/// <summary>An HTML log: a heading, then a table with one row per file entry.</summary>
	public class HTMLLogger : xLog
	{
		bool inTable;

		public HTMLLogger(string path, string header) : base(path)
		{
			writer.WriteLine("<html><head><meta charset=\"utf-8\"><title>" + WebUtility.HtmlEncode(header) + "</title></head><body>");
			writer.WriteLine("<h3>" + WebUtility.HtmlEncode(header) + "</h3>");
		}

		public override void Log(string text)
		{
			EndTable();
			writer.WriteLine("<p>" + WebUtility.HtmlEncode(text) + "</p>");
		}

		public override void Log(string file, string message, bool error)
		{
			if (!inTable) { writer.WriteLine("<table border=\"1\">"); inTable = true; }
			writer.WriteLine("<tr" + (error ? " style=\"color:red\"" : "") + "><td>" + WebUtility.HtmlEncode(file) + "</td><td>" + WebUtility.HtmlEncode(message) + "</td></tr>");
		}

		void EndTable()
		{
			if (inTable) { writer.WriteLine("</table>"); inTable = false; }
		}

		public override void Dispose()
		{
			if (writer != null) { EndTable(); writer.WriteLine("</body></html>"); }
			base.Dispose();
		}
	}
}
