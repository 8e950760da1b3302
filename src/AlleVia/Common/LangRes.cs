using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

namespace AlleVia.Common
{
	/// <summary>
	/// Designer component that records which components of a form or control are localized;
	/// LRS.Load gives them their texts (in EndInit when CallInEndInit is set).
	/// </summary>
	public class LangRes : Component, ISupportInitialize
	{
		readonly Dictionary<object, LRSOption> items = new Dictionary<object, LRSOption>();

		public LangRes() { }

		public LangRes(IContainer container) { container?.Add(this); }

		public string ControlClass { get; set; }

		public string Namespace { get; set; }

		public Control Parent { get; set; }

		public bool CallInEndInit { get; set; }

		internal IEnumerable<KeyValuePair<object, LRSOption>> Items => items;

		public void SetLRSable(object component, LRSOption option)
		{
			if (component != null)
				items[component] = option;
		}

		public void BeginInit() { }

		public void EndInit()
		{
			if (CallInEndInit)
				Singleton<LRS>.Instance.Load(this);
		}
	}
}
