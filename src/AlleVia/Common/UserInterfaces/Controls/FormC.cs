using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevComponents.DotNetBar;

namespace AlleVia.Common.UserInterfaces.Controls
{
	/// <summary>
	/// Base form: keeps its window place in the roaming settings, shows its help topic on F1
	/// and localizes itself when initialized.
	/// </summary>
	public class FormC : Office2007RibbonForm
	{
		public enum eFormType { FILE_ADD, Dialog, ChildDialog, Progress, System, FixedWizard, FloatingWindow }

		protected HelpProvider helpProvider1 = new HelpProvider();
		protected ErrorProvider vlValidator = new ErrorProvider();
		SettingsManager settings;

		public FormC()
		{
			vlValidator.ContainerControl = this;
		}

		public eFormType FormType { get; set; } = eFormType.Dialog;

		public LRSOption LRSable { get; set; }

		public ILRS Lrs { get; private set; } = Singleton<LRS>.Instance;

		public LRS LRS => Singleton<LRS>.Instance;

		/// <summary>Whether the caption shows the form's icon.</summary>
		public bool RenderFormIcon { get => ShowIcon; set => ShowIcon = value; }

		public string HelpNamespace
		{
			get => helpProvider1.HelpNamespace;
			set => helpProvider1.HelpNamespace = value;
		}

		public string HelpKeyword
		{
			get => helpProvider1.GetHelpKeyword(this);
			set
			{
				helpProvider1.SetHelpKeyword(this, value);
				helpProvider1.SetHelpNavigator(this, HelpNavigator.Topic);
			}
		}

		public void Initialize(ILRS lrs, SettingsManager roaming, HelpSettings help)
		{
			Lrs = lrs ?? Lrs;
			settings = roaming;
			if (help != null)
			{
				HelpNamespace = help.HelpFile;
				if (!string.IsNullOrEmpty(help.Keyword))
					HelpKeyword = help.Keyword;
			}
			ShowF1Help(HelpButtonC.IsHelpOn(roaming));
			RestoreWindow();
			Localize(Lrs);
		}

		public virtual void Localize(ILRS lrs) { }

		internal void ShowF1Help(bool on) => helpProvider1.SetShowHelp(this, on);

		// While F1 help is off (HelpButtonC), F1 opens nothing, neither through an item with the F1 shortcut.
		protected override void OnKeyDown(KeyEventArgs e)
		{
			if (e.KeyData == Keys.F1 && !helpProvider1.GetShowHelp(this)) e.Handled = true;
			else base.OnKeyDown(e);
		}

		// Progress and system windows come and go; the others reopen where the user left them.
		bool Remembers => settings != null && FormType != eFormType.Progress && FormType != eFormType.System;

		string Section => "Form." + GetType().Name;

		void RestoreWindow()
		{
			if (!Remembers)
				return;
			ApplyBounds(this, settings.Get(Section, "Bounds", ""));
			if (settings.Get(Section, "WindowState", "") == nameof(FormWindowState.Maximized))
				WindowState = FormWindowState.Maximized;
		}

		/// <summary>
		/// Places the form at the bounds text "x,y,w,h" (as <see cref="BoundsText"/> writes it) if that is
		/// valid and on some screen: size and place for a sizable form, else only the place.
		/// </summary>
		internal static void ApplyBounds(Form f, string text)
		{
			var b = (text ?? "").Split(',').Select(s => int.TryParse(s, out int v) ? v : -1).ToArray();
			if (b.Length != 4 || b[2] <= 0 || b[3] <= 0)
				return;
			var r = new Rectangle(b[0], b[1], b[2], b[3]);
			if (!Screen.AllScreens.Any(s => s.WorkingArea.IntersectsWith(r)))
				return;
			f.StartPosition = FormStartPosition.Manual;
			if (f.FormBorderStyle == FormBorderStyle.Sizable || f.FormBorderStyle == FormBorderStyle.SizableToolWindow)
				f.Bounds = r;
			else
				f.Location = r.Location;
		}

		/// <summary>The form's normal (not maximized or minimized) bounds as "x,y,w,h".</summary>
		internal static string BoundsText(Form f)
		{
			Rectangle r = f.WindowState == FormWindowState.Normal ? f.Bounds : f.RestoreBounds;
			return r.X + "," + r.Y + "," + r.Width + "," + r.Height;
		}

		protected override void OnFormClosed(FormClosedEventArgs e)
		{
			if (Remembers)
			{
				settings.Set(Section, "Bounds", BoundsText(this));
				settings.Set(Section, "WindowState", WindowState == FormWindowState.Maximized ? nameof(FormWindowState.Maximized) : nameof(FormWindowState.Normal));
				settings.Save();
			}
			base.OnFormClosed(e);
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing)
			{
				helpProvider1.Dispose();
				vlValidator.Dispose();
			}
			base.Dispose(disposing);
		}
	}
}
