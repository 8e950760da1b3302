/*
 * Shows a modal progress dialog that runs one long database job on a background task and passes
 * its progress, questions and errors back to the UI thread. A caller picks the job through a
 * Register_*, AssignGUIDs or Generate_* method. That method stores the inputs, sets State, wires
 * the worker's events through AddHandlers and the job-specific handlers, then calls ShowDialog.
 * Once the form is visible, doMain runs the job chosen by State, lists the collected errors,
 * allows closing and sets DialogResult to Abort or OK, which ends the dialog. Stopping is
 * cooperative: the Abort button or a No answer sets m_abort, and the worker reads it through
 * OnAbortRequest.
 */
using System;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Diagnostics;
using System.Threading.Tasks;
using System.Windows.Forms;
using AlleVia.Common.UserInterfaces.Controls;
using System.Drawing;
using AlleVia.SMAP.Utilities.Importing;

using AlleVia.SMAP.Document;
using AlleVia.SMAP.PartEditor;
using Microsoft.VisualBasic;
using System.Linq;
using AlleVia.SMAP.Base;
using AlleVia.Common;
using AlleVia.SMAP.DBAdmin.Generating;
using AlleVia.SMAP.Base.DB;
using CODES = AlleVia.SMAP.Base.Constants.ERROR_CODES;
using AlleVia.SMAP.Base.Controls;
using DevComponents.DotNetBar;

namespace AlleVia.SMAP.DBAdmin
{
	public class frmProgress : FormC
	{


		private Import m_Importer;
		/// <summary>
		/// Creates the importer on the first call only, so update matters only then; later calls
		/// return the same instance whatever they pass.
		/// </summary>
		public Import GetImporter(bool update = false)
		{
			if (m_Importer == null)
				m_Importer = new Import(update);
			return m_Importer;
		}

		private Guidator m_guidder;
		private GeneratorVis m_gener;
		/// <summary>
		/// Holds the files for the STD and EXUSER jobs; Register_STD and Register_USER set it and
		/// doMain reads it.
		/// </summary>
		private ICountable fls;
        private bool _CheckVer;
        private bool _WithLinks;
		readonly string _LogText;

		/// <summary>
		/// Holds the errors gathered during the run, keyed by their own text so repeats collapse;
		/// StringDictionary keys are case-insensitive, so entries differing only in letter case
		/// also count as one.
		/// </summary>
		private StringDictionary ErrColl = new StringDictionary();
		private CatListID _Cats;
		private DBDocArray _Docs;
		private bool _forceRO;
		StringCollection dirs;

		private bool m_abort = false;
		/// <summary>
		/// Holds the last answer to the part-edit question and starts at No, so with bSupress set
		/// and nothing asked, StartPE returns a null category.
		/// </summary>
		private DialogResult _dr = DialogResult.No;
        private bool _Multipart;
        private int _StartIndex;
        private bool m_subVis = true;
		private bool m_CanClose = true;

        public bool bSupress;
		private Collection _objs;

		internal AbsolutePanelC pnlMain;
		internal RibbonMainC RibbonMainC1;
		private IContainer components;
		internal progressCTR ProgressCTR1;
		private ButtonC btnAbort;
		private LangRes langRes1;

		/// <summary>
		/// VisibleChanged is hooked before InitializeComponent. Outside the designer the progress
		/// control stays hidden until OnLoad, and CanClose is false, so OnClosing refuses to close
		/// until doMain sets it true at the end of the job.
		/// </summary>
		public frmProgress(string logText)
        {
            VisibleChanged += frmProgress_VisibleChanged;
			InitializeComponent();

			btnAbort.Click += this.btnAbort_Click;

            if (!DesignMode)
            {
                HelpSettings helpSettings = Settings.CreateHelpSettings();
                Initialize(LocalLRS.CreateILRSx(), Settings.SettingsManagerRoaming, helpSettings);
                ProgressCTR1.Visible = false;
                CanClose = false;
                _LogText = logText;
                Text = _LogText;
                // Paired with DBProp.EndEventRemember in Dispose.
                DBProp.BeginEventRemember();
            }
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null)
			{
				components.Dispose();
			}
			base.Dispose(disposing);
			// Ends the event remembering the constructor began, after the base form is disposed.
			DBProp.EndEventRemember(true);
		}

