using System;
using System.Security.Cryptography;
using System.Text;
using AlleVia.SMAP.Base.DB;

namespace AlleVia.SMAP.GUIDS
{
	/// <summary>The GUID service: gives properties their GUIDs.</summary>
	public static class DataGuide
	{
		/// <summary>GUIDs of custom properties.</summary>
		public static class dg
		{
			/// <summary>
			/// The GUID of a custom property name: that of the catalogue's property of this name, else one
			/// derived from the name alone, so a name always gets the same GUID.
			/// </summary>
			public static void AssignCustomGUID(string name, ref string guid)
			{
				name = (name ?? "").Trim();
				guid = BaseDB.Scalar("SELECT id_guid FROM properties WHERE name=@p0 ORDER BY id_prop LIMIT 1", name) as string ?? NameGuid(name);
			}
		}

		/// <summary>A name-based GUID (MD5, version 3) of the name; names compare without case, as in the catalogue.</summary>
		static string NameGuid(string name)
		{
			byte[] h;
			using (var md5 = MD5.Create()) h = md5.ComputeHash(Encoding.UTF8.GetBytes(name.ToUpperInvariant()));
			h[7] = (byte)((h[7] & 0x0F) | 0x30);
			h[8] = (byte)((h[8] & 0x3F) | 0x80);
			return new Guid(h).ToString("N");
		}
	}
}
