// Stands in for the small ComponentOne pieces the program names besides the grid: the control border enum of
// C1.Win.C1FlexGrid.Util.BaseControls, the grid language of C1.Util.Localization, C1.Win.C1Command
// (C1Command, LookAndFeelEnum).
namespace C1.Win.C1FlexGrid.Util.BaseControls
{
	public enum BorderStyleEnum { FixedSingle, Flat, Light3D }
}

namespace C1.Util.Localization
{
	/// <summary>Language of the grid's own texts; this stand-in has none, so the value is only kept.</summary>
	public enum Language { ENGLISH }
}

namespace C1.Win.C1Command
{
	public enum LookAndFeelEnum { Classic }

	/// <summary>Only declared as a field type by the program.</summary>
	public class C1Command : System.ComponentModel.Component { }
}
