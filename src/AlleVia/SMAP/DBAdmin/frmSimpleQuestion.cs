/*
 * Confirmation dialog that shows a question about a file and returns Yes or No through its
 * buttons' DialogResult values. The constructor builds the controls, then, outside the designer,
 * sets up help and loads the English captions. Callers then fill it with one of the m_SetValues
 * overloads before showing it.
 */
using AlleVia.Common.UserInterfaces.Controls;
using System;
using System.Windows.Forms;

namespace AlleVia.SMAP.DBAdmin
{
    public partial class frmSimpleQuestion : FormC
    {
        public frmSimpleQuestion()
        {
            InitializeComponent();
            // The designer returns early here, so it never reaches the Base settings and
            // resources.
            if (base.DesignMode)
            {
                return;
            }
            HelpSettings helpSettings = Base.Settings.CreateHelpSettings("DBAdmin", base.helpProvider1.GetHelpKeyword(this));
            base.Initialize(Base.LocalLRS.CreateILRSx(), Base.BaseSettings.SettingsManagerRoaming, helpSettings);
            btnHelp.Image = Base.Resources._16_Help.ToBitmap();
            btnHelp.Tooltip = Common.Singleton<Common.LRS>.Instance["AlleVia.SMAP.Controls", "btnHelp.Tooltip", "#Help tooltip"];
            btnHelp.Click += new EventHandler((object sender, EventArgs e) => Help.ShowHelp(this, base.HelpNamespace, base.HelpKeyword));
            // The checkbox is hidden by default, and only the five-argument overload can show it
            // again.
            chbQuest.Visible = false;
            GroupBox2.Text = Base.LocalLRS.GetStr("strFile", null, Common.Language.English);
            GroupBox1.Text = Base.LocalLRS.GetStr("strWarning", null, Common.Language.English);
            chDoNotShow.Text = Base.LocalLRS.GetStr("strDonotShowAgain", null, Common.Language.English);
        }

        public void m_SetValues(string Question, string file)
        {
            txtFile.Text = file;
            // The tooltip repeats the path so a long path cut off in the read-only box can still
            // be read.
            ToolTip1.SetToolTip(txtFile, file);
            lblText.Text = Question;
        }

        public void m_SetValues(string Question, string file, string formText, string strFile, string chbText)
        {
            Text = formText;
            GroupBox2.Text = strFile;
            txtFile.Text = file;
            ToolTip1.SetToolTip(txtFile, file);
            lblText.Text = Question;
            chbQuest.Text = chbText;
            // If chbText is null or empty, its Text is still assigned but the checkbox stays
            // hidden.
            if (!string.IsNullOrEmpty(chbText))
            {
                chbQuest.Visible = true;
            }
        }

        /// <summary>
        /// The Lrs argument is unused; set CallInEndInit before calling EndInit on langRes1.
        /// </summary>
        public override void Localize(Common.ILRS Lrs)
        {
            langRes1.CallInEndInit = true;
            langRes1.EndInit();
        }
    }
}