		/// <summary>
		/// Lays out the form: the ribbon docks at the top as a caption strip, and pnlMain fills the
		/// rest, holding ProgressCTR1 and the Abort button anchored bottom right. ControlBox off
		/// with a fixed tool window leaves no title-bar close box.
		/// </summary>
		[DebuggerStepThrough]
		private void InitializeComponent()
		{
			this.components = new Container();
			ComponentResourceManager resources = new ComponentResourceManager(typeof(frmProgress));
			this.btnAbort = new ButtonC();
			this.langRes1 = new LangRes(this.components);
			this.pnlMain = new AbsolutePanelC();
			this.ProgressCTR1 = new progressCTR();
			this.RibbonMainC1 = new RibbonMainC();
			((ISupportInitialize)(this.langRes1)).BeginInit();
			this.pnlMain.SuspendLayout();
			this.SuspendLayout();
			// 
			// vlValidator
			// 
			this.langRes1.SetLRSable(this.vlValidator, LRSOption.Text);
			// 
			// btnAbort
			// 
			this.btnAbort.AccessibleRole = AccessibleRole.PushButton;
			this.btnAbort.Anchor = ((AnchorStyles)((AnchorStyles.Bottom | AnchorStyles.Right)));
			this.btnAbort.ColorTable = eButtonColor.OrangeWithBackground;
			this.btnAbort.Cursor = Cursors.Arrow;
			this.btnAbort.Font = new Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(238)));
			this.btnAbort.Location = new Point(378, 103);
			this.langRes1.SetLRSable(this.btnAbort, LRSOption.Text);
			this.btnAbort.Name = "btnAbort";
			this.btnAbort.Size = new Size(132, 29);
			this.btnAbort.Style = eDotNetBarStyle.StyleManagerControlled;
			this.btnAbort.TabIndex = 1;
			this.btnAbort.Text = "Abort";
			// 
			// langRes1
			// 
			this.langRes1.ControlClass = "frmProgress";
			this.langRes1.Namespace = "";
			this.langRes1.Parent = this;
			// 
			// pnlMain
			// 
			this.pnlMain.CanvasColor = SystemColors.Control;
			this.pnlMain.ColorSchemeStyle = eDotNetBarStyle.StyleManagerControlled;
			this.pnlMain.Controls.Add(this.btnAbort);
			this.pnlMain.Controls.Add(this.ProgressCTR1);
			this.pnlMain.DisabledBackColor = Color.Empty;
			this.pnlMain.Dock = DockStyle.Fill;
			this.pnlMain.Font = new Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(238)));
			this.pnlMain.Location = new Point(5, 1);
			this.langRes1.SetLRSable(this.pnlMain, LRSOption.None);
			this.pnlMain.Name = "pnlMain";
			this.pnlMain.Size = new Size(690, 142);
			this.pnlMain.Style.Alignment = StringAlignment.Center;
			this.pnlMain.Style.BackColor1.ColorSchemePart = eColorSchemePart.PanelBackground;
			this.pnlMain.Style.Border = eBorderType.SingleLine;
			this.pnlMain.Style.BorderColor.ColorSchemePart = eColorSchemePart.PanelBorder;
			this.pnlMain.Style.ForeColor.ColorSchemePart = eColorSchemePart.PanelText;
			this.pnlMain.Style.GradientAngle = 90;
			this.pnlMain.TabIndex = 0;
			this.pnlMain.Text = "AbsolutePanelC1";
			// 
			// ProgressCTR1
			// 
			this.ProgressCTR1.Anchor = ((AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Left) | AnchorStyles.Right)));
			this.ProgressCTR1.Font = new Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(238)));
			this.ProgressCTR1.Location = new Point(0, 32);
			this.langRes1.SetLRSable(this.ProgressCTR1, LRSOption.None);
			this.ProgressCTR1.Name = "ProgressCTR1";
			this.ProgressCTR1.Size = new Size(690, 65);
			this.ProgressCTR1.TabIndex = 0;
			// 
			// RibbonMainC1
			// 
			this.RibbonMainC1.AutoExpand = false;
			this.RibbonMainC1.BackColor = Color.FromArgb(255, 255, 255);
			this.RibbonMainC1.BackgroundStyle.CornerType = eCornerType.Square;
			this.RibbonMainC1.CanCustomize = false;
			this.RibbonMainC1.CaptionHeight = 26;
			this.RibbonMainC1.CaptionVisible = true;
			this.RibbonMainC1.Dock = DockStyle.Top;
			this.RibbonMainC1.Font = new Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(238)));
			this.RibbonMainC1.ForeColor = Color.Black;
			this.RibbonMainC1.KeyTipsFont = new Font("Tahoma", 7F);
			this.RibbonMainC1.Location = new Point(5, 1);
			this.langRes1.SetLRSable(this.RibbonMainC1, LRSOption.None);
			this.RibbonMainC1.Name = "RibbonMainC1";
			this.RibbonMainC1.Size = new Size(690, 26);
			this.RibbonMainC1.Style = eDotNetBarStyle.StyleManagerControlled;
			this.RibbonMainC1.SystemText.MaximizeRibbonText = "&Maximize the Ribbon";
			this.RibbonMainC1.SystemText.MinimizeRibbonText = "Mi&nimize the Ribbon";
			this.RibbonMainC1.SystemText.QatAddItemText = "&Add to Quick Access Toolbar";
			this.RibbonMainC1.SystemText.QatCustomizeMenuLabel = "<b>Customize Quick Access Toolbar</b>";
			this.RibbonMainC1.SystemText.QatCustomizeText = "&Customize Quick Access Toolbar...";
			this.RibbonMainC1.SystemText.QatDialogAddButton = "&Add >>";
			this.RibbonMainC1.SystemText.QatDialogCancelButton = "Cancel";
			this.RibbonMainC1.SystemText.QatDialogCaption = "Customize Quick Access Toolbar";
			this.RibbonMainC1.SystemText.QatDialogCategoriesLabel = "&Choose commands from:";
			this.RibbonMainC1.SystemText.QatDialogOkButton = "OK";
			this.RibbonMainC1.SystemText.QatDialogPlacementCheckbox = "&Place Quick Access Toolbar below the Ribbon";
			this.RibbonMainC1.SystemText.QatDialogRemoveButton = "&Remove";
			this.RibbonMainC1.SystemText.QatPlaceAboveRibbonText = "&Place Quick Access Toolbar above the Ribbon";
			this.RibbonMainC1.SystemText.QatPlaceBelowRibbonText = "&Place Quick Access Toolbar below the Ribbon";
			this.RibbonMainC1.SystemText.QatRemoveItemText = "&Remove from Quick Access Toolbar";
			this.RibbonMainC1.TabGroupHeight = 0;
			this.RibbonMainC1.TabIndex = 1;
			this.RibbonMainC1.Text = "@ribbonMainC1";
			// 
			// frmProgress
			// 
			this.AutoScaleDimensions = new SizeF(96F, 96F);
			this.ClientSize = new Size(700, 145);
			this.ControlBox = false;
			this.Controls.Add(this.RibbonMainC1);
			this.Controls.Add(this.pnlMain);
			this.Cursor = Cursors.Default;
			this.FormBorderStyle = FormBorderStyle.FixedToolWindow;
			this.FormType = FormC.eFormType.Progress;
			this.HelpNamespace = "DBAdmin";
			this.Icon = ((Icon)(resources.GetObject("$this.Icon")));
			this.langRes1.SetLRSable(this, LRSOption.None);
			this.MaximizeBox = false;
			this.MaximumSize = new Size(1000, 260);
			this.MinimizeBox = false;
			this.MinimumSize = new Size(500, 145);
			this.Name = "frmProgress";
			this.Padding = new Padding(0);
			this.ShowIcon = false;
			this.StartPosition = FormStartPosition.CenterScreen;
			this.Text = "Progress";
			((ISupportInitialize)(this.langRes1)).EndInit();
			this.pnlMain.ResumeLayout(false);
			this.ResumeLayout(false);
		}

		/// <summary>
		/// Running total of sub-progress maximums since the last database statistics update;
		/// Register_SMART, Register_STD and Register_USER reset it to 0.
		/// </summary>
		int g_oraStatistics;

		private void btnAbort_Click(object sender, EventArgs e)
        {
			// Sets the flag on the UI thread and relabels the button; the job stops only when it
			// next polls through OnAbortRequest.
			Invoke(new Action(() => 
			{
				m_abort = true;
				btnAbort.Text = LocalLRS.GetStr("strAborting");
			}));
		}
		protected override void OnLoad(EventArgs e)
		{
			// The form and the progress control get a wait cursor, but Abort keeps an arrow so it
			// still looks clickable; the progress control hidden by the constructor is shown here.
			Cursor = Cursors.WaitCursor;
			btnAbort.Cursor = Cursors.Arrow;
			ProgressCTR1.Cursor = Cursors.WaitCursor;
			ProgressCTR1.Visible = true;
		}

		/// <summary>
		/// doMain runs a job for STD, EXUSER, GENER, GUIDDER and SMART. For any other value, such
		/// as PROGRESS from NumericProgress, it runs nothing and goes straight to the error list
		/// and the closing result.
		/// </summary>
		enum PrgState
		{
			STD,
			USER,
			EXUSER,
			GENER,
			PR_RECOMP,
			PROJECT,
			GUIDDER,
			SMART,
			PROGRESS
		}
		PrgState State;
		#region Counter

		void SetupMainPRG(int max)
		{
			// Once the form is visible, the change is posted to the UI thread; before that, the
			// maximum is set directly on the calling thread.
			if (Visible)
			{
				BeginInvoke(new Action(() =>
				{
					ProgressCTR1.prgMain.Maximum = max;
				}));
			}
			else
			{
				ProgressCTR1.prgMain.Maximum = max;
			}
		}

		void MainShowPrg(string D, int i)
		{
			// Posted without waiting, so the worker never blocks on the UI; updates apply in the
			// order they were posted.
			BeginInvoke(new Action(() =>
            {
                ProgressCTR1.lblMain.Text = D;
                ProgressCTR1.prgMain.Value = i;
			}));
		}
		#endregion

        private void subSetProgress(int i)
        {
            // Runs on the UI thread, so the running total needs no lock. Past 30000 the database
            // statistics are refreshed and the total restarts; for example, sub counts of 20000
            // then 15000 give 35000 and trigger one update.
            BeginInvoke(new Action(() => 
            {
                ProgressCTR1.prgSub.Maximum = i;
                g_oraStatistics = g_oraStatistics + i;
                if (g_oraStatistics > 30000)
                {
                    Administrative.UpdateDBStatistics();
                    g_oraStatistics = 0;
                }
            }));
        }

        private void subShowPrg(string D, int i)
        {
            BeginInvoke(new Action(() => 
            {
                ProgressCTR1.lblSub.Text = D;
                ProgressCTR1.prgSub.Value = i;
            }));
        }
        private void subSetText(string d)
        {
            BeginInvoke(new Action(() => 
            {
                ProgressCTR1.lblSub.Text = d;
            }));
        }

        /// <summary>
        /// The worker polls this handler to ask whether to stop; the answer is whatever the Abort button
        /// or a "No" reply has set.
        /// </summary>
        private void OnAbortRequest(ref bool Abort)
        {
            Abort = m_abort;
        }

        private void OnError(string file, string mess)
        {
            // The tab-joined file and message is both key and value, so the same error for the
            // same file is listed once.
            string s = file + "\t" + mess;
            if (!ErrColl.ContainsKey(s))
                ErrColl.Add(s, s);
        }

        private void StartPE(ref Category c, string sPAth, string msgText)
        {
            // The import raises this on the worker thread: the question and the editor run on the UI thread.
            if (InvokeRequired) { Category cc = c; Invoke(new Action(() => StartPE(ref cc, sPAth, msgText))); c = cc; return; }
            // No question is asked when bSupress is set or an earlier answer was Ignore or OK;
            // that earlier answer then applies to every later request.
            if (!(bSupress || _dr == DialogResult.Ignore || _dr == DialogResult.OK))
            {
                frmQuestion frmQ = new frmQuestion();
                frmQ.m_SetValues(msgText + " " + LocalLRS.GetStr("strExecPartEdit"), sPAth);
                frmQ.Icon = FindForm().Icon;
                if (InvokeRequired) _dr = (DialogResult) Invoke(new Func<DialogResult>(() => { return frmQ.ShowDialog(this); }));
                else _dr = frmQ.ShowDialog(this);
                frmQ.Dispose();
            }
            // An exception from the editor is swallowed, and c keeps whatever value it held when
            // the throw happened.
            try
            {
                // Cancel, or any answer not listed, leaves c as the caller passed it.
                switch (_dr)
                {
                    case DialogResult.OK:
                    case DialogResult.Yes:
                        PartEditorApp peapp;
                        peapp = new PartEditorApp();
                        System.Windows.Forms.Application.DoEvents();
                        StdDocument doc;
                        doc = new StdDocument(sPAth);
                        Category resCat = null;
                        // The editor runs on the document; only eOk takes LastEditedCategory, so c
                        // ends non-null only for eOk, and the -1 and -2 results are set to null
                        // explicitly.
                        var eRes = (EDIT_RESULT)peapp.Edit(doc, EDIT_MODE.Manual, PART_TYPE.Assigned, "");
                        if (eRes == EDIT_RESULT.eOk)
                        {
                            resCat = peapp.LastEditedCategory;
                        }

                        doc.Dispose();
                        doc = null;
                        peapp = null;
                        // DoEvents lets pending window messages run before and after the modal
                        // editor.
                        System.Windows.Forms.Application.DoEvents();

                        if (((int)eRes == -2) | ((int)eRes == -1))
                        {
                            c = null;
                        }
                        else
                        {
                            c = resCat;
                        }

                        break;
                    case DialogResult.Ignore:
                    case DialogResult.No:
                        c = null;
                        break;
                }
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Does nothing; Register_USER attaches it only when RunOrg is set.
        /// </summary>
        private void OnOrganizerReaderNeeded(UserDocument file)
        {

        }

		/// <summary>
		/// Holds the last answer to the missing-link question for this form; once it is Cancel,
		/// later missing links pass without asking and without aborting.
		/// </summary>
		private DialogResult static_onMissingLink_DRC = 0;
		private void onMissingLink(I_Document d, string missing, ref bool Abort)
		{
			// Raised on the worker thread: the ref flag is copied in, the call repeats on the UI
			// thread, and the result is copied back.
			if (InvokeRequired) { bool a = Abort; Invoke(new Action(() => onMissingLink(d, missing, ref a))); Abort = a; return; }
			if (static_onMissingLink_DRC == DialogResult.Cancel | bSupress)
				return;
			string msg = LocalLRS.GetStr("strIMMissingLinks");
			msg = string.Format(msg, missing);
			Application.DoEvents();
			frmYesAllNo f = new frmYesAllNo();
			f.m_SetValues(msg, d.FilePath);
			static_onMissingLink_DRC = f.ShowDialog();

			System.Windows.Forms.Application.DoEvents();
			btnAbort.Focus();
			// No stops the whole run: both the event's flag and m_abort are set, so OnAbortRequest
			// reports the stop as well.
			if (static_onMissingLink_DRC == DialogResult.No)
			{
				Abort = true;
				m_abort = true;
			}
		}

		/// <summary>
		/// Follows the same pattern as onMissingLink but keeps its own remembered answer, so Cancel
		/// here does not silence missing-link questions.
		/// </summary>
		private DialogResult static_onShatteredLink_DRC = 0;
		private void onShatteredLink(I_Document d, ref bool Abort)
		{
			if (InvokeRequired) { bool a = Abort; Invoke(new Action(() => onShatteredLink(d, ref a))); Abort = a; return; }
			if (static_onShatteredLink_DRC == DialogResult.Cancel | bSupress)
				return;
			string msg = LocalLRS.GetStr("strShatteredLinks") + " " + Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "dbaMigQContinue", "#<dbaMigQContinue>"];
			Application.DoEvents();
			frmYesAllNo f = new frmYesAllNo();
			f.m_SetValues(msg, d.FilePath);
			static_onShatteredLink_DRC = f.ShowDialog();

			System.Windows.Forms.Application.DoEvents();
			btnAbort.Focus();
			if (static_onShatteredLink_DRC == DialogResult.No)
			{
				Abort = true;
				m_abort = true;
			}
		}

		private DialogResult static_onUserError_DRCO = 0;
		private void onUserError(string file, string ermsg, ref bool Abort)
		{
			if (InvokeRequired) { bool a = Abort; Invoke(new Action(() => onUserError(file, ermsg, ref a))); Abort = a; return; }
			// Unlike the link handlers, this ignores bSupress. Cancel, which is also the default
			// button, stops further error prompts for the run; Yes only closes the box.
			if (static_onUserError_DRCO == DialogResult.Cancel)
				return;

			System.Windows.Forms.Application.DoEvents();


			static_onUserError_DRCO = MsgBox.Create().Show(ermsg, _LogText, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button3);

			System.Windows.Forms.Application.DoEvents();
			btnAbort.Focus();
			if (static_onUserError_DRCO == DialogResult.No)
			{
				Abort = true;
				m_abort = true;
			}
		}
		[Browsable(true)]
		public bool SubProgressVisible
		{
			get { return m_subVis; }
			set 
			{
				// Only a real change touches the controls and resizes the form.
				if (value != m_subVis)
				{
					m_subVis = value;
					ProgressCTR1.lblSub.Visible = value;
					ProgressCTR1.prgSub.Visible = value;
					setHeight();
				}
			}
		}

		[Browsable(false)]
		public bool CanClose
        {
            get { return m_CanClose; }
            set {
                m_CanClose = value;
            }
        }

        protected override void OnClosing(CancelEventArgs e)
        {
            // While the job runs, CanClose is false and closing is refused; once doMain allows it,
            // a close also sets m_abort.
            if (!CanClose)
            {
                e.Cancel = true;
                return;
            }
            else m_abort = true;
        }


		[STAThread]
		async Task doMain()
		{
			try
			{
				switch (State)
				{
					// _StartIndex defaults to 1; the XML overload sets it from
					// RegisterStandardOptions.ProgressPosition.
					case PrgState.STD:
						m_Importer.Import_STD(fls, _CheckVer, _WithLinks, _LogText, _Multipart, _StartIndex);
						break;
					case PrgState.EXUSER:
						m_Importer.Import_EXIST(fls, _LogText, _WithLinks);
						break;
					case PrgState.GENER:
						// Generate_Cats sets _Cats; while it is null, the document list from
						// Generate_Docs is generated.
						if (_Cats == null)
						{
							m_gener.Generate(_Docs);
						}
						else
						{
							m_gener.GenerateCats(_Cats);
						}
						break;
					case PrgState.GUIDDER:
						m_guidder.Assing_STD_GUIDS(_forceRO);
						break;
					case PrgState.SMART:
						{
							m_Importer.Import_Smart(_objs, _CheckVer, "SmartInstaller");
						}
						break;
				}

			}
			catch (Exception ex)
			{
				ErrColl.Add("1", Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "DBA.UnexpectedError", "#<DBA.UnexpectedError>"] + " ["
						+ ex.Message + "]");
			}

			// Collected errors, including an unexpected exception from the job, are shown together
			// before the dialog closes (on the UI thread).
			if (ErrColl.Count > 0) Invoke(new Action(() =>
			{
				frmShowList dlg = new frmShowList();
				dlg.m_LoadData(ref ErrColl);

				if (State == PrgState.EXUSER)
				{
					dlg.GrpList.Text = Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "dbaUserDocumentsRegistering", "#<dbaUserDocumentsRegistering>"];
				}
				dlg.ShowDialog();
				dlg.Dispose();
			}));
			// CanClose must be set first: setting DialogResult closes the modal dialog through
			// OnClosing, which would cancel the close while CanClose is false. The result is Abort
			// if any stop was requested, otherwise OK, whatever errors were listed.
			CanClose = true;
			BeginInvoke(new Action(() => { DialogResult = m_abort ? DialogResult.Abort : DialogResult.OK; }));
		}

		void AddHandlers(I_MainSubProcess m)
		{
			// Progress, error and abort-poll events are shared by the importer, the guidator and
			// the generator; each entry method adds them to the worker it uses.
			m.AbortEnable += new AbortEnableEventHandler(OnAbortRequest);
			m.ErrorOccurred += new ErrorOccurredEventHandler(OnError);
			m.MainCountChange += new MainCountChangeEventHandler(SetupMainPRG);
			m.MainItemChange += new MainItemChangeEventHandler(MainShowPrg);
			m.SubCountChange += new SubCountChangeEventHandler(subSetProgress);
			m.SubItemChange += new SubItemChangeEventHandler(subShowPrg);
			m.SubItemTextChange += new SubItemTextChangeEventHandler(subSetText);
		}
		public DialogResult Register_SMART(Collection Multipars, bool checkVer, bool log)
		{
			g_oraStatistics = 0;
			m_Importer = new Import(false);
			_objs = Multipars;
			AddHandlers(m_Importer);
			State = PrgState.SMART;
			_CheckVer = checkVer;
			var dr = ShowDialog();
			// A run of more than one item refreshes statistics once more after the dialog closes,
			// on top of the refreshes subSetProgress makes during the run.
			if (_objs.Count > 1)
			{
				Administrative.UpdateDBStatistics();
			}
			return dr;
		}
        public DialogResult Register_STD_resume(ICountable files, bool checkVer, bool scanlinks, bool log, bool update, bool multiPart)
        {
            // Resumes only when both the saved position file and the saved options file exist;
            // otherwise it starts a fresh run with the given arguments.
            if (FileServer.FileExists(RegisterStandardOptions.DefaultPosPath) &&
                FileServer.FileExists(RegisterStandardOptions.DefaultXmlPath))
                return Register_STD(RegisterStandardOptions.DefaultXmlPath);
            return Register_STD(files, checkVer, scanlinks, log, update, multiPart);
        }

        public DialogResult Register_STD(ICountable files, bool checkVer, bool scanlinks, bool log, bool update, bool multiPart, int startIndex = 1)
		{
			g_oraStatistics = 0;
			// An importer made earlier by another overload or by GetImporter is kept, so update
			// matters only when none exists.
			if (m_Importer == null)
				m_Importer = new Import(update);
			fls = files;

            _Multipart = multiPart;
            _StartIndex = startIndex;
			AddHandlers(m_Importer);
			// Part editing and user errors are hooked only for the STD run; link questions are
			// hooked by Register_USER.
			m_Importer.PartEditNeeded += new Import.PartEditNeededEventHandler(StartPE);
			m_Importer.UserError += new Import.UserErrorEventHandler(onUserError);
			State = PrgState.STD;
			_CheckVer = checkVer;
			_WithLinks = scanlinks;
			var dr = ShowDialog();
			if (files.Count > 1)
			{
				Administrative.UpdateDBStatistics();
			}
			return dr;
		}

		public DialogResult Register_STD(string path, bool checkVer, bool scanlinks, bool log, bool multiPart)
		{
			// Wraps the single path as a one-entry collection and records its parent folder
			// through SavePaths2DB before the run. The main overload keeps the importer made here,
			// so its update argument of false has no effect on it.
			StringDictionary  cc = new StringDictionary();
			cc.Add(path, path);
            CountableWrapStringDict wrap = new CountableWrapStringDict(cc);
			StringDictionary sdicts = new StringDictionary();
            sdicts.Add(FileServer.GetParentFolderName(path), FileServer.GetParentFolderName(path));
            ICountable dirs = new CountableWrapStringDict(sdicts);
			m_Importer = new Import();
			m_Importer.SavePaths2DB(dirs);
			return Register_STD(wrap, checkVer, scanlinks, log, false, multiPart);
		}

		public DialogResult Register_STD(RegisterStandardOptions regOpts)
		{
			this.m_Importer = new Import(regOpts.Update);
			// The options are written out before the run; the XML overload rebuilds them with
			// Read.
			regOpts.Write();
			return Register_STD(new CountableWrapStringDict(regOpts.Files), regOpts.CheckVer, regOpts.Scanlinks, regOpts.Log, regOpts.Update, regOpts.MultiPart, regOpts.FileStart);
		}

		public DialogResult Register_STD(string xmlRegisterStandardOptions)
		{
			RegisterStandardOptions regOpts = RegisterStandardOptions.Read(xmlRegisterStandardOptions);
			// The start file comes from the saved progress position, not from the stored
			// FileStart.
			regOpts.FileStart = RegisterStandardOptions.ProgressPosition;
			return this.Register_STD(regOpts);
		}

		public DialogResult Register_USER(ICountable files, bool RunOrg, bool scanLinks, bool log)
		{
			g_oraStatistics = 0;
			if(m_Importer == null) 
				m_Importer = new Import();
			fls = files;
			AddHandlers(m_Importer);
			// Missing-link and shattered-link questions are wired only when links are scanned.
			if (scanLinks)
				m_Importer.MissingLink += new Import.MissingLinkEventHandler(onMissingLink);
			if (scanLinks)
				m_Importer.ShatteredLink += new Import.ShatteredLinkEventHandler(onShatteredLink);
			m_Importer.UserError += new Import.UserErrorEventHandler(onUserError);

			if (RunOrg)
				m_Importer.OrganizerReaderNeeded += new Import.OrganizerReaderNeededEventHandler(OnOrganizerReaderNeeded);

			// Runs as EXUSER, which doMain maps to Import_EXIST.
			State = PrgState.EXUSER;
			_WithLinks = scanLinks;
			var dr = ShowDialog();
			if (files.Count > 1)
			{
				Administrative.UpdateDBStatistics();
			}
			return dr;
		}

		public DialogResult AssignGUIDs(bool forceRO)
		{
			m_guidder = new Guidator();
			State = PrgState.GUIDDER;
			AddHandlers(m_guidder);
			_forceRO = forceRO;
			return ShowDialog();
		}

        public DialogResult Generate_Docs(DBDocArray DA)
		{
			m_gener = new GeneratorVis();
			AddHandlers(m_gener);
			this.Text = LocalLRS.GetStr("strGenerating");
			// Document generation hides the sub bar and shrinks the form; Generate_Cats leaves the
			// sub bar visible.
			SubProgressVisible = false;
			_Docs = DA;
			State = PrgState.GENER;
			return ShowDialog();
		}

        public DialogResult Generate_Cats(CatListID Icat)
		{
			m_gener = new GeneratorVis();
			AddHandlers(m_gener);
			this.Text = LocalLRS.GetStr("strGenerating");
			_Cats = Icat;
			State = PrgState.GENER;
			return ShowDialog();
		}

		/// <summary>
		/// Prepares the form for progress the caller drives through ShowProgress. No job runs in
		/// doMain for this state, and the main maximum is set directly while the form is not yet
		/// visible.
		/// </summary>
		public void NumericProgress(string Caption, int Count, bool btnAbortVisible)
		{
			Text = Caption;
			btnAbort.Visible = btnAbortVisible;
			State = PrgState.PROGRESS;
			SubProgressVisible = false;
			SetupMainPRG(Count);
		}

		public void ShowProgress(string Caption, int Count)
        {
			// Caption becomes the main label and Count the bar value; the update is posted through
			// BeginInvoke, which needs the window handle to exist.
			MainShowPrg(Caption, Count);
        }

		private void frmProgress_VisibleChanged(object sender, EventArgs e)
		{
			if (Visible)
			{
				setHeight();
				// Each time the form becomes visible, the selected job runs on a thread-pool task.
				// Every control update from the job therefore goes through BeginInvoke or Invoke.
				// Mono raises this while it still makes the window, before InvokeRequired holds on
				// other threads: the task starts from the message loop, once the form is made.
				BeginInvoke(new Action(() => Task.Run(() => doMain())));
			}
		}

        public override void Localize(ILRS Lrs)
        {
            // Localization goes through langRes1, whose EndInit runs again with CallInEndInit set.
            langRes1.CallInEndInit = true;
            langRes1.EndInit();
        }

        private void setHeight()
        {
			if (ProgressCTR1.lblSub.Visible)
			{
				// Heights are scaled by the screen ratio: 220 and 140 with the sub bar, 145 and 76
				// without it.
				Height = (int)(220 * Utils.GetScreenRatioY2());
				ProgressCTR1.Height = (int)(140 * Utils.GetScreenRatioY2());
			}
			else
			{
				Height = (int)(145 * Utils.GetScreenRatioY2());
				ProgressCTR1.Height = (int)(76 * Utils.GetScreenRatioY2());
			}
			// Centres Abort and shifts it 4 pixels left; a 700-wide form and a 132-wide button
			// give (700 - 132) / 2 - 4 = 280.
			btnAbort.Left = Convert.ToInt32(Width - btnAbort.Width) / 2 - 4;
        }
	}
}
