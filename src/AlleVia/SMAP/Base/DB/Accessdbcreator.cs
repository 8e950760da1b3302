namespace AlleVia.SMAP.Base.DB
{
	/// <summary>Creates Access catalogue files; the catalogue here is on the server, so it has nothing to do.</summary>
	public class Accessdbcreator
	{
	}
}
