// Stands in for the DevComponents DotNetBar UI kit: the controls that host items (Bar, RibbonBar, RibbonPanel,
// RibbonControl, ContextMenuBar) built on WinForms ToolStrips, plus the keyboard shortcuts of items.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace DevComponents.DotNetBar
{
	/// <summary>Something that shows a collection of items.</summary>
	internal interface IItemHost
	{
		void RebuildItems();
		IEnumerable<BaseItem> HostedItems { get; }
	}

	internal static class ItemViews
	{
		internal static ToolStrip NewStrip() => new ToolStrip { GripStyle = ToolStripGripStyle.Hidden, Dock = DockStyle.Fill, AutoSize = false, CanOverflow = true };

		/// <summary>Fills a ToolStrip collection with the views of the items.</summary>
		internal static void Fill(ToolStripItemCollection coll, IEnumerable<BaseItem> items, bool inMenu)
		{
			coll.Clear();
			foreach (var i in items)
			{
				if (i.BeginGroup && coll.Count > 0) coll.Add(new ToolStripSeparator());
				coll.Add(i.GetView(inMenu));
			}
		}

		/// <summary>Fills the strip with the views of the items, in a row or (vertical) a column.</summary>
		internal static void Stack(ToolStrip strip, eOrientation orientation, IEnumerable<BaseItem> items)
		{
			strip.LayoutStyle = orientation == eOrientation.Vertical ? ToolStripLayoutStyle.VerticalStackWithOverflow : ToolStripLayoutStyle.HorizontalStackWithOverflow;
			Fill(strip.Items, items, false);
		}

		/// <summary>Shows the sub-items of <paramref name="item"/> when the view opens, unless PopupOpen cancels.</summary>
		internal static void HookDropDown(ToolStripDropDownItem view, PopupItem item)
		{
			Fill(view.DropDownItems, item.SubItems, true);
			view.DropDown.Opening += (s, e) => Open(e, view.DropDownItems, item);
		}
		internal static void Open(CancelEventArgs e, ToolStripItemCollection coll, BaseItem item)
		{
			if (item is PopupItem p && !p.RaisePopupOpen()) { e.Cancel = true; return; }
			Fill(coll, item.SubItems, true);
			e.Cancel = coll.Count == 0;
		}

		/// <summary>Once the host is on a form, the form's keys fire the items' shortcuts (one handler per form).</summary>
		internal static void HookShortcuts(Control host)
		{
			host.HandleCreated += (s, e) =>
			{
				var f = host.FindForm();
				if (f == null) return;
				f.KeyPreview = true;
				f.KeyDown -= OnKeyDown;
				f.KeyDown += OnKeyDown;
			};
		}
		static void OnKeyDown(object sender, KeyEventArgs e)
		{
			if (e.KeyData == Keys.None) return;
			var item = Find((Control)sender, (eShortcut)e.KeyData);
			if (item == null) return;
			e.Handled = e.SuppressKeyPress = true;
			item.RaiseClick();
		}
		static BaseItem Find(Control c, eShortcut k)
		{
			if (c is IItemHost h)
				foreach (var i in h.HostedItems) { var f = Find(i, k); if (f != null) return f; }
			foreach (Control ch in c.Controls) { var f = Find(ch, k); if (f != null) return f; }
			return null;
		}
		static BaseItem Find(BaseItem i, eShortcut k)
		{
			if (i.Enabled && (i.Shortcuts.Contains(k) || i.Command != null && i.Command.Shortcut == k)) return i;
			foreach (var s in i.SubItems) { var f = Find(s, k); if (f != null) return f; }
			return null;
		}
	}

	/// <summary>A tool bar or status bar showing its items in one row.</summary>
	public class Bar : Control, ISupportInitialize, IItemHost
	{
		internal readonly ToolStrip Strip = ItemViews.NewStrip();
		public Bar() { SetStyle(ControlStyles.SupportsTransparentBackColor, true); Items = new SubItemsCollection(this); Controls.Add(Strip); ItemViews.HookShortcuts(this); }

		public SubItemsCollection Items { get; }
		/// <summary>
		/// AntiAlias, RoundCorners and Style are only stored here and leave the strip's look
		/// unchanged, unlike DotNetBar's Bar, which paints by them.
		/// </summary>
		public bool AntiAlias { get; set; }
		public bool IsMaximized { get; set; }
		public bool Stretch { get; set; }
		public bool RoundCorners { get; set; }
		public eDockSide DockSide { get; set; }
		public eDotNetBarStyle Style { get; set; }
		public int PaddingTop { get => Strip.Padding.Top; set => Strip.Padding = new Padding(Strip.Padding.Left, value, Strip.Padding.Right, Strip.Padding.Bottom); }
		public int PaddingBottom { get => Strip.Padding.Bottom; set => Strip.Padding = new Padding(Strip.Padding.Left, Strip.Padding.Top, Strip.Padding.Right, value); }

		public void BeginInit() { }
		public void EndInit() { }
		internal virtual void RebuildItems() => ItemViews.Fill(Strip.Items, Items, false);
		void IItemHost.RebuildItems() => RebuildItems();
		IEnumerable<BaseItem> IItemHost.HostedItems => Items;
	}

	/// <summary>A group of items on a ribbon panel, with its title underneath.</summary>
	public class RibbonBar : Control, IItemHost
	{
		readonly ToolStrip strip = ItemViews.NewStrip();
		readonly Label title = new Label { Dock = DockStyle.Bottom, Height = 16, TextAlign = ContentAlignment.MiddleCenter, ForeColor = SystemColors.GrayText };
		public RibbonBar()
		{
			Items = new SubItemsCollection(this);
			strip.RenderMode = ToolStripRenderMode.System;
			Controls.Add(strip);
			Controls.Add(title);
			Padding = new Padding(0, 0, 1, 0);
			ItemViews.HookShortcuts(this);
		}

		public SubItemsCollection Items { get; }
		eOrientation orientation;
		// set after the items: lays them out again (a vertical bar stacks its label and box)
		public eOrientation LayoutOrientation { get => orientation; set { orientation = value; ((IItemHost)this).RebuildItems(); } }
		/// <summary>
		/// ImageSize, AutoOverflowEnabled, Style and the background and title styles are only
		/// stored here, whereas DotNetBar's RibbonBar sizes and draws its items and title by them.
		/// </summary>
		public eBarImageSize ImageSize { get; set; }
		public bool AutoOverflowEnabled { get; set; }
		public bool ContainerControlProcessDialogKey { get; set; }
		public bool DragDropSupport { get; set; }
		public string LicenseKey { get; set; }
		public eDotNetBarStyle Style { get; set; }
		public ElementStyle BackgroundStyle { get; } = new ElementStyle();
		public ElementStyle BackgroundMouseOverStyle { get; } = new ElementStyle();
		public ElementStyle TitleStyle { get; } = new ElementStyle();
		public ElementStyle TitleStyleMouseOver { get; } = new ElementStyle();

		protected override void OnTextChanged(EventArgs e) { base.OnTextChanged(e); title.Text = Text; }
		protected override void OnPaint(PaintEventArgs e)
		{
			base.OnPaint(e);
			e.Graphics.DrawLine(SystemPens.ControlDark, Width - 1, 2, Width - 1, Height - 3);
		}
		void IItemHost.RebuildItems() => ItemViews.Stack(strip, LayoutOrientation, Items);
		IEnumerable<BaseItem> IItemHost.HostedItems => Items;
	}

	/// <summary>Looks of a panel-like control.</summary>
	public class PanelEx : Panel
	{
		public PanelEx() { SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer, true); }
		public Color CanvasColor { get; set; }
		public eDotNetBarStyle ColorSchemeStyle { get; set; }
		public Color DisabledBackColor { get; set; }
		public ElementStyle Style { get; } = new ElementStyle();
		[Browsable(true)]
		public override string Text { get => base.Text; set { base.Text = value; Invalidate(); } }

		/// <summary>
		/// Only Style.BackColor1 is painted here, as a solid fill, whereas DotNetBar's PanelEx can
		/// also draw a gradient towards a second colour and uses DisabledBackColor for a disabled
		/// panel.
		/// </summary>
		protected override void OnPaintBackground(PaintEventArgs e)
		{
			base.OnPaintBackground(e);
			var back = Style.BackColor1.Resolve(BackColor);
			if (back != BackColor && back.A > 0) using (var b = new SolidBrush(back)) e.Graphics.FillRectangle(b, ClientRectangle);
		}
		protected override void OnPaint(PaintEventArgs e)
		{
			base.OnPaint(e);
			// Any border type other than None gives the same one-pixel solid line here, whereas
			// DotNetBar's PanelEx draws each border type and width as set.
			if (Style.Border != eBorderType.None)
				ControlPaint.DrawBorder(e.Graphics, ClientRectangle, Style.BorderColor.Resolve(SystemColors.ControlDark), ButtonBorderStyle.Solid);
			if (string.IsNullOrEmpty(Text)) return;
			var f = TextFormatFlags.VerticalCenter | TextFormatFlags.WordBreak |
				(Style.Alignment == StringAlignment.Center ? TextFormatFlags.HorizontalCenter : Style.Alignment == StringAlignment.Far ? TextFormatFlags.Right : TextFormatFlags.Left);
			TextRenderer.DrawText(e.Graphics, Text, Font, ClientRectangle, Style.ForeColor.Resolve(ForeColor), f);
		}
	}

	/// <summary>The page of a ribbon tab; holds the RibbonBars.</summary>
	public class RibbonPanel : PanelEx
	{
		public ElementStyle StyleMouseDown { get; } = new ElementStyle();
		public ElementStyle StyleMouseOver { get; } = new ElementStyle();
	}

	/// <summary>
	/// These texts are only stored: this stub has no minimize command or quick-access customize
	/// menu and dialog to show them in, unlike DotNetBar's RibbonControl.
	/// </summary>
	public class RibbonSystemText
	{
		public string MaximizeRibbonText { get; set; }
		public string MinimizeRibbonText { get; set; }
		public string QatAddItemText { get; set; }
		public string QatCustomizeMenuLabel { get; set; }
		public string QatCustomizeText { get; set; }
		public string QatDialogAddButton { get; set; }
		public string QatDialogCancelButton { get; set; }
		public string QatDialogCaption { get; set; }
		public string QatDialogCategoriesLabel { get; set; }
		public string QatDialogOkButton { get; set; }
		public string QatDialogPlacementCheckbox { get; set; }
		public string QatDialogRemoveButton { get; set; }
		public string QatPlaceAboveRibbonText { get; set; }
		public string QatPlaceBelowRibbonText { get; set; }
		public string QatRemoveItemText { get; set; }
	}

	/// <summary>A ribbon: a strip with the quick-access items, the tabs and other items, above the selected tab's panel.</summary>
	public class RibbonControl : ContainerControl, ISupportInitialize, IItemHost
	{
		readonly ToolStrip strip = ItemViews.NewStrip();
		public RibbonControl()
		{
			Items = new SubItemsCollection(this);
			QuickToolbarItems = new SubItemsCollection(this);
			strip.Dock = DockStyle.None;
			Controls.Add(strip);
			ItemViews.HookShortcuts(this);
		}

		public SubItemsCollection Items { get; }
		public SubItemsCollection QuickToolbarItems { get; }
		public RibbonSystemText SystemText { get; } = new RibbonSystemText();
		public bool AutoExpand { get; set; } = true;
		/// <summary>
		/// CanCustomize, CaptionVisible, CaptionHeight, KeyTipsFont, TabGroupHeight and Style are
		/// only stored, and none of them changes the plain strip this ribbon draws, unlike
		/// DotNetBar's ribbon.
		/// </summary>
		public bool CanCustomize { get; set; }
		public int CaptionHeight { get; set; }
		public bool CaptionVisible { get; set; }
		public Font KeyTipsFont { get; set; }
		public int TabGroupHeight { get; set; }
		public eDotNetBarStyle Style { get; set; }
		public ElementStyle BackgroundStyle { get; } = new ElementStyle();

		/// <summary>Checks the tab and shows its panel only.</summary>
		internal void SelectTab(RibbonTabItem tab)
		{
			foreach (var t in Items.OfType<RibbonTabItem>())
			{
				if (t != tab) t.SetChecked(false);
				if (t.Panel != null) t.Panel.Visible = t == tab;
			}
			tab.Panel?.BringToFront();
			PerformLayout();
		}
		void SelectDefault()
		{
			var tab = Items.OfType<RibbonTabItem>().FirstOrDefault(t => t.Checked) ?? Items.OfType<RibbonTabItem>().FirstOrDefault(t => t.Visible);
			if (tab != null) tab.Checked = true;
		}
		protected override void OnHandleCreated(EventArgs e) { base.OnHandleCreated(e); SelectDefault(); }

		protected override void OnLayout(LayoutEventArgs e)
		{
			int h = Math.Max(strip.GetPreferredSize(Size.Empty).Height, 25);
			strip.SetBounds(0, 0, Width, h);
			foreach (Control c in Controls)
				if (c is RibbonPanel) c.SetBounds(0, h, Width, Math.Max(0, Height - h));
		}

		void IItemHost.RebuildItems()
		{
			ItemViews.Fill(strip.Items, QuickToolbarItems.Concat(Items), false);
			if (QuickToolbarItems.Count > 0) strip.Items.Insert(QuickToolbarItems.Count, new ToolStripSeparator());
			if (IsHandleCreated) SelectDefault();
		}
		IEnumerable<BaseItem> IItemHost.HostedItems => QuickToolbarItems.Concat(Items);

		public void BeginInit() { }
		public void EndInit() { }
	}

	/// <summary>Holds popup items that open as context menus of other controls; shows nothing itself.</summary>
	public class ContextMenuBar : Bar
	{
		/// <summary>Right-clicking <paramref name="control"/> opens the sub-items of <paramref name="item"/>.</summary>
		public void SetContextMenuEx(Control control, BaseItem item)
		{
			var menu = new ContextMenuStrip();
			ItemViews.Fill(menu.Items, item.SubItems, true);
			menu.Opening += (s, e) => ItemViews.Open(e, menu.Items, item);
			control.ContextMenuStrip = menu;
		}
		internal override void RebuildItems() { }
		protected override void SetBoundsCore(int x, int y, int width, int height, BoundsSpecified specified) => base.SetBoundsCore(x, y, 0, 0, specified);
	}
}
