using AlleVia.SMAP.Document;

namespace AlleVia.SMAP.DBAdmin
{
	/// <summary>A page of the main window: its part grid and the part it selects.</summary>
	internal interface I_AdminPage
	{
		base_DocsCtr Grid { get; }
		event DocumentSelectedEventHandler DocumentSelected;
	}

	internal delegate void ReloadCountsRequiredEventHandler();
	internal delegate void CountTextChangedEventHandler(int cats, int parts);
	internal delegate void TimeTextChangedEventHandler(double seconds);
	internal delegate void CategorySelectedEventHandler(CatNode cat, bool isEnd);
	internal delegate void DocumentSelectedEventHandler(DocFuncOptions options, DBDocument doc);
	internal delegate void TotalCategoriesChangedEventHandler();

	/// <summary>A step of the upgrade wizard; CollectData writes its choices into the shared context.</summary>
	internal interface IUpgradeCommandStep
	{
		void CollectData();
	}

	/// <summary>The wizard step that does the work: Process starts it, Abort stops it, ProcessFinished tells it ended.</summary>
	internal interface IUpgradeCommandProcessStep : IUpgradeCommandStep
	{
		void Process();
		void Abort();
		event System.EventHandler ProcessFinished;
	}
}
