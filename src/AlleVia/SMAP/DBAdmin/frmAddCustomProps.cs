/*
 * Collects name and default-value pairs for new custom properties and adds them to the documents
 * or categories whose ids the caller sets. Rows are gathered in the list view, and SetControls
 * recomputes button states after every edit. On OK, each name gets a GUID and the database add
 * runs in a background task behind a progress form. The result is then handled back on the form:
 * on success it records the GUIDs in INI.PropList, refreshes the properties cache and closes; on
 * failure it shows a warning and stays open. The _active flag locks the form while the add runs.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

using AlleVia.Common;
using AlleVia.Common.Threading;
using AlleVia.Common.Streams;
using AlleVia.Common.UserInterfaces.Controls;

using AlleVia.SMAP.Base;
using AlleVia.SMAP.Document;
using AlleVia.SMAP.GUIDS;
using AlleVia.SMAP.Base.Controls;
using AlleVia.SMAP.Base.Controls.ToolTip;
using AlleVia.SMAP.Base.DB;

namespace AlleVia.SMAP.DBAdmin
{
    [global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class frmAddCustomProps : FormC
    {

        /// <summary>
        /// Chooses between DBDoc and DBCat in btnOK_Click; if Mode is never set it is Documents,
        /// the enum's zero value.
        /// </summary>
        public enum AddingMode
        {
            Documents,
            Categories
        }


        public AddingMode Mode { get; set; }

        /// <summary>
        /// False only while the background add runs: FormClosing then cancels any close, including
        /// Cancel, and SetControls disables the whole form.
        /// </summary>
        bool _active = true;

        List<int> _ids = new List<int>();
        /// <summary>
        /// Passed as-is to AddCustomProps; the setter replaces the list reference rather than
        /// copying items.
        /// </summary>
        public List<int> Ids
        {
            get
            {
                return this._ids;
            }
            set
            {
                this._ids = value;
            }
        }

        private System.ComponentModel.IContainer components;
        internal GroupBoxC grbInfo;
        internal TextBoxC txtHelp;
        internal ButtonC btnOK;
        internal ButtonC btnCancel;
        internal TableLayoutPanel tlpNewProp;
        internal LabelC lblValue;
        internal LabelC lblName;
        internal TextBoxC txtName;
        internal TextBoxC txtValue;
        internal CheckBoxC chkFullValidation;
        internal AlleVia.SMAP.Base.Controls.ToolTip.Button btnAdd;
        internal AlleVia.SMAP.Base.Controls.ToolTip.Button btnRemove;
        internal ColumnHeader colName;
        internal ColumnHeader colValue;
        private ListViewC lvwNewProps;
        internal AbsolutePanelC pnlMain;
        internal RibbonMainC RibbonMainC1;
        private ToolStripMenuItemC btnHelp;
        protected LangRes langRes1;


        public frmAddCustomProps()
        {
            this.FormClosing += frmAddCustomProps_FormClosing;
            this.Load += frmAddCustomProps_Load;
            this.InitializeComponent();
            this.txtName.TextChanged += txtName_TextChanged;
            this.btnAdd.Click += btnAdd_Click;
            this.btnRemove.Click += btnRemove_Click;
            this.lvwNewProps.SelectedIndexChanged += lvwNewProps_SelectedIndexChanged;
            this.btnCancel.Click += btnCancel_Click;
            this.btnOK.Click += btnOK_Click;
            // Help wiring and localization setup are skipped when the form is hosted by the
            // designer.
            if (!this.DesignMode)
            {
                HelpSettings helpSettings = Settings.CreateHelpSettings("DBAdmin", this.helpProvider1.GetHelpKeyword(this));
                base.Initialize(LocalLRS.CreateILRSx(), BaseSettings.SettingsManagerRoaming, helpSettings);
                this.btnHelp.Image = AlleVia.SMAP.Base.Resources._16_Help.ToBitmap();
                this.btnHelp.Tooltip = Singleton<LRS>.Instance["AlleVia.SMAP.Controls", "btnHelp.Tooltip", "#Help tooltip"];
                this.btnHelp.Click += (sender, e) =>
                {
                    System.Windows.Forms.Help.ShowHelp(this, base.HelpNamespace, base.HelpKeyword);
                };
            }                
        }

        void frmAddCustomProps_Load(object sender, EventArgs e)
        {

            this.lvwNewProps.FullRowSelect = true;
            this.txtHelp.Text = Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "dbaAddCustomDescription", "#<dbaAddCustomDescription>"];
            this.txtHelp.BorderStyle = BorderStyle.None;


            // Places OK and Cancel 8 pixels below the instructions box; with the designer layout
            // that is 296 + 107 + 8 = 411.
            int x = this.grbInfo.Bottom + 8;
            this.btnOK.Top = x;
            this.btnCancel.Top = x;

            this.SetControls();
        }

        void frmAddCustomProps_FormClosing(object sender, FormClosingEventArgs e)
        {
            e.Cancel = !_active;
        }

        void txtName_TextChanged(object sender, EventArgs e)
        {
            SetControls();
        }



        void btnAdd_Click(object sender, EventArgs e)
        {
            // Find with searchAllSubItems false matches item keys, and btnAdd_Click sets each key
            // to the trimmed name, so a name already listed is not added again; this repeats the
            // check SetControls uses to enable the button.
            if (String.IsNullOrWhiteSpace(this.txtName.Text) ||
              this.lvwNewProps.Items.Find(this.txtName.Text.Trim(), false).Length > 0)
            {
                return;
            }
            // The key and the visible text are both the trimmed name, while the value is stored
            // untrimmed as subitem 1, which btnOK_Click reads back.
            this.lvwNewProps.Items.Add(this.txtName.Text.Trim(), this.txtName.Text.Trim(), -1).SubItems.Add(this.txtValue.Text);
            this.SetControls();
        }

        void btnRemove_Click(object sender, EventArgs e)
        {
            if (this.lvwNewProps.SelectedItems == null ||
              this.lvwNewProps.SelectedItems.Count == 0)
            {
                return;
            }
            // Keeps a selection after removal: with 3 rows, removing index 2 leaves idx 2 equal to
            // the count, so index 1 is selected; emptying the list gives -1 and nothing is
            // selected.
            int idx = this.lvwNewProps.SelectedItems[0].Index;
            this.lvwNewProps.Items.RemoveAt(idx);
            if (idx == this.lvwNewProps.Items.Count)
                idx = this.lvwNewProps.Items.Count - 1;
            if (idx >= 0)
                this.lvwNewProps.Items[idx].Selected = true;

            this.SetControls();
        }

        void lvwNewProps_SelectedIndexChanged(object sender, EventArgs e)
        {
            this.SetControls();
        }

        void btnCancel_Click(object sender, EventArgs e)
        {
            // On a modal form this closes the dialog, but FormClosing still blocks it while an add
            // is running.
            this.DialogResult = DialogResult.Cancel;
        }



        void btnOK_Click(object sender, EventArgs e)
        {
            bool res = true;
            // Each tuple holds the name, the default value and the GUID that AssignCustomGUID
            // writes into guid by ref.
            List<Tuple<string, string, string>> props = new List<Tuple<string, string, string>>();
            foreach (ListViewItem p in this.lvwNewProps.Items)
            {
                string guid = "";
                DataGuide.dg.AssignCustomGUID(p.Text, ref guid);
                props.Add(new Tuple<string, string, string>(p.Text, p.SubItems[1].Text, guid));
            }

            // Cleared before the task starts so the form is disabled and cannot be closed until
            // the continuation sets it back.
            _active = false;
            this.SetControls();
            frmPropsProgress progress = new frmPropsProgress();
            // The lambda writes the captured res, which the continuation reads after the task
            // ends.
            progress.ShowWithDelayAsync(() =>
            {
                switch (Mode)
                {
                    case AddingMode.Documents:
                        res = DBDoc.AddCustomProps(Ids, props, this.chkFullValidation.Checked);
                        break;
                    case AddingMode.Categories:
                        res = DBCat.AddCustomProps(Ids, props, this.chkFullValidation.Checked);
                        break;
                }

            }, this)
            .ContinueWith(t =>
            {
                // The continuation's thread is not tied to the form, so all control updates go
                // through SafeInvoke.
                this.SafeInvoke(() =>
                {
                    try
                    {
                        progress.Dispose();
                    }
                    catch (Exception)
                    {
                        // evito que se cuelgue
                    }
                    finally
                    {
                        progress = null;
                    }

                    _active = true;
                    this.SetControls();
                    // Success needs both a true result from AddCustomProps and a task that did not
                    // throw; otherwise the dialog stays open with its rows for another try.
                    if (res && !t.IsFaulted)
                    {
                        // PropList is created on first use, then receives the GUID of every
                        // submitted property.
                        if (INI.PropList == null)
                        {
                            INI.PropList = new OrderedGuidSet();
                        }
                        foreach (Tuple<string, string, string> p in props)
                        {
                            // PropList holds GUIDs; one already in the list is not added twice.
                            INI.PropList.Add(p.Item3);
                        }
                        UpdatePropertiesCache();
                        MsgBox.Create().Show(Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "strDefinedNewPropSuccess", "#<strDefinedNewPropSuccess>"], MessageBoxIcon.Asterisk, LogMan.strApp);
                        this.DialogResult = DialogResult.OK;
                    }
                    else
                    {
                        MsgBox.Create().Show(Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "strDefinedNewPropExist", "#<strDefinedNewPropExist>"], MessageBoxIcon.Warning, LogMan.strApp);
                    }

                });
            });

        }

        private void UpdatePropertiesCache()
        {
            // The report is bound to DBCache.Properties before DBProp.CleanProperties runs, then
            // rebound afterwards.
            PropDictReport pr = new PropDictReport();
            pr.DataSource = DBCache.Properties;
            DBProp.CleanProperties();
            pr.Rebind();

        }

        private void SetControls()
        {
            // Central state rule: Add needs a non-blank name not yet listed, Remove needs a
            // selection, OK needs at least one row, and the form is enabled only while _active is
            // true.
            this.btnAdd.Enabled = (!String.IsNullOrWhiteSpace(this.txtName.Text) &&
              this.lvwNewProps.Items.Find(this.txtName.Text.Trim(), false).Length == 0);
            this.btnRemove.Enabled = (this.lvwNewProps.SelectedItems != null &&
              this.lvwNewProps.SelectedItems.Count > 0);
            this.btnOK.Enabled = (this.lvwNewProps.Items.Count > 0);
            this.Enabled = _active;
        }

        public override void Localize(ILRS Lrs)
        {
            // Re-applies translations by ending langRes1's initialization again with CallInEndInit
            // set.
            this.langRes1.CallInEndInit = true;
            this.langRes1.EndInit();

        }

        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            try
            {
                // Releases the designer's component container, which owns langRes1, and then
                // always calls the base dispose.
                if (disposing && components != null)
                {
                    components.Dispose();
                }
            }
            finally
            {
                base.Dispose(disposing);
            }
        }

        /// <summary>
        /// chkFullValidation starts checked, and its state is passed as the last argument of
        /// AddCustomProps.
        /// </summary>
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmAddCustomProps));
            this.langRes1 = new LangRes(this.components);
            this.grbInfo = new GroupBoxC();
            this.txtHelp = new TextBoxC();
            this.btnOK = new ButtonC();
            this.btnCancel = new ButtonC();
            this.chkFullValidation = new CheckBoxC();
            this.lvwNewProps = new ListViewC();
            this.colName = new ColumnHeader();
            this.colValue = new ColumnHeader();
            this.tlpNewProp = new TableLayoutPanel();
            this.lblValue = new LabelC();
            this.lblName = new LabelC();
            this.txtName = new TextBoxC();
            this.txtValue = new TextBoxC();
            this.btnAdd = new AlleVia.SMAP.Base.Controls.ToolTip.Button();
            this.btnRemove = new AlleVia.SMAP.Base.Controls.ToolTip.Button();
            this.pnlMain = new AbsolutePanelC();
            this.RibbonMainC1 = new RibbonMainC();
            this.btnHelp = new ToolStripMenuItemC();
            ((System.ComponentModel.ISupportInitialize)(this.langRes1)).BeginInit();
            this.grbInfo.SuspendLayout();
            this.tlpNewProp.SuspendLayout();
            this.pnlMain.SuspendLayout();
            this.SuspendLayout();
            // 
            // langRes1
            // 
            this.langRes1.SetLRSable(this.vlValidator, LRSOption.Yes);
            this.langRes1.ControlClass = "frmAddCustomProps";
            this.langRes1.Namespace = "";
            this.langRes1.Parent = this;
            // 
            // grbInfo
            // 
            this.grbInfo.Anchor = ((AnchorStyles)((((AnchorStyles.Top | AnchorStyles.Bottom) | AnchorStyles.Left) | AnchorStyles.Right)));
            this.grbInfo.BackColor = Color.Transparent;
            this.grbInfo.Controls.Add(this.txtHelp);
            this.grbInfo.Font = new Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(238)));
            this.grbInfo.ForeColor = Color.Black;
            this.grbInfo.Location = new Point(7, 296);
            this.langRes1.SetLRSable(this.grbInfo, LRSOption.Yes);
            this.grbInfo.Name = "grbInfo";
            this.grbInfo.Size = new Size(355, 107);
            this.grbInfo.TabIndex = 5;
            this.grbInfo.TabStop = false;
            this.grbInfo.Text = "#Instructions";
            // 
            // txtHelp
            // 
            this.txtHelp.Anchor = ((AnchorStyles)((((AnchorStyles.Top | AnchorStyles.Bottom) | AnchorStyles.Left) | AnchorStyles.Right)));
            this.txtHelp.BackColor = Color.White;
            this.txtHelp.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.txtHelp.Cursor = Cursors.Default;
            this.txtHelp.DisabledBackColor = Color.White;
            this.txtHelp.Font = new Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(238)));
            this.txtHelp.ForeColor = Color.Black;
            this.txtHelp.Location = new Point(6, 19);
            this.langRes1.SetLRSable(this.txtHelp, LRSOption.No);
            this.txtHelp.Multiline = true;
            this.txtHelp.Name = "txtHelp";
            this.txtHelp.ReadOnly = true;
            this.txtHelp.ScrollBars = ScrollBars.Vertical;
            this.txtHelp.Size = new Size(343, 82);
            this.txtHelp.TabIndex = 0;
            this.txtHelp.Text = resources.GetString("txtHelp.Text");
            // 
            // btnOK
            // 
            this.btnOK.AccessibleRole = AccessibleRole.PushButton;
            this.btnOK.Anchor = ((AnchorStyles)((AnchorStyles.Bottom | AnchorStyles.Right)));
            this.btnOK.ColorTable = (DevComponents.DotNetBar.eButtonColor)3;
            this.btnOK.Font = new Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(238)));
            this.btnOK.Location = new Point(100, 412);
            this.langRes1.SetLRSable(this.btnOK, LRSOption.Yes);
            this.btnOK.Name = "btnOK";
            this.btnOK.Size = new Size(128, 28);
            this.btnOK.Style = (DevComponents.DotNetBar.eDotNetBarStyle)9;
            this.btnOK.TabIndex = 6;
            this.btnOK.Text = "OK";
            // 
            // btnCancel
            // 
            this.btnCancel.AccessibleRole = AccessibleRole.PushButton;
            this.btnCancel.Anchor = ((AnchorStyles)((AnchorStyles.Bottom | AnchorStyles.Right)));
            this.btnCancel.ColorTable = (DevComponents.DotNetBar.eButtonColor)3;
            this.btnCancel.DialogResult = DialogResult.Cancel;
            this.btnCancel.Font = new Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(238)));
            this.btnCancel.Location = new Point(234, 412);
            this.langRes1.SetLRSable(this.btnCancel, LRSOption.Yes);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new Size(128, 28);
            this.btnCancel.Style = (DevComponents.DotNetBar.eDotNetBarStyle)9;
            this.btnCancel.TabIndex = 7;
            this.btnCancel.Text = "Cancel";
            // 
            // chkFullValidation
            // 
            this.chkFullValidation.BackColor = Color.Transparent;
            this.chkFullValidation.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.chkFullValidation.Checked = true;
            this.chkFullValidation.CheckState = CheckState.Checked;
            this.chkFullValidation.CheckValue = "Y";
            this.chkFullValidation.Font = new Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(238)));
            this.chkFullValidation.Location = new Point(11, 268);
            this.langRes1.SetLRSable(this.chkFullValidation, LRSOption.Yes);
            this.chkFullValidation.Name = "chkFullValidation";
            this.chkFullValidation.Size = new Size(226, 16);
            this.chkFullValidation.Style = (DevComponents.DotNetBar.eDotNetBarStyle)9;
            this.chkFullValidation.TabIndex = 4;
            this.chkFullValidation.Text = "Skip adding new property if already exists";
            // 
            // lvwNewProps
            // 
            this.lvwNewProps.Anchor = ((AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Left) | AnchorStyles.Right)));
            this.lvwNewProps.BackColor = Color.White;
            this.lvwNewProps.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.lvwNewProps.Columns.AddRange(new ColumnHeader[] {
            this.colName,
            this.colValue});
            this.lvwNewProps.DisabledBackColor = Color.Empty;
            this.lvwNewProps.Font = new Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(238)));
            this.lvwNewProps.ForeColor = Color.Black;
            this.lvwNewProps.HeaderStyle = ColumnHeaderStyle.Nonclickable;
            this.lvwNewProps.HideSelection = false;
            this.lvwNewProps.Location = new Point(7, 100);
            this.langRes1.SetLRSable(this.lvwNewProps, LRSOption.Yes);
            this.lvwNewProps.MultiSelect = false;
            this.lvwNewProps.Name = "lvwNewProps";
            this.lvwNewProps.Size = new Size(356, 160);
            this.lvwNewProps.TabIndex = 3;
            this.lvwNewProps.UseCompatibleStateImageBehavior = false;
            this.lvwNewProps.View = View.Details;
            // 
            // colName
            // 
            this.langRes1.SetLRSable(this.colName, LRSOption.Yes);
            this.colName.Text = "Name";
            this.colName.Width = 186;
            // 
            // colValue
            // 
            this.langRes1.SetLRSable(this.colValue, LRSOption.Yes);
            this.colValue.Text = "Default value";
            this.colValue.Width = 201;
            // 
            // tlpNewProp
            // 
            this.tlpNewProp.Anchor = ((AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Left) | AnchorStyles.Right)));
            this.tlpNewProp.BackColor = Color.Transparent;
            this.tlpNewProp.ColumnCount = 2;
            this.tlpNewProp.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 50F));
            this.tlpNewProp.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 50F));
            this.tlpNewProp.Controls.Add(this.lblValue, 1, 0);
            this.tlpNewProp.Controls.Add(this.lblName, 0, 0);
            this.tlpNewProp.Controls.Add(this.txtName, 0, 1);
            this.tlpNewProp.Controls.Add(this.txtValue, 1, 1);
            this.tlpNewProp.Location = new Point(7, 8);
            this.langRes1.SetLRSable(this.tlpNewProp, LRSOption.Yes);
            this.tlpNewProp.Name = "tlpNewProp";
            this.tlpNewProp.RowCount = 2;
            this.tlpNewProp.RowStyles.Add(new RowStyle(SizeType.Absolute, 20F));
            this.tlpNewProp.RowStyles.Add(new RowStyle(SizeType.Percent, 100F));
            this.tlpNewProp.Size = new Size(356, 48);
            this.tlpNewProp.TabIndex = 0;
            // 
            // lblValue
            // 
            this.lblValue.BackColor = Color.Transparent;
            this.lblValue.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.lblValue.Dock = DockStyle.Fill;
            this.lblValue.Font = new Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(238)));
            this.lblValue.Location = new Point(181, 3);
            this.langRes1.SetLRSable(this.lblValue, LRSOption.Yes);
            this.lblValue.Name = "lblValue";
            this.lblValue.Padding = new Padding(4, 2, 0, 0);
            this.lblValue.Size = new Size(70, 16);
            this.lblValue.Style = (DevComponents.DotNetBar.eDotNetBarStyle)9;
            this.lblValue.TabIndex = 1;
            this.lblValue.Text = "Default value:";
            // 
            // lblName
            // 
            this.lblName.BackColor = Color.Transparent;
            this.lblName.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.lblName.Dock = DockStyle.Fill;
            this.lblName.Font = new Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(238)));
            this.lblName.Location = new Point(3, 3);
            this.langRes1.SetLRSable(this.lblName, LRSOption.Yes);
            this.lblName.Name = "lblName";
            this.lblName.Padding = new Padding(4, 2, 0, 0);
            this.lblName.Size = new Size(35, 16);
            this.lblName.Style = (DevComponents.DotNetBar.eDotNetBarStyle)9;
            this.lblName.TabIndex = 0;
            this.lblName.Text = "Name:";
            // 
            // txtName
            // 
            this.txtName.BackColor = Color.White;
            this.txtName.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.txtName.DisabledBackColor = Color.White;
            this.txtName.Dock = DockStyle.Fill;
            this.txtName.Font = new Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(238)));
            this.txtName.ForeColor = Color.Black;
            this.txtName.Location = new Point(3, 23);
            this.langRes1.SetLRSable(this.txtName, LRSOption.No);
            this.txtName.Name = "txtName";
            this.txtName.Size = new Size(172, 15);
            this.txtName.TabIndex = 2;
            // 
            // txtValue
            // 
            this.txtValue.BackColor = Color.White;
            this.txtValue.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.txtValue.DisabledBackColor = Color.White;
            this.txtValue.Dock = DockStyle.Fill;
            this.txtValue.Font = new Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(238)));
            this.txtValue.ForeColor = Color.Black;
            this.txtValue.Location = new Point(181, 23);
            this.langRes1.SetLRSable(this.txtValue, LRSOption.No);
            this.txtValue.Name = "txtValue";
            this.txtValue.Size = new Size(172, 15);
            this.txtValue.TabIndex = 3;
            // 
            // btnAdd
            // 
            this.btnAdd.AccessibleRole = AccessibleRole.PushButton;
            this.btnAdd.Anchor = ((AnchorStyles)((AnchorStyles.Top | AnchorStyles.Right)));
            this.btnAdd.ColorTable = (DevComponents.DotNetBar.eButtonColor)3;
            this.btnAdd.FlatStyle = FlatStyle.Flat;
            this.btnAdd.Font = new Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(238)));
            this.btnAdd.Location = new Point(267, 62);
            this.langRes1.SetLRSable(this.btnAdd, LRSOption.Yes);
            this.btnAdd.Name = "btnAdd";
            this.btnAdd.Size = new Size(96, 24);
            this.btnAdd.Style = (DevComponents.DotNetBar.eDotNetBarStyle)9;
            this.btnAdd.TabIndex = 2;
            this.btnAdd.Text = "Add";
            this.btnAdd.ToolTipText = "";
            // 
            // btnRemove
            // 
            this.btnRemove.AccessibleRole = AccessibleRole.PushButton;
            this.btnRemove.Anchor = ((AnchorStyles)((AnchorStyles.Top | AnchorStyles.Right)));
            this.btnRemove.ColorTable = (DevComponents.DotNetBar.eButtonColor)3;
            this.btnRemove.FlatStyle = FlatStyle.Flat;
            this.btnRemove.Font = new Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(238)));
            this.btnRemove.Location = new Point(163, 62);
            this.langRes1.SetLRSable(this.btnRemove, LRSOption.Yes);
            this.btnRemove.Name = "btnRemove";
            this.btnRemove.Size = new Size(96, 24);
            this.btnRemove.Style = (DevComponents.DotNetBar.eDotNetBarStyle)9;
            this.btnRemove.TabIndex = 1;
            this.btnRemove.Text = "Remove";
            this.btnRemove.ToolTipText = "";
            // 
            // pnlMain
            // 
            this.pnlMain.CanvasColor = SystemColors.Control;
            this.pnlMain.ColorSchemeStyle = (DevComponents.DotNetBar.eDotNetBarStyle)9;
            this.pnlMain.Controls.Add(this.tlpNewProp);
            this.pnlMain.Controls.Add(this.btnAdd);
            this.pnlMain.Controls.Add(this.grbInfo);
            this.pnlMain.Controls.Add(this.btnRemove);
            this.pnlMain.Controls.Add(this.btnCancel);
            this.pnlMain.Controls.Add(this.btnOK);
            this.pnlMain.Controls.Add(this.lvwNewProps);
            this.pnlMain.Controls.Add(this.chkFullValidation);
            this.pnlMain.DisabledBackColor = Color.Empty;
            this.pnlMain.Dock = DockStyle.Fill;
            this.pnlMain.Font = new Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(238)));
            this.pnlMain.Location = new Point(5, 29);
            this.langRes1.SetLRSable(this.pnlMain, LRSOption.Default);
            this.pnlMain.Name = "pnlMain";
            this.pnlMain.Size = new Size(370, 446);
            this.pnlMain.Style.Alignment = StringAlignment.Center;
            this.pnlMain.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground;
            this.pnlMain.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine;
            this.pnlMain.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder;
            this.pnlMain.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText;
            this.pnlMain.Style.GradientAngle = 90;
            this.pnlMain.TabIndex = 0;
            this.pnlMain.Text = "AbsolutePanelC1";
            // 
            // RibbonMainC1
            // 
            this.RibbonMainC1.AutoExpand = false;
            this.RibbonMainC1.BackColor = Color.FromArgb(255, 255, 255);
            this.RibbonMainC1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.RibbonMainC1.CanCustomize = false;
            this.RibbonMainC1.CaptionHeight = 26;
            this.RibbonMainC1.CaptionVisible = true;
            this.RibbonMainC1.Dock = DockStyle.Top;
            this.RibbonMainC1.Font = new Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(238)));
            this.RibbonMainC1.ForeColor = Color.Black;
            this.RibbonMainC1.KeyTipsFont = new Font("Tahoma", 7F);
            this.RibbonMainC1.Location = new Point(5, 1);
            this.langRes1.SetLRSable(this.RibbonMainC1, LRSOption.Default);
            this.RibbonMainC1.Name = "RibbonMainC1";
            this.RibbonMainC1.QuickToolbarItems.AddRange(new DevComponents.DotNetBar.BaseItem[] {
            this.btnHelp});
            this.RibbonMainC1.Size = new Size(370, 28);
            this.RibbonMainC1.Style = (DevComponents.DotNetBar.eDotNetBarStyle)9;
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
            // btnHelp
            // 
            this.btnHelp.AutoExpandOnClick = true;
            this.btnHelp.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
            this.btnHelp.ImageFixedSize = new Size(16, 16);
            this.btnHelp.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far;
            this.langRes1.SetLRSable(this.btnHelp, LRSOption.Yes);
            this.btnHelp.Name = "btnHelp";
            this.btnHelp.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.F1);
            this.btnHelp.Tooltip = "Open the help file";
            this.btnHelp.ToolTipText = "Open the help file";
            // 
            // frmAddCustomProps
            // 
            this.AutoScaleDimensions = new SizeF(96F, 96F);
            this.ClientSize = new Size(380, 480);
            this.HelpKeyword = "Adding_Custom_Properties.htm";
            this.Controls.Add(this.pnlMain);
            this.Controls.Add(this.RibbonMainC1);
            this.FormBorderStyle = FormBorderStyle.SizableToolWindow;
            this.FormType = FormC.eFormType.Dialog;
            this.Icon = ((Icon)(resources.GetObject("$this.Icon")));
            this.langRes1.SetLRSable(this, LRSOption.Yes);
            this.MinimumSize = new Size(288, 480);
            this.Name = "frmAddCustomProps";
            this.ShowIcon = false;
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "Add new custom properties";
            ((System.ComponentModel.ISupportInitialize)(this.langRes1)).EndInit();
            this.grbInfo.ResumeLayout(false);
            this.tlpNewProp.ResumeLayout(false);
            this.tlpNewProp.PerformLayout();
            this.pnlMain.ResumeLayout(false);
            this.pnlMain.PerformLayout();
            this.ResumeLayout(false);
        }


    }
}
