// Stands in for the DevComponents DotNetBar UI kit: the single controls (buttons, labels, check boxes, text boxes,
// list views, splitters, forms) as thin WinForms subclasses.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace DevComponents.DotNetBar
{
	public class PopupItemControl : Button
	{
		public eDotNetBarStyle Style { get; set; }
	}

	public class ButtonX : PopupItemControl
	{
		/// <summary>
		/// ColorTable and ImageTextSpacing are only stored and the plain Button look stays, unlike
		/// DotNetBar's ButtonX, which paints by them.
		/// </summary>
		public eButtonColor ColorTable { get; set; }
		public int ImageTextSpacing { get; set; }
	}

	public class LabelX : Label
	{
		StringAlignment lineAlignment = StringAlignment.Center;
		public LabelX() { TextAlign = ContentAlignment.MiddleLeft; }
		public ElementStyle BackgroundStyle { get; } = new ElementStyle();
		public eDotNetBarStyle Style { get; set; }
		public bool WordWrap { get; set; }
		/// <summary>Vertical placement of the text.</summary>
		public StringAlignment TextLineAlignment
		{
			get => lineAlignment;
			set
			{
				lineAlignment = value;
				// Setting this also pins the text to the left, unlike DotNetBar's LabelX, where
				// the horizontal text alignment is kept apart from it.
				TextAlign = value == StringAlignment.Near ? ContentAlignment.TopLeft : value == StringAlignment.Far ? ContentAlignment.BottomLeft : ContentAlignment.MiddleLeft;
			}
		}
	}

	/// <summary>A splitter that can also collapse or expand the control next to it.</summary>
	public class ExpandableSplitter : Splitter
	{
		public bool Expandable { get; set; }
		public Control ExpandableControl { get; set; }
		public bool ExpandActionClick { get; set; }
		public bool ExpandActionDoubleClick { get; set; }
		public eSplitterStyle Style { get; set; }
		/// <summary>
		/// The colour and scheme-part properties are only stored and the splitter paints as a plain
		/// Splitter, unlike DotNetBar's, which draws its grip and expand button in them.
		/// </summary>
		public Color BackColor2 { get; set; }
		public eColorSchemePart BackColorSchemePart { get; set; }
		public eColorSchemePart BackColor2SchemePart { get; set; }
		public Color ExpandFillColor { get; set; }
		public eColorSchemePart ExpandFillColorSchemePart { get; set; }
		public Color ExpandLineColor { get; set; }
		public eColorSchemePart ExpandLineColorSchemePart { get; set; }
		public Color GripDarkColor { get; set; }
		public eColorSchemePart GripDarkColorSchemePart { get; set; }
		public Color GripLightColor { get; set; }
		public eColorSchemePart GripLightColorSchemePart { get; set; }
		public Color HotBackColor { get; set; }
		public Color HotBackColor2 { get; set; }
		public eColorSchemePart HotBackColorSchemePart { get; set; }
		public eColorSchemePart HotBackColor2SchemePart { get; set; }
		public Color HotExpandFillColor { get; set; }
		public eColorSchemePart HotExpandFillColorSchemePart { get; set; }
		public Color HotExpandLineColor { get; set; }
		public eColorSchemePart HotExpandLineColorSchemePart { get; set; }
		public Color HotGripDarkColor { get; set; }
		public eColorSchemePart HotGripDarkColorSchemePart { get; set; }
		public Color HotGripLightColor { get; set; }
		public eColorSchemePart HotGripLightColorSchemePart { get; set; }

		protected override void OnClick(EventArgs e) { base.OnClick(e); if (ExpandActionClick) Toggle(); }
		protected override void OnDoubleClick(EventArgs e) { base.OnDoubleClick(e); if (ExpandActionDoubleClick) Toggle(); }
		void Toggle() { if (Expandable && ExpandableControl != null) ExpandableControl.Visible = !ExpandableControl.Visible; }
	}

	public class Office2007Form : Form { }
	public class Office2007RibbonForm : Office2007Form { }
}

namespace DevComponents.DotNetBar.Controls
{
	/// <summary>A check box; with CheckBoxStyle RadioButton it acts and looks as a radio button among its siblings.</summary>
	public class CheckBoxX : CheckBox
	{
		eCheckBoxStyle style;
		public eCheckBoxStyle CheckBoxStyle { get => style; set { style = value; AutoCheck = value != eCheckBoxStyle.RadioButton; Invalidate(); } }
		public object CheckValue { get; set; } = "Y";
		public object CheckValueUnchecked { get; set; } = "N";
		public ElementStyle BackgroundStyle { get; } = new ElementStyle();
		public eDotNetBarStyle Style { get; set; }
		public bool FocusCuesEnabled { get; set; } = true;

		protected override void OnClick(EventArgs e)
		{
			if (style == eCheckBoxStyle.RadioButton) Checked = true;
			base.OnClick(e);
		}
		protected override void OnCheckedChanged(EventArgs e)
		{
			if (style == eCheckBoxStyle.RadioButton && Checked && Parent != null)
				foreach (Control c in Parent.Controls)
					if (c != this && c is CheckBoxX x && x.style == eCheckBoxStyle.RadioButton) x.Checked = false;
			base.OnCheckedChanged(e);
		}
		protected override void OnPaint(PaintEventArgs e)
		{
			if (style != eCheckBoxStyle.RadioButton) { base.OnPaint(e); return; }
			int y = (Height - 13) / 2;
			ControlPaint.DrawRadioButton(e.Graphics, 0, y, 13, 13, (Checked ? ButtonState.Checked : ButtonState.Normal) | (Enabled ? 0 : ButtonState.Inactive));
			TextRenderer.DrawText(e.Graphics, Text, Font, new Rectangle(17, 0, Width - 17, Height), Enabled ? ForeColor : SystemColors.GrayText,
				TextFormatFlags.VerticalCenter | TextFormatFlags.Left);
		}
	}

	public class TextBoxX : TextBox
	{
		public ElementStyle Border { get; } = new ElementStyle();
		public Color DisabledBackColor { get; set; }
		public bool PreventEnterBeep { get; set; }
	}

	public class ListViewEx : ListView
	{
		public ElementStyle Border { get; } = new ElementStyle();
		public Color DisabledBackColor { get; set; }
	}
}
