using System.Collections.Generic;

namespace AlleVia.Common.Extensions
{
	public static class DictionaryExtensions
	{
		/// <summary>The value stored under the key, or the type's default when there is none.</summary>
		public static TV Acquire<TK, TV>(this IDictionary<TK, TV> dict, TK key)
		{
			return dict.TryGetValue(key, out TV v) ? v : default(TV);
		}
	}
}
