// Stands in for the DevComponents DotNetBar UI kit: items (buttons, labels, check boxes, combo boxes, containers,
// ribbon tabs) and commands. Each item shows itself through a WinForms ToolStripItem ("view") made by its host.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace DevComponents.DotNetBar
{
	/// <summary>Base of all items. Derived items show themselves by overriding CreateView/UpdateView.</summary>
	public class BaseItem : Component
	{
		string text = "", tooltip = "";
		bool enabled = true, visible = true;
		Command command;
		readonly ToolStripItem[] views = new ToolStripItem[2]; // [0] on a bar, [1] in a menu
		internal IItemHost Host;

		public BaseItem() { SubItems = new SubItemsCollection(this); }

		public string Name { get; set; } = "";
		public virtual string Text { get => text; set { text = value ?? ""; Refresh(); } }
		public virtual bool Enabled { get => enabled; set { enabled = value; Refresh(); } }
		public virtual bool Visible { get => visible; set { visible = value; Refresh(); } }
		public string Tooltip { get => tooltip; set { tooltip = value ?? ""; Refresh(); } }
		public object Tag { get; set; }
		public BaseItem Parent { get; internal set; }
		public SubItemsCollection SubItems { get; }
		public ShortcutsCollection Shortcuts { get; } = new ShortcutsCollection();
		public bool BeginGroup { get; set; }
		public eItemAlignment ItemAlignment { get; set; }
		public bool CanCustomize { get; set; } = true;
		public ElementStyle BackgroundStyle { get; } = new ElementStyle();
		public event EventHandler Click;

		/// <summary>The command run when the item is clicked; its Text, Enabled and Visible reach the item.</summary>
		public Command Command
		{
			get => command;
			set
			{
				command?.Items.Remove(this);
				command = value;
				if (value != null) { value.Items.Add(this); value.ApplyTo(this); }
			}
		}

		/// <summary>Runs the item as if clicked: raises Click, then executes its command with the item as sender.</summary>
		public virtual void RaiseClick()
		{
			if (!Enabled) return;
			OnClick(EventArgs.Empty);
		}
		protected virtual void OnClick(EventArgs e)
		{
			Click?.Invoke(this, e);
			command?.Execute(this);
		}

		/// <summary>Makes the WinForms view of the item; inMenu tells a popup menu from a bar.</summary>
		protected virtual ToolStripItem CreateView(bool inMenu)
		{
			var v = new ToolStripLabel();
			v.Click += (s, e) => RaiseClick();
			return v;
		}

		/// <summary>Copies the item's state to one of its views.</summary>
		protected virtual void UpdateView(ToolStripItem view)
		{
			if (!(view is ToolStripControlHost)) view.Text = text;
			view.Enabled = enabled;
			view.Available = visible;
			view.ToolTipText = tooltip;
			view.Alignment = ItemAlignment == eItemAlignment.Far ? ToolStripItemAlignment.Right : ToolStripItemAlignment.Left;
			if (view is ToolStripMenuItem mi && Shortcuts.Count > 0)
				mi.ShortcutKeyDisplayString = TypeDescriptor.GetConverter(typeof(Keys)).ConvertToString((Keys)Shortcuts[0]);
		}

		internal ToolStripItem GetView(bool inMenu)
		{
			int k = inMenu ? 1 : 0;
			if (views[k] == null) { views[k] = CreateView(inMenu); UpdateView(views[k]); }
			return views[k];
		}

		/// <summary>Brings every existing view up to date.</summary>
		protected void Refresh()
		{
			foreach (var v in views) if (v != null) UpdateView(v);
		}

		/// <summary>Drops the views and lets the host lay its items out again (the kind of view may change).</summary>
		protected void Rebuild()
		{
			views[0] = views[1] = null;
			var top = this;
			while (top.Parent != null) top = top.Parent;
			if (top != this && top.views.Any(v => v != null)) top.Rebuild();
			else top.Host?.RebuildItems();
		}

		internal virtual void OnSubItemsChanged() => Rebuild();
		internal static Image IconImage(Icon icon, int size) => icon == null ? null : new Icon(icon, size, size).ToBitmap();
	}

	/// <summary>The sub-items of an item, or the items of a bar, ribbon or menu bar.</summary>
	public class SubItemsCollection : Collection<BaseItem>
	{
		readonly BaseItem ownerItem;
		readonly IItemHost ownerHost;
		internal SubItemsCollection(BaseItem owner) { ownerItem = owner; }
		internal SubItemsCollection(IItemHost host) { ownerHost = host; }

		public void AddRange(BaseItem[] items)
		{
			foreach (var i in items) { Items.Add(i); Attach(i); }
			Changed();
		}
		protected override void InsertItem(int index, BaseItem item) { base.InsertItem(index, item); Attach(item); Changed(); }
		protected override void SetItem(int index, BaseItem item) { Detach(this[index]); base.SetItem(index, item); Attach(item); Changed(); }
		protected override void RemoveItem(int index) { Detach(this[index]); base.RemoveItem(index); Changed(); }
		protected override void ClearItems() { foreach (var i in this) Detach(i); base.ClearItems(); Changed(); }

		void Attach(BaseItem i) { i.Parent = ownerItem; i.Host = ownerHost; }
		static void Detach(BaseItem i) { i.Parent = null; i.Host = null; }
		void Changed() { if (ownerItem != null) ownerItem.OnSubItemsChanged(); else ownerHost.RebuildItems(); }
	}

	public class ShortcutsCollection : List<eShortcut> { }

	/// <summary>An item that can open its sub-items as a popup.</summary>
	public class PopupItem : BaseItem
	{
		public ePopupSide PopupSide { get; set; }
		public event PopupOpenEventHandler PopupOpen;
		/// <summary>Raises PopupOpen; false when a handler cancelled the popup.</summary>
		internal bool RaisePopupOpen()
		{
			var e = new PopupOpenEventArgs();
			PopupOpen?.Invoke(this, e);
			return !e.Cancel;
		}
	}

	public class ButtonItem : PopupItem
	{
		Image image, imageSmall, icon16, icon32;   // the icon as bitmaps, made when it is set
		Icon icon;
		bool check;
		public ButtonItem() { }
		public ButtonItem(string sName, string itemText) { Name = sName; Text = itemText; }

		public Image Image { get => image; set { image = value; Refresh(); } }
		public Image ImageSmall { get => imageSmall; set { imageSmall = value; Refresh(); } }
		public Icon Icon { get => icon; set { icon = value; icon16 = IconImage(value, 16); icon32 = IconImage(value, 32); Refresh(); } }
		public bool Checked { get => check; set { check = value; Refresh(); } }
		public eImagePosition ImagePosition { get; set; }
		public Size ImageFixedSize { get; set; }
		public eButtonImageListSelection ImageListSizeSelection { get; set; }
		public eButtonStyle ButtonStyle { get; set; }
		public bool AutoExpandOnClick { get; set; }
		public bool RibbonWordWrap { get; set; } = true;
		public bool DoNotDisableShortcutWhenHooked { get; set; }
		public int SubItemsExpandWidth { get; set; }

		protected override ToolStripItem CreateView(bool inMenu)
		{
			ToolStripItem v = inMenu ? new ToolStripMenuItem() : SubItems.Count > 0 ? new ToolStripDropDownButton() : (ToolStripItem)new ToolStripButton();
			if (v is ToolStripDropDownItem dd && SubItems.Count > 0) ItemViews.HookDropDown(dd, this);
			v.Click += (s, e) => { if (SubItems.Count == 0) RaiseClick(); };
			return v;
		}

		protected override void UpdateView(ToolStripItem v)
		{
			base.UpdateView(v);
			bool large = !(v is ToolStripMenuItem) && ImagePosition == eImagePosition.Top;
			Image img = large ? image ?? icon32 ?? imageSmall : imageSmall ?? image ?? icon16;
			v.Image = img;
			v.DisplayStyle = img != null ? ToolStripItemDisplayStyle.ImageAndText : ToolStripItemDisplayStyle.Text;
			v.TextImageRelation = large ? TextImageRelation.ImageAboveText : TextImageRelation.ImageBeforeText;
			v.ImageScaling = large ? ToolStripItemImageScaling.None : ToolStripItemImageScaling.SizeToFit;
			if (v is ToolStripButton b) b.Checked = check;
			if (v is ToolStripMenuItem m) m.Checked = check;
		}
	}

	/// <summary>A ribbon tab; selecting it shows its Panel.</summary>
	public class RibbonTabItem : ButtonItem
	{
		public RibbonPanel Panel { get; set; }
		public new bool Checked
		{
			get => base.Checked;
			set { base.Checked = value; if (value) (Host as RibbonControl)?.SelectTab(this); }
		}
		internal void SetChecked(bool value) => base.Checked = value;
		protected override void OnClick(EventArgs e) { Checked = true; base.OnClick(e); }
	}

	public class LabelItem : BaseItem
	{
		Image image, icon16;   // the icon as a bitmap, made when it is set
		Icon icon;
		int pl, pt, pr, pb;
		public Image Image { get => image; set { image = value; Refresh(); } }
		public Icon Icon { get => icon; set { icon = value; icon16 = IconImage(value, 16); Refresh(); } }
		public int ImageTextSpacing { get; set; }
		public int PaddingLeft { get => pl; set { pl = value; Refresh(); } }
		public int PaddingTop { get => pt; set { pt = value; Refresh(); } }
		public int PaddingRight { get => pr; set { pr = value; Refresh(); } }
		public int PaddingBottom { get => pb; set { pb = value; Refresh(); } }

		protected override void UpdateView(ToolStripItem v)
		{
			base.UpdateView(v);
			v.Image = image ?? icon16;
			v.Padding = new Padding(pl, pt, pr, pb);
		}
	}

	public class CheckBoxItem : BaseItem
	{
		readonly CheckBox box = new CheckBox { AutoSize = true, BackColor = Color.Transparent };
		bool setting;
		// CheckedChanged tells the user's changes; setting Checked in code raises none (callers call their handler themselves)
		public CheckBoxItem() { box.CheckedChanged += (s, e) => { if (!setting) CheckedChanged?.Invoke(this, new CheckBoxChangeEventArgs()); }; }
		public bool Checked { get => box.Checked; set { setting = true; box.Checked = value; setting = false; } }
		public Size CheckSignSize { get; set; }
		public event CheckBoxChangeEventHandler CheckedChanged;
		protected override ToolStripItem CreateView(bool inMenu) => new ToolStripControlHost(box);
		protected override void UpdateView(ToolStripItem v) { base.UpdateView(v); box.Text = Text; box.Size = box.GetPreferredSize(Size.Empty); }
	}

	public class ComboBoxItem : BaseItem
	{
		readonly ComboBox combo = new ComboBox { DropDownStyle = ComboBoxStyle.DropDownList };
		public ComboBoxItem() { combo.SelectedIndexChanged += (s, e) => SelectedIndexChanged?.Invoke(this, e); }
		public ComboBox.ObjectCollection Items => combo.Items;
		public int SelectedIndex { get => combo.SelectedIndex; set => combo.SelectedIndex = value; }
		public int ComboWidth { get => combo.Width; set => combo.Width = value; }
		public int DropDownHeight { get => combo.DropDownHeight; set => combo.DropDownHeight = value; }
		public int ItemHeight { get => combo.ItemHeight; set => combo.ItemHeight = value; }
		public string KeyTips { get; set; }
		public event EventHandler SelectedIndexChanged;
		protected override ToolStripItem CreateView(bool inMenu) => new ToolStripControlHost(combo);
	}

	/// <summary>Hosts any control among the items of a bar.</summary>
	public class ControlContainerItem : BaseItem
	{
		Control control;
		public Control Control { get => control; set { control = value; Rebuild(); } }
		public bool AllowItemResize { get; set; } = true;
		public eMenuVisibility MenuVisibility { get; set; }
		protected override ToolStripItem CreateView(bool inMenu)
		{
			if (control == null) return new ToolStripLabel();
			var font = control.Font; // the host would give the control the bar's font
			var v = new ToolStripControlHost(control);
			control.Font = font;
			return v;
		}
	}

	/// <summary>Lays its sub-items out in a row or a column inside a bar.</summary>
	public class ItemContainer : BaseItem
	{
		readonly ToolStrip strip = ItemViews.NewStrip();
		public ItemContainer() { strip.Dock = DockStyle.None; strip.CanOverflow = false; strip.BackColor = Color.Transparent; }
		public eOrientation LayoutOrientation { get; set; }
		public bool EqualItemSize { get; set; }
		public ElementStyle TitleStyle { get; } = new ElementStyle();
		public ElementStyle TitleMouseOverStyle { get; } = new ElementStyle();

		protected override ToolStripItem CreateView(bool inMenu)
		{
			RebuildItems();
			return new ToolStripControlHost(strip);
		}
		internal override void OnSubItemsChanged() => RebuildItems();
		void RebuildItems()
		{
			ItemViews.Stack(strip, LayoutOrientation, SubItems);
			strip.Size = strip.GetPreferredSize(Size.Empty);
		}
	}

	/// <summary>An action shared by several items. Executed gets the invoking item as sender.</summary>
	public class Command : Component, ISupportInitialize
	{
		string text = "";
		bool enabled = true, visible = true;
		Image image, imageSmall;
		internal readonly List<BaseItem> Items = new List<BaseItem>();

		public Command() { }
		public Command(IContainer container) { container?.Add(this); }

		public string Name { get; set; } = "";
		public eShortcut Shortcut { get; set; }
		public string Text { get => text; set { text = value ?? ""; if (text != "") Apply(i => i.Text = text); } }
		public bool Enabled { get => enabled; set { enabled = value; Apply(i => i.Enabled = value); } }
		public bool Visible { get => visible; set { visible = value; Apply(i => i.Visible = value); } }
		public Image Image { get => image; set { image = value; if (value != null) Apply(i => { if (i is ButtonItem b) b.Image = value; }); } }
		public Image ImageSmall { get => imageSmall; set { imageSmall = value; if (value != null) Apply(i => { if (i is ButtonItem b) b.ImageSmall = value; }); } }
		public event EventHandler Executed;

		/// <summary>Runs the command; the invoking item becomes the sender.</summary>
		internal void Execute(BaseItem source)
		{
			if (enabled) Executed?.Invoke(source, EventArgs.Empty);
		}

		void Apply(Action<BaseItem> a) { foreach (var i in Items.ToArray()) a(i); }
		internal void ApplyTo(BaseItem i)
		{
			if (text != "") i.Text = text;
			i.Enabled = enabled;
			i.Visible = visible;
			if (i is ButtonItem b) { if (image != null) b.Image = image; if (imageSmall != null) b.ImageSmall = imageSmall; }
		}

		public void BeginInit() { }
		public void EndInit() { }
	}
}
