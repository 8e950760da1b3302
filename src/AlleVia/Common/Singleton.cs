using System;

namespace AlleVia.Common
{
	/// <summary>One shared instance of T, created on first use.</summary>
	public class Singleton<T> where T : class, new()
	{
		static readonly Lazy<T> instance = new Lazy<T>(() => new T());

		public static T Instance => instance.Value;
	}
}
