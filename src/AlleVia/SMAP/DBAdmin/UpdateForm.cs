/*
 * A dialog where the user picks how far a document update reaches (the whole database or all
 * standard parts, everything or only the checked categories) and whether versions are checked; the
 * choice is returned in UpdateResult together with DialogResult.OK. OnLoad binds the category tree
 * to the admin form's category report and restores the saved update type. The UpdateType setter
 * and the radio handler route every change through SetState, which enables buttons and panels and
 * may force the Check Version box. OnClosing saves the user bookmark list, the update type and
 * both check boxes. SetState reads mAdmin.StdDocCount directly, so AdminInstance must be assigned
 * before the form loads.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using C1.Win.C1FlexGrid;
using AlleVia.Common;
using AlleVia.Common.UserInterfaces.Controls;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Controls;
using AlleVia.SMAP.Document;
using DevComponents.DotNetBar;
using DevComponents.DotNetBar.Controls;
using ButtonItem = DevComponents.DotNetBar.ButtonItem;
using CheckBox = System.Windows.Forms.CheckBox;
using CheckBoxX = DevComponents.DotNetBar.Controls.CheckBoxX;
using CheckState = System.Windows.Forms.CheckState;
using Control = System.Windows.Forms.Control;
using HelpProvider = System.Windows.Forms.HelpProvider;

namespace AlleVia.SMAP.DBAdmin;

public class UpdateForm : FormC
{
    /// <summary>
    /// The numbers matter: btnUpdateSel_Click adds 2 to turn an *_ALL type into its *_SELECTED
    /// form, so STANDARD_ALL (1) becomes STANDARD_SELECTED (3). SetState enables the category panel
    /// only for values above 0.
    /// </summary>
    public enum UpdateTypeEnum
    {
        NONE = -1,
        ALL_DB,
        STANDARD_ALL,
        USER_ALL,
        STANDARD_SELECTED,
        USER_SELECTED
    }

    /// <summary>
    /// Same text as the key literal that OnLoad and OnClosing use to read and write the saved
    /// update type.
    /// </summary>
    private const string UPDATE_TYPE_KEY = "UpdateType";

    protected frmAdmin mAdmin;

    protected UpdateTypeEnum mUpdateResult = UpdateTypeEnum.NONE;

    protected UpdateTypeEnum mUpdateType = UpdateTypeEnum.NONE;

    /// <summary>
    /// Indeterminate means the user controls chkCheckVer; Checked or Unchecked forces the box to
    /// that value and disables it.
    /// </summary>
    protected CheckState mCheckVerBehavior = CheckState.Indeterminate;

    /// <summary>
    /// The user's own Check Version choice, kept while the box is forced and restored when control
    /// returns; OnClosing saves this rather than the displayed value.
    /// </summary>
    protected bool lastCheckVerUserChecked;

    private IContainer components;

    internal AbsolutePanelC paButtons;

    internal ButtonC btnCancel;

    internal CatViewer cvCategories;

    internal CheckBoxC chkCheckLinks;

    internal CheckBoxC chkCheckVer;

    internal AbsolutePanelC paState;

    internal ImageList imButtons;

    internal AbsolutePanelC paCategories;

    internal LabelC lblCategories;

    internal ButtonC btnUpdateSel;

    internal ButtonC btnUpdateAll;

    internal CatDictReport cdrAll;

    internal DocGroupReport dgrUser;

    internal BookmarkArray baUser;

    internal AbsolutePanelC pnlMain;

    internal RibbonMainC RibbonMainC1;

    private ToolStripMenuItemC btnHelp;

    internal RadioButtonC rdbAllStd;

    internal RadioButtonC rdbAllDB;

    private LangRes langRes1;

    public frmAdmin AdminInstance
    {
        get
        {
            return mAdmin;
        }
        set
        {
            mAdmin = value;
        }
    }

    public BookmarkArray SelectedUserDocs => baUser;

    [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
    [Browsable(false)]
    public UpdateTypeEnum UpdateResult => mUpdateResult;

    protected UpdateTypeEnum UpdateType
    {
        get
        {
            return mUpdateType;
        }
        set
        {
            // Checking a radio below raises rdbAllDB_CheckedChanged, which assigns UpdateType
            // again; storing the value first makes that nested assignment hit this equality check
            // and stop.
            if (value != mUpdateType)
            {
                mUpdateType = value;
                switch (mUpdateType)
                {
                case UpdateTypeEnum.ALL_DB:
                    rdbAllDB.Checked = true;
                    break;
                case UpdateTypeEnum.STANDARD_ALL:
                    rdbAllStd.Checked = true;
                    break;
                }
                SetState();
            }
        }
    }

    protected CheckState CheckVerBehavior
    {
        get
        {
            return mCheckVerBehavior;
        }
        set
        {
            if (mCheckVerBehavior == value)
            {
                return;
            }
            mCheckVerBehavior = value;
            // mCheckVerBehavior is already updated, so the CheckedChanged raised by this
            // assignment does not overwrite lastCheckVerUserChecked with a forced value. Example:
            // going to Unchecked shows an unchecked, disabled box; going back to Indeterminate
            // restores the remembered choice and re-enables it.
            bool enabled = value == CheckState.Indeterminate;
            ((Control)chkCheckVer).Enabled = true;
            ((CheckBoxX)chkCheckVer).Checked = Convert.ToBoolean(enabled ? lastCheckVerUserChecked : (value == CheckState.Checked));
            ((Control)chkCheckVer).Enabled = enabled;
        }
    }

    public UpdateForm()
    {
        InitializeComponent();
        ((CheckBoxX)rdbAllDB).CheckedChanged += rdbAllDB_CheckedChanged;
        ((Control)btnUpdateAll).Click += btnUpdateAll_Click;
        ((Control)btnUpdateSel).Click += btnUpdateSel_Click;
        ((CheckBoxX)chkCheckVer).CheckedChanged += chkCheckVer_CheckedChanged;
        cvCategories.AnyCheckedChanged += cvCategories_AnyCheckedChanged;
        ((Control)btnCancel).Click += btnCancel_Click;
        // Setup that needs runtime services (help, resources, saved settings) runs only outside
        // the designer.
        if (!base.DesignMode)
        {
            HelpSettings helpSettings = Settings.CreateHelpSettings("DBAdmin", base.helpProvider1.GetHelpKeyword((Control)(object)this));
            Initialize(LocalLRS.CreateILRSx(), BaseSettings.SettingsManagerRoaming, helpSettings);
            ((ButtonItem)btnHelp).Image = (Image)Resources._16_Help.ToBitmap();
            ((BaseItem)btnHelp).Tooltip = Singleton<LRS>.Instance["AlleVia.SMAP.Controls", "btnHelp.Tooltip", "#Help tooltip"];
            ((BaseItem)btnHelp).Click += delegate
            {
                Help.ShowHelp((Control)(object)this, base.HelpNamespace, base.HelpKeyword);
            };
            // Loads the user bookmark list that OnClosing writes back with SaveFile.
            baUser.LoadFile(null);
            // mCheckVerBehavior is still Indeterminate at this point, so restoring chkCheckVer
            // also copies the saved value into lastCheckVerUserChecked through its CheckedChanged
            // handler.
            FormSet.GetSet(chkCheckLinks, Branding.AppName, "");
            ((CheckBoxX)chkCheckVer).Checked = Convert.ToBoolean(FormSet.GetIt2(Branding.AppName, ((Control)chkCheckVer).Name, Convert.ToString(((CheckBoxX)chkCheckVer).Checked)));
        }
    }

    protected override void Dispose(bool disposing)
    {
        if (disposing && components != null)
        {
            components.Dispose();
        }

        base.Dispose(disposing);
    }

    /// <summary>
    /// Designer layout; both update buttons start disabled until SetState enables them, and
    /// btnCancel is the form's CancelButton.
    /// </summary>
    [DebuggerStepThrough]
    private void InitializeComponent()
    {
        this.components = new System.ComponentModel.Container();
        System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(UpdateForm));
        langRes1 = new AlleVia.Common.LangRes(components);
        paState = new AlleVia.Common.UserInterfaces.Controls.AbsolutePanelC();
        rdbAllStd = new AlleVia.Common.UserInterfaces.Controls.RadioButtonC();
        rdbAllDB = new AlleVia.Common.UserInterfaces.Controls.RadioButtonC();
        imButtons = new System.Windows.Forms.ImageList(components);
        paButtons = new AlleVia.Common.UserInterfaces.Controls.AbsolutePanelC();
        btnUpdateAll = new AlleVia.Common.UserInterfaces.Controls.ButtonC();
        chkCheckVer = new AlleVia.Common.UserInterfaces.Controls.CheckBoxC();
        chkCheckLinks = new AlleVia.Common.UserInterfaces.Controls.CheckBoxC();
        btnCancel = new AlleVia.Common.UserInterfaces.Controls.ButtonC();
        btnUpdateSel = new AlleVia.Common.UserInterfaces.Controls.ButtonC();
        dgrUser = new AlleVia.SMAP.Document.DocGroupReport(components);
        baUser = new AlleVia.SMAP.Document.BookmarkArray();
        paCategories = new AlleVia.Common.UserInterfaces.Controls.AbsolutePanelC();
        cvCategories = new AlleVia.SMAP.Controls.CatViewer();
        cdrAll = new AlleVia.SMAP.Document.CatDictReport(components);
        lblCategories = new AlleVia.Common.UserInterfaces.Controls.LabelC();
        pnlMain = new AlleVia.Common.UserInterfaces.Controls.AbsolutePanelC();
        RibbonMainC1 = new AlleVia.Common.UserInterfaces.Controls.RibbonMainC();
        btnHelp = new AlleVia.Common.UserInterfaces.Controls.ToolStripMenuItemC();
        ((System.ComponentModel.ISupportInitialize)langRes1).BeginInit();
        ((System.Windows.Forms.Control)paState).SuspendLayout();
        ((System.Windows.Forms.Control)paButtons).SuspendLayout();
        ((System.ComponentModel.ISupportInitialize)dgrUser).BeginInit();
        ((System.Windows.Forms.Control)paCategories).SuspendLayout();
        ((System.ComponentModel.ISupportInitialize)cdrAll).BeginInit();
        ((System.Windows.Forms.Control)pnlMain).SuspendLayout();
        ((System.Windows.Forms.Control)this).SuspendLayout();
        langRes1.SetLRSable(vlValidator, AlleVia.Common.LRSOption.Yes);
        langRes1.ControlClass = "UpdateForm";
        langRes1.Namespace = "";
        langRes1.Parent = this;
        ((System.Windows.Forms.Control)paState).Controls.Add((System.Windows.Forms.Control)(object)rdbAllStd);
        ((System.Windows.Forms.Control)paState).Controls.Add((System.Windows.Forms.Control)(object)rdbAllDB);
        paState.DisabledBackColor = System.Drawing.Color.Empty;
        ((System.Windows.Forms.Control)paState).Dock = System.Windows.Forms.DockStyle.Top;
        paState.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 238);
        ((System.Windows.Forms.Control)paState).Location = new System.Drawing.Point(0, 0);
        langRes1.SetLRSable((System.ComponentModel.IComponent)(object)paState, AlleVia.Common.LRSOption.Yes);
        ((System.Windows.Forms.Control)paState).Name = "paState";
        paState.Padding = new System.Windows.Forms.Padding(12, 8, 12, 0);
        ((System.Windows.Forms.Control)paState).Size = new System.Drawing.Size(430, 44);
        ((System.Windows.Forms.Control)paState).TabIndex = 0;
        rdbAllStd.BackColor = System.Drawing.Color.Transparent;
        rdbAllStd.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
        rdbAllStd.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton;
        rdbAllStd.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 238);
        rdbAllStd.Location = new System.Drawing.Point(193, 12);
        langRes1.SetLRSable((System.ComponentModel.IComponent)(object)rdbAllStd, AlleVia.Common.LRSOption.Yes);
        ((System.Windows.Forms.Control)rdbAllStd).Name = "rdbAllStd";
        ((System.Windows.Forms.Control)rdbAllStd).Size = new System.Drawing.Size(70, 16);
        rdbAllStd.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
        ((System.Windows.Forms.Control)rdbAllStd).TabIndex = 1;
        ((System.Windows.Forms.Control)(object)rdbAllStd).Text = "#All Parts";
        rdbAllDB.BackColor = System.Drawing.Color.Transparent;
        rdbAllDB.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
        rdbAllDB.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton;
        rdbAllDB.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 238);
        rdbAllDB.Location = new System.Drawing.Point(12, 12);
        langRes1.SetLRSable((System.ComponentModel.IComponent)(object)rdbAllDB, AlleVia.Common.LRSOption.Yes);
        ((System.Windows.Forms.Control)rdbAllDB).Name = "rdbAllDB";
        ((System.Windows.Forms.Control)rdbAllDB).Size = new System.Drawing.Size(60, 16);
        rdbAllDB.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
        ((System.Windows.Forms.Control)rdbAllDB).TabIndex = 0;
        ((System.Windows.Forms.Control)(object)rdbAllDB).Text = "#All DB";
        imButtons.ImageStream = (System.Windows.Forms.ImageListStreamer)resources.GetObject("imButtons.ImageStream");
        langRes1.SetLRSable((System.ComponentModel.IComponent)(object)imButtons, AlleVia.Common.LRSOption.Yes);
        imButtons.TransparentColor = System.Drawing.Color.Transparent;
        imButtons.Images.SetKeyName(0, "");
        imButtons.Images.SetKeyName(1, "");
        imButtons.Images.SetKeyName(2, "");
        imButtons.Images.SetKeyName(3, "");
        imButtons.Images.SetKeyName(4, "");
        imButtons.Images.SetKeyName(5, "");
        imButtons.Images.SetKeyName(6, "");
        ((System.Windows.Forms.Control)paButtons).Controls.Add((System.Windows.Forms.Control)(object)btnUpdateAll);
        ((System.Windows.Forms.Control)paButtons).Controls.Add((System.Windows.Forms.Control)(object)chkCheckVer);
        ((System.Windows.Forms.Control)paButtons).Controls.Add((System.Windows.Forms.Control)(object)chkCheckLinks);
        ((System.Windows.Forms.Control)paButtons).Controls.Add((System.Windows.Forms.Control)(object)btnCancel);
        ((System.Windows.Forms.Control)paButtons).Controls.Add((System.Windows.Forms.Control)(object)btnUpdateSel);
        paButtons.DisabledBackColor = System.Drawing.Color.Empty;
        ((System.Windows.Forms.Control)paButtons).Dock = System.Windows.Forms.DockStyle.Bottom;
        paButtons.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 238);
        ((System.Windows.Forms.Control)paButtons).Location = new System.Drawing.Point(0, 305);
        langRes1.SetLRSable((System.ComponentModel.IComponent)(object)paButtons, AlleVia.Common.LRSOption.Yes);
        ((System.Windows.Forms.Control)paButtons).Name = "paButtons";
        ((System.Windows.Forms.Control)paButtons).Size = new System.Drawing.Size(430, 84);
        ((System.Windows.Forms.Control)paButtons).TabIndex = 2;
        ((System.Windows.Forms.Control)btnUpdateAll).AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton;
        ((System.Windows.Forms.Control)btnUpdateAll).Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
        ((ButtonX)btnUpdateAll).ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground;
        ((System.Windows.Forms.Control)btnUpdateAll).Enabled = false;
        btnUpdateAll.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 238);
        ((System.Windows.Forms.Control)btnUpdateAll).Location = new System.Drawing.Point(22, 48);
        langRes1.SetLRSable((System.ComponentModel.IComponent)(object)btnUpdateAll, AlleVia.Common.LRSOption.Yes);
        ((System.Windows.Forms.Control)btnUpdateAll).Name = "btnUpdateAll";
        ((System.Windows.Forms.Control)btnUpdateAll).Size = new System.Drawing.Size(128, 28);
        ((PopupItemControl)btnUpdateAll).Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
        ((System.Windows.Forms.Control)btnUpdateAll).TabIndex = 2;
        ((System.Windows.Forms.Control)btnUpdateAll).Text = "#Update all";
        ((CheckBoxX)chkCheckVer).BackColor = System.Drawing.Color.Transparent;
        chkCheckVer.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
        chkCheckVer.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 238);
        ((System.Windows.Forms.Control)chkCheckVer).Location = new System.Drawing.Point(12, 12);
        langRes1.SetLRSable((System.ComponentModel.IComponent)(object)chkCheckVer, AlleVia.Common.LRSOption.Yes);
        ((System.Windows.Forms.Control)chkCheckVer).Name = "chkCheckVer";
        ((System.Windows.Forms.Control)chkCheckVer).Size = new System.Drawing.Size(99, 16);
        chkCheckVer.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
        ((System.Windows.Forms.Control)chkCheckVer).TabIndex = 0;
        ((System.Windows.Forms.Control)(object)chkCheckVer).Text = "#Check Version";
        ((CheckBoxX)chkCheckLinks).BackColor = System.Drawing.Color.Transparent;
        chkCheckLinks.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
        chkCheckLinks.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 238);
        ((System.Windows.Forms.Control)chkCheckLinks).Location = new System.Drawing.Point(172, 12);
        langRes1.SetLRSable((System.ComponentModel.IComponent)(object)chkCheckLinks, AlleVia.Common.LRSOption.Yes);
        ((System.Windows.Forms.Control)chkCheckLinks).Name = "chkCheckLinks";
        ((System.Windows.Forms.Control)chkCheckLinks).Size = new System.Drawing.Size(82, 16);
        chkCheckLinks.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
        ((System.Windows.Forms.Control)chkCheckLinks).TabIndex = 1;
        ((System.Windows.Forms.Control)(object)chkCheckLinks).Text = "#Scan Links";
        ((System.Windows.Forms.Control)(object)chkCheckLinks).Visible = false;
        ((System.Windows.Forms.Control)btnCancel).AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton;
        ((System.Windows.Forms.Control)btnCancel).Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
        ((ButtonX)btnCancel).ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground;
        ((ButtonX)btnCancel).DialogResult = System.Windows.Forms.DialogResult.Cancel;
        btnCancel.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 238);
        ((System.Windows.Forms.Control)btnCancel).Location = new System.Drawing.Point(290, 48);
        langRes1.SetLRSable((System.ComponentModel.IComponent)(object)btnCancel, AlleVia.Common.LRSOption.Yes);
        ((System.Windows.Forms.Control)btnCancel).Name = "btnCancel";
        ((System.Windows.Forms.Control)btnCancel).Size = new System.Drawing.Size(128, 28);
        ((PopupItemControl)btnCancel).Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
        ((System.Windows.Forms.Control)btnCancel).TabIndex = 4;
        ((System.Windows.Forms.Control)btnCancel).Text = "#Cancel";
        ((System.Windows.Forms.Control)btnUpdateSel).AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton;
        ((System.Windows.Forms.Control)btnUpdateSel).Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
        ((ButtonX)btnUpdateSel).ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground;
        ((System.Windows.Forms.Control)btnUpdateSel).Enabled = false;
        btnUpdateSel.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 238);
        ((System.Windows.Forms.Control)btnUpdateSel).Location = new System.Drawing.Point(156, 48);
        langRes1.SetLRSable((System.ComponentModel.IComponent)(object)btnUpdateSel, AlleVia.Common.LRSOption.Yes);
        ((System.Windows.Forms.Control)btnUpdateSel).Name = "btnUpdateSel";
        ((System.Windows.Forms.Control)btnUpdateSel).Size = new System.Drawing.Size(128, 28);
        ((PopupItemControl)btnUpdateSel).Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
        ((System.Windows.Forms.Control)btnUpdateSel).TabIndex = 3;
        ((System.Windows.Forms.Control)btnUpdateSel).Text = "#Update selected";
        ((BaseReport)dgrUser).DataSource = baUser;
        langRes1.SetLRSable((System.ComponentModel.IComponent)(object)dgrUser, AlleVia.Common.LRSOption.Yes);
        langRes1.SetLRSable((System.ComponentModel.IComponent)(object)baUser, AlleVia.Common.LRSOption.Yes);
        baUser.Online = true;
        baUser.SourceFileName = "DBAUpdateUsr.bmk";
        ((System.Windows.Forms.Control)paCategories).Controls.Add((System.Windows.Forms.Control)(object)cvCategories);
        ((System.Windows.Forms.Control)paCategories).Controls.Add((System.Windows.Forms.Control)(object)lblCategories);
        paCategories.DisabledBackColor = System.Drawing.Color.Empty;
        ((System.Windows.Forms.Control)paCategories).Dock = System.Windows.Forms.DockStyle.Fill;
        paCategories.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 238);
        ((System.Windows.Forms.Control)paCategories).Location = new System.Drawing.Point(0, 44);
        langRes1.SetLRSable((System.ComponentModel.IComponent)(object)paCategories, AlleVia.Common.LRSOption.Yes);
        ((System.Windows.Forms.Control)paCategories).Name = "paCategories";
        paCategories.Padding = new System.Windows.Forms.Padding(4, 0, 4, 0);
        ((System.Windows.Forms.Control)paCategories).Size = new System.Drawing.Size(430, 261);
        ((System.Windows.Forms.Control)paCategories).TabIndex = 1;
        ((TreeView)cvCategories).CheckBoxes = true;
        cvCategories.Datasource_NEW = cdrAll;
        ((System.Windows.Forms.Control)cvCategories).Dock = System.Windows.Forms.DockStyle.Fill;
        ((System.Windows.Forms.Control)cvCategories).Location = new System.Drawing.Point(4, 16);
        langRes1.SetLRSable((System.ComponentModel.IComponent)(object)cvCategories, AlleVia.Common.LRSOption.Yes);
        ((System.Windows.Forms.Control)cvCategories).Name = "cvCategories";
        cvCategories.SaveFileName = "DBACatUpdate.exp";
        ((System.Windows.Forms.Control)cvCategories).Size = new System.Drawing.Size(422, 245);
        ((System.Windows.Forms.Control)cvCategories).TabIndex = 1;
        langRes1.SetLRSable((System.ComponentModel.IComponent)(object)cdrAll, AlleVia.Common.LRSOption.Yes);
        ((System.Windows.Forms.Control)lblCategories).BackColor = System.Drawing.Color.Transparent;
        lblCategories.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
        ((System.Windows.Forms.Control)lblCategories).Dock = System.Windows.Forms.DockStyle.Top;
        lblCategories.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 238);
        ((System.Windows.Forms.Control)lblCategories).Location = new System.Drawing.Point(4, 0);
        langRes1.SetLRSable((System.ComponentModel.IComponent)(object)lblCategories, AlleVia.Common.LRSOption.Yes);
        ((System.Windows.Forms.Control)lblCategories).Name = "lblCategories";
        ((System.Windows.Forms.Control)lblCategories).Size = new System.Drawing.Size(162, 16);
        lblCategories.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
        ((System.Windows.Forms.Control)lblCategories).TabIndex = 0;
        ((System.Windows.Forms.Control)(object)lblCategories).Text = "#Checked categories for update:";
        pnlMain.CanvasColor = System.Drawing.SystemColors.Control;
        pnlMain.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
        ((System.Windows.Forms.Control)pnlMain).Controls.Add((System.Windows.Forms.Control)(object)paCategories);
        ((System.Windows.Forms.Control)pnlMain).Controls.Add((System.Windows.Forms.Control)(object)paState);
        ((System.Windows.Forms.Control)pnlMain).Controls.Add((System.Windows.Forms.Control)(object)paButtons);
        pnlMain.DisabledBackColor = System.Drawing.Color.Empty;
        ((System.Windows.Forms.Control)pnlMain).Dock = System.Windows.Forms.DockStyle.Fill;
        pnlMain.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 238);
        ((System.Windows.Forms.Control)pnlMain).Location = new System.Drawing.Point(5, 29);
        langRes1.SetLRSable((System.ComponentModel.IComponent)(object)pnlMain, AlleVia.Common.LRSOption.No);
        ((System.Windows.Forms.Control)pnlMain).Name = "pnlMain";
        ((System.Windows.Forms.Control)pnlMain).Size = new System.Drawing.Size(430, 389);
        pnlMain.Style.Alignment = System.Drawing.StringAlignment.Center;
        pnlMain.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground;
        pnlMain.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine;
        pnlMain.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder;
        pnlMain.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText;
        pnlMain.Style.GradientAngle = 90;
        ((System.Windows.Forms.Control)pnlMain).TabIndex = 0;
        ((System.Windows.Forms.Control)(object)pnlMain).Text = "AbsolutePanelC1";
        RibbonMainC1.AutoExpand = false;
        ((System.Windows.Forms.Control)RibbonMainC1).BackColor = System.Drawing.Color.FromArgb(255, 255, 255);
        RibbonMainC1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
        RibbonMainC1.CanCustomize = false;
        RibbonMainC1.CaptionHeight = 26;
        RibbonMainC1.CaptionVisible = true;
        ((System.Windows.Forms.Control)RibbonMainC1).Dock = System.Windows.Forms.DockStyle.Top;
        RibbonMainC1.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 238);
        ((System.Windows.Forms.Control)RibbonMainC1).ForeColor = System.Drawing.Color.Black;
        RibbonMainC1.KeyTipsFont = new System.Drawing.Font("Tahoma", 7f);
        ((System.Windows.Forms.Control)RibbonMainC1).Location = new System.Drawing.Point(5, 1);
        langRes1.SetLRSable((System.ComponentModel.IComponent)(object)RibbonMainC1, AlleVia.Common.LRSOption.No);
        ((System.Windows.Forms.Control)RibbonMainC1).Name = "RibbonMainC1";
        RibbonMainC1.QuickToolbarItems.AddRange(new DevComponents.DotNetBar.BaseItem[1] { btnHelp });
        ((System.Windows.Forms.Control)RibbonMainC1).Size = new System.Drawing.Size(430, 28);
        RibbonMainC1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
        RibbonMainC1.SystemText.MaximizeRibbonText = "&Maximize the Ribbon";
        RibbonMainC1.SystemText.MinimizeRibbonText = "Mi&nimize the Ribbon";
        RibbonMainC1.SystemText.QatAddItemText = "&Add to Quick Access Toolbar";
        RibbonMainC1.SystemText.QatCustomizeMenuLabel = "<b>Customize Quick Access Toolbar</b>";
        RibbonMainC1.SystemText.QatCustomizeText = "&Customize Quick Access Toolbar...";
        RibbonMainC1.SystemText.QatDialogAddButton = "&Add >>";
        RibbonMainC1.SystemText.QatDialogCancelButton = "Cancel";
        RibbonMainC1.SystemText.QatDialogCaption = "Customize Quick Access Toolbar";
        RibbonMainC1.SystemText.QatDialogCategoriesLabel = "&Choose commands from:";
        RibbonMainC1.SystemText.QatDialogOkButton = "OK";
        RibbonMainC1.SystemText.QatDialogPlacementCheckbox = "&Place Quick Access Toolbar below the Ribbon";
        RibbonMainC1.SystemText.QatDialogRemoveButton = "&Remove";
        RibbonMainC1.SystemText.QatPlaceAboveRibbonText = "&Place Quick Access Toolbar above the Ribbon";
        RibbonMainC1.SystemText.QatPlaceBelowRibbonText = "&Place Quick Access Toolbar below the Ribbon";
        RibbonMainC1.SystemText.QatRemoveItemText = "&Remove from Quick Access Toolbar";
        RibbonMainC1.TabGroupHeight = 0;
        ((System.Windows.Forms.Control)RibbonMainC1).TabIndex = 1;
        ((System.Windows.Forms.Control)RibbonMainC1).Text = "@ribbonMainC1";
        ((ButtonItem)btnHelp).AutoExpandOnClick = true;
        ((ButtonItem)btnHelp).ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText;
        ((ButtonItem)btnHelp).ImageFixedSize = new System.Drawing.Size(16, 16);
        ((BaseItem)btnHelp).ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far;
        langRes1.SetLRSable((System.ComponentModel.IComponent)(object)btnHelp, AlleVia.Common.LRSOption.Yes);
        ((BaseItem)btnHelp).Name = "btnHelp";
        ((BaseItem)btnHelp).Shortcuts.Add(DevComponents.DotNetBar.eShortcut.F1);
        ((BaseItem)btnHelp).Tooltip = "Open the help file";
        btnHelp.ToolTipText = "Open the help file";
        base.AutoScaleDimensions = new System.Drawing.SizeF(96f, 96f);
        CancelButton = (System.Windows.Forms.IButtonControl)btnCancel;
        base.ClientSize = new System.Drawing.Size(440, 423);
        ((System.Windows.Forms.Control)this).Controls.Add((System.Windows.Forms.Control)(object)pnlMain);
        ((System.Windows.Forms.Control)this).Controls.Add((System.Windows.Forms.Control)(object)RibbonMainC1);
        base.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow;
        base.FormType = AlleVia.Common.UserInterfaces.Controls.FormC.eFormType.FloatingWindow;
        base.HelpKeyword = "Updating_Standard_Parts.htm";
        base.Icon = (System.Drawing.Icon)resources.GetObject("$this.Icon");
        langRes1.SetLRSable((System.ComponentModel.IComponent)(object)this, AlleVia.Common.LRSOption.Yes);
        base.MinimumSize = new System.Drawing.Size(440, 350);
        ((System.Windows.Forms.Control)this).Name = "UpdateForm";
        base.ShowIcon = false;
        ((System.Windows.Forms.Control)this).Text = "#Document Update";
        ((System.ComponentModel.ISupportInitialize)langRes1).EndInit();
        ((System.Windows.Forms.Control)paState).ResumeLayout(false);
        ((System.Windows.Forms.Control)paState).PerformLayout();
        ((System.Windows.Forms.Control)paButtons).ResumeLayout(false);
        ((System.Windows.Forms.Control)paButtons).PerformLayout();
        ((System.ComponentModel.ISupportInitialize)dgrUser).EndInit();
        ((System.Windows.Forms.Control)paCategories).ResumeLayout(false);
        ((System.Windows.Forms.Control)paCategories).PerformLayout();
        ((System.ComponentModel.ISupportInitialize)cdrAll).EndInit();
        ((System.Windows.Forms.Control)pnlMain).ResumeLayout(false);
        ((System.Windows.Forms.Control)this).ResumeLayout(false);
    }

    /// <summary>
    /// Rebinds the category tree to the admin form's report. With StdDocCount 0 and UserDocCount 3,
    /// All DB stays enabled and All Parts is disabled.
    /// </summary>
    protected void SetAdmin()
    {
        dgrUser.Pfilter.Clear();
        dgrUser.DAfilter.Clear();
        if (mAdmin == null)
        {
            cvCategories.Datasource_NEW = null;
        }
        else
        {
            cvCategories.Datasource_NEW = mAdmin.ctrSTD.CatDictReport1;
            mAdmin.ctrSTD.CatDictReport1.NotifyAfterDataChange();
            ((System.Windows.Forms.Control)rdbAllDB).Enabled = mAdmin.StdDocCount + mAdmin.UserDocCount > 0;
            ((System.Windows.Forms.Control)rdbAllStd).Enabled = mAdmin.StdDocCount > 0;
        }

        // Rebind runs after both filters are cleared, so the user report shows unfiltered data.
        dgrUser.Rebind();
    }

    /// <summary>
    /// Shows the parts finder modally under a wait cursor; when no selection comes back, the
    /// bookmark list stays unchanged.
    /// </summary>
    protected void SelectUserDocs()
    {
        ((System.Windows.Forms.Control)this).Cursor = System.Windows.Forms.Cursors.WaitCursor;
        frmAdmin.EnsurePF();
        frmAdmin.frmPF.ShowDialog();
        ((System.Windows.Forms.Control)this).Cursor = System.Windows.Forms.Cursors.Default;
        if (frmAdmin.actSelect.SelectedDocuments != null)
        {
            baUser.AddBookmarks(frmAdmin.actSelect.SelectedDocuments);
        }
    }

    protected bool EnableUpdateSelStd()
    {
        return cvCategories.AnyNodeChecked;
    }

    protected bool EnableUpdateSelUser()
    {
        return baUser.Count > 0;
    }

    protected override void OnLoad(EventArgs e)
    {
        // Clears any result from an earlier showing of the form.
        mUpdateResult = UpdateTypeEnum.NONE;
        base.OnLoad(e);
        SetAdmin();
        // A missing setting defaults to 0, which is ALL_DB; a stored -1 (NONE) falls back to
        // ALL_DB below.
        UpdateType = (UpdateTypeEnum)Convert.ToInt32(FormSet.GetIt2(Branding.AppName, "UpdateType", Convert.ToString(0)));
        if (UpdateType == UpdateTypeEnum.NONE)
        {
            UpdateType = UpdateTypeEnum.ALL_DB;
        }

        // The setter calls SetState only on a change, so this call applies the state even when the
        // loaded value matched.
        SetState();
    }

    protected override void OnClosing(CancelEventArgs e)
    {
        baUser.SaveFile(null, false);
        // Must run before UpdateType is reset to NONE below, or NONE would be the value saved.
        FormSet.SaveIt(Branding.AppName, "UpdateType", Convert.ToString((int)UpdateType));
        FormSet.SaveSet(chkCheckLinks, Branding.AppName, "");
        FormSet.SaveIt(Branding.AppName, ((Control)chkCheckVer).Name, Convert.ToString(lastCheckVerUserChecked));
        // Resetting to NONE makes the next OnLoad assignment count as a change and resync the
        // radios.
        UpdateType = UpdateTypeEnum.NONE;
        base.OnClosing(e);
    }

    protected virtual void SetState()
    {
        ((System.Windows.Forms.Control)paCategories).Enabled = (int)mUpdateType > 0;
        // The box is forced unchecked for USER_ALL or when there are no standard documents;
        // otherwise the user controls it.
        CheckVerBehavior = ((mUpdateType == UpdateTypeEnum.USER_ALL) | (mAdmin.StdDocCount == 0) ? CheckState.Unchecked : CheckState.Indeterminate);
        // Only ALL_DB and STANDARD_ALL set the buttons; any other type leaves them as they were.
        switch (mUpdateType)
        {
        case UpdateTypeEnum.ALL_DB:
            ((System.Windows.Forms.Control)btnUpdateAll).Enabled = mAdmin.StdDocCount > 0;
            ((System.Windows.Forms.Control)btnUpdateSel).Enabled = false;
            break;
        case UpdateTypeEnum.STANDARD_ALL:
            ((System.Windows.Forms.Control)btnUpdateSel).Enabled = EnableUpdateSelStd();
            ((System.Windows.Forms.Control)btnUpdateAll).Enabled = mAdmin.StdDocCount > 0;
            break;
        }
    }

    private void rdbAllDB_CheckedChanged(object sender, EventArgs e)
    {
        // There are only two radios, so clearing All DB means All Parts was chosen.
        if (((CheckBoxX)rdbAllDB).Checked)
        {
            UpdateType = UpdateTypeEnum.ALL_DB;
        }
        else
        {
            UpdateType = UpdateTypeEnum.STANDARD_ALL;
        }
    }

    private void cvCategories_AnyCheckedChanged(object sender, EventArgs e)
    {
        ((System.Windows.Forms.Control)btnUpdateSel).Enabled = EnableUpdateSelStd();
    }

    private void chkCheckVer_CheckedChanged(object sender, EventArgs e)
    {
        // Only changes made while the user controls the box are remembered.
        if (mCheckVerBehavior == CheckState.Indeterminate)
        {
            lastCheckVerUserChecked = ((CheckBoxX)chkCheckVer).Checked;
        }
    }

    private void btnCancel_Click(object sender, EventArgs e)
    {
        base.DialogResult = System.Windows.Forms.DialogResult.Cancel;
        Close();
    }

    private void btnUpdateSel_Click(object sender, EventArgs e)
    {
        // Example: STANDARD_ALL (1) + 2 gives STANDARD_SELECTED (3).
        mUpdateResult = (UpdateTypeEnum)((int)mUpdateType + 2);
        base.DialogResult = System.Windows.Forms.DialogResult.OK;
    }

    private void btnUpdateAll_Click(object sender, EventArgs e)
    {
        // The result is the current type unchanged, e.g. ALL_DB or STANDARD_ALL.
        mUpdateResult = mUpdateType;
        base.DialogResult = System.Windows.Forms.DialogResult.OK;
    }

    private void miRemoveAll_Click(object sender, EventArgs e)
    {
        // Empties the user bookmark list, after which EnableUpdateSelUser returns false.
        baUser.ClearBookmarks();
    }

    public override void Localize(AlleVia.Common.ILRS Lrs)
    {
        // Works only through langRes1; the Lrs argument is not read.
        langRes1.CallInEndInit = true;
        langRes1.EndInit();
    }
}
