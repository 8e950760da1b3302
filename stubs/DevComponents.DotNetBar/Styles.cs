// Stands in for the DevComponents DotNetBar UI kit: enums, event types, style objects and the style manager.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace DevComponents.DotNetBar
{
	public enum eDotNetBarStyle { StyleManagerControlled, Office2010, VS2005 }
	public enum eStyle { Office2010Silver, Metro, OfficeMobile2014 }
	public enum eCornerType { Inherit, Square }
	public enum eButtonColor { OrangeWithBackground, BlueWithBackground, Office2007WithBackground }
	public enum eButtonStyle { Default, ImageAndText }
	public enum eColorSchemePart { None, PanelBackground, PanelBorder, PanelText, ItemText, BarBackground, ItemPressedBackground, ItemPressedBackground2 }
	public enum eItemAlignment { Near, Far }
	public enum eBorderType { None, SingleLine }
	public enum eOrientation { Horizontal, Vertical }
	public enum eBarImageSize { Default, Medium }
	public enum eButtonImageListSelection { NotSet, Default, Medium }
	public enum eImagePosition { Left, Top }
	public enum ePopupSide { Default, Bottom }
	public enum eDockSide { None, Top, Document }
	public enum eSplitterStyle { Default, Office2007 }
	public enum eCheckBoxStyle { CheckBox, RadioButton }
	public enum eMenuVisibility { VisibleAlways }

	/// <summary>Keyboard shortcuts; each value is the WinForms key combination it stands for.</summary>
	public enum eShortcut
	{
		None = 0,
		F1 = Keys.F1, F3 = Keys.F3, F5 = Keys.F5,
		Del = Keys.Delete, ShiftDel = Keys.Shift | Keys.Delete,
		CtrlA = Keys.Control | Keys.A, CtrlD = Keys.Control | Keys.D, CtrlP = Keys.Control | Keys.P
	}

	public class CheckBoxChangeEventArgs : EventArgs { }
	public delegate void CheckBoxChangeEventHandler(object sender, CheckBoxChangeEventArgs e);

	public class PopupOpenEventArgs : EventArgs
	{
		public bool Cancel { get; set; }
	}
	public delegate void PopupOpenEventHandler(object sender, PopupOpenEventArgs e);

	/// <summary>A colour given directly or through a part of the colour scheme.</summary>
	public class ColorEx
	{
		public Color Color { get; set; } = Color.Empty;
		public eColorSchemePart ColorSchemePart { get; set; }
		/// <summary>The colour to paint with, or <paramref name="def"/> when none is set.</summary>
		public Color Resolve(Color def)
		{
			if (!Color.IsEmpty) return Color;
			switch (ColorSchemePart)
			{
				case eColorSchemePart.PanelBackground: case eColorSchemePart.BarBackground: return SystemColors.Control;
				case eColorSchemePart.PanelBorder: return SystemColors.ControlDark;
				case eColorSchemePart.PanelText: case eColorSchemePart.ItemText: return SystemColors.ControlText;
				case eColorSchemePart.ItemPressedBackground: case eColorSchemePart.ItemPressedBackground2: return SystemColors.Highlight;
				default: return def;
			}
		}
	}

	/// <summary>Look of a control or an item area (background, border, text placement).</summary>
	public class ElementStyle
	{
		public eCornerType CornerType { get; set; }
		public string Class { get; set; } = "";
		public int PaddingLeft { get; set; }
		public int PaddingTop { get; set; }
		public StringAlignment Alignment { get; set; }
		public ColorEx BackColor1 { get; } = new ColorEx();
		public ColorEx BorderColor { get; } = new ColorEx();
		public ColorEx ForeColor { get; } = new ColorEx();
		public eBorderType Border { get; set; }
		public int GradientAngle { get; set; }
	}

	/// <summary>Application-wide style choice; the stand-in keeps the system look.</summary>
	public class StyleManager : Component
	{
		public StyleManager() { }
		public StyleManager(IContainer container) { container?.Add(this); }
		public eStyle ManagerStyle { get; set; }
		public Metro.ColorTables.MetroColorGeneratorParameters MetroColorParameters { get; set; }
	}
}

namespace DevComponents.DotNetBar.Metro.ColorTables
{
	public struct MetroColorGeneratorParameters
	{
		public MetroColorGeneratorParameters(Color canvasColor, Color baseColor) { }
	}
}
