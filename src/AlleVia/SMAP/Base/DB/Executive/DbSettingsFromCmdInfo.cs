namespace AlleVia.SMAP.Base.DB.Executive
{
	/// <summary>Server and database given with /srv and /db (or in a silent-mode file); they win over the settings.</summary>
	public static class DbSettingsFromCmdInfo
	{
		public static bool dbSettingsFromCmd;
		public static string cmdDBName;
		public static string cmdServer;
	}
}
