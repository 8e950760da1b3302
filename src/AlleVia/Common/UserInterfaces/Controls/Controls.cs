using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;
using DevComponents.DotNetBar;
using DevComponents.DotNetBar.Controls;

namespace AlleVia.Common.UserInterfaces.Controls
{
	// The product's controls over the DotNetBar kit; most only give the kit's control the product's name.
	public class AbsolutePanelC : PanelEx { }
	public class BarC : Bar { }
	public class ButtonC : ButtonX { }
	public class ButtonOK : ButtonC { public ButtonOK() { DialogResult = DialogResult.OK; } }
	public class ButtonCancel : ButtonC { public ButtonCancel() { DialogResult = DialogResult.Cancel; } }
	public class CheckBoxC : CheckBoxX { }
	public class RadioButtonC : CheckBoxX { public RadioButtonC() { CheckBoxStyle = eCheckBoxStyle.RadioButton; } }
	public class CheckBoxItemC : CheckBoxItem { }
	public class ContextMenuContainerC : ContextMenuBar { }
	public class GroupBoxC : GroupBox { }
	public class LabelC : LabelX { }
	public class ListViewC : ListViewEx { }
	public class SplitterC : ExpandableSplitter { }
	public class TextBoxC : TextBoxX { }

	/// <summary>A button item; on a bar it shows its CommandC's ToolBarText, and everywhere the command's ToolTipC.</summary>
	public class ButtonItemC : ButtonItem
	{
		public ButtonItemC() { }
		public ButtonItemC(string name, string text) : base(name, text) { }

		protected override void UpdateView(ToolStripItem view)
		{
			base.UpdateView(view);
			if (!(Command is CommandC c))
				return;
			if (!string.IsNullOrEmpty(c.ToolBarText) && !(view is ToolStripMenuItem))
				view.Text = c.ToolBarText;
			if (!string.IsNullOrEmpty(c.ToolTipC))
				view.ToolTipText = c.ToolTipC;
		}
	}

	/// <summary>A command with a shorter text for tool bar buttons and its own tooltip.</summary>
	public class CommandC : Command
	{
		string toolBarText, toolTipC;

		public CommandC(IContainer container) : base(container) { }

		public string ToolBarText { get => toolBarText; set { toolBarText = value; Text = Text; } }

		public string ToolTipC { get => toolTipC; set { toolTipC = value; Text = Text; } }
	}

	/// <summary>A menu button whose tooltip is also reachable under the menu-item name ToolTipText.</summary>
	public class ToolStripMenuItemC : ButtonItem
	{
		public string ToolTipText { get => Tooltip; set => Tooltip = value; }
	}

	/// <summary>Turns F1 help of the product's forms on and off; the choice is kept in the settings.</summary>
	public class HelpButtonC : ToolStripMenuItemC
	{
		const string Section = "Help", Key = "ShowHelp";
		SettingsManager settings;

		internal static bool IsHelpOn(SettingsManager s) => !bool.TryParse(s?.Get(Section, Key, null), out bool on) || on;

		public void Initialize(ILRS lrs, SettingsManager settings)
		{
			this.settings = settings;
			Checked = IsHelpOn(settings);
			Text = lrs.GetString(Name, Text);
		}

		protected override void OnClick(EventArgs e)
		{
			Checked = !Checked;
			if (settings != null)
			{
				settings.Set(Section, Key, Checked.ToString());
				settings.Save();
			}
			foreach (var f in Application.OpenForms.OfType<FormC>())
				f.ShowF1Help(Checked);
			base.OnClick(e);
		}
	}

	/// <summary>Lists the looks (styles) as sub-items; the chosen one becomes the application's style and is kept in the settings.</summary>
	public class StyleOptionButton : ButtonItem
	{
		const string Section = "Appearance", Key = "Style";
		static readonly StyleManager manager = new StyleManager();

		public void Initialize(SettingsManager settings, ILRS lrs)
		{
			if (!Enum.TryParse(settings?.Get(Section, Key, null), out eStyle current))
				current = manager.ManagerStyle;
			manager.ManagerStyle = current;
			SubItems.Clear();
			foreach (eStyle style in Enum.GetValues(typeof(eStyle)))
			{
				var item = new ButtonItem("style" + style, (lrs ?? Singleton<LRS>.Instance).GetString("eStyle." + style, style.ToString())) { Checked = style == current, Tag = style };
				item.Click += (s, e) =>
				{
					manager.ManagerStyle = style;
					foreach (ButtonItem i in SubItems)
						i.Checked = i == item;
					settings?.Set(Section, Key, style.ToString());
					settings?.Save();
				};
				SubItems.Add(item);
			}
		}
	}

	/// <summary>The main ribbon.</summary>
	public class RibbonMainC : RibbonControl
	{
		/// <summary>Gives every item that runs a command with a shortcut that shortcut too, so that menus show it.</summary>
		public void AddCommandsShortcuts()
		{
			var items = QuickToolbarItems.Concat(Items).Concat(Bars(this).SelectMany(b => b.Items.Cast<BaseItem>()));
			foreach (var i in All(items))
				if (i.Command != null && i.Command.Shortcut != eShortcut.None && !i.Shortcuts.Contains(i.Command.Shortcut))
				{
					i.Shortcuts.Add(i.Command.Shortcut);
					i.Text = i.Text; // shows the new shortcut
				}
		}

		static IEnumerable<RibbonBar> Bars(Control c) => c.Controls.Cast<Control>().SelectMany(ch => ch is RibbonBar b ? new[] { b } : Bars(ch));

		static IEnumerable<BaseItem> All(IEnumerable<BaseItem> items) => items.SelectMany(i => new[] { i }.Concat(All(i.SubItems)));
	}
}
