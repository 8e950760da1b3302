namespace AlleVia.Common.UserInterfaces.Controls
{
	/// <summary>Where a form's help is: the help file and the topic keyword.</summary>
	public class HelpSettings
	{
		public HelpSettings(string helpFile, string keyword)
		{
			HelpFile = helpFile;
			Keyword = keyword;
		}

		public string HelpFile { get; }

		public string Keyword { get; }
	}
}
