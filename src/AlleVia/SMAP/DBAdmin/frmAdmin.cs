/*
 * Declares the state of a Windows Forms admin window built on FormC. Its fields cover ribbon
 * panels, bars and buttons alongside CommandC objects, context-menu items for categories and
 * parts, and labels on a counter bar and a file-path bar. Instance fields hold view state and
 * cached counts. Static fields hold state shared by every instance, such as the license client,
 * the mode, the log and a PFForm reference. Dispose releases the component container before
 * handing off to the base form's disposal.
 */
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using System.Xml.Serialization;
using C1.Win.C1Command;
using AlleVia.Common;
using AlleVia.Common.UserInterfaces.Controls;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Base.Controls;
using AlleVia.SMAP.Controls;
using AlleVia.SMAP.PartFinderLib;
using DevComponents.DotNetBar;
using Microsoft.VisualBasic;

namespace AlleVia.SMAP.DBAdmin
{
    public partial class frmAdmin : FormC, IHelpProvider
    {
        /// <summary>
        /// Has no initializer, so it stays null until code assigns an array; any read before that
        /// must expect null.
        /// </summary>
        private int[] ColumnsWidths;
        /// <summary>
        /// Both flags start false, so any logic gated on them stays off until code sets them.
        /// </summary>
        bool LoadOK = false;
        bool ChangeCount = false;
        /// <summary>
        /// Being readonly, this width can only be set here or in a constructor and cannot change
        /// afterwards.
        /// </summary>
        private readonly int _BasestpTimeWidth;

        /// <summary>
        /// Holds the page currently in use through the I_AdminPage interface; it is null until a
        /// page is assigned.
        /// </summary>
        private I_AdminPage ActivePage;
        private bool bSupress;
        /// <summary>
        /// Static, so one value is shared by every instance of the form rather than held per
        /// window.
        /// </summary>
        internal static string TextHeader;
        internal C1Command cmxFExtendDocs;

        internal AbsolutePanelC pnlMain;

        internal RibbonMainC ribbonMain;

        internal RibbonPanel rbpHome;
        internal RibbonBar rbbAddParts;
        internal ButtonItemC btnAddPart;
        internal ButtonItemC btnAddParts;
        internal ButtonItemC btnAddFromLibs;
        internal ButtonItemC btnSPAssistant;
        internal ButtonItemC btnSmartInstaller;
        internal RibbonBar rbbDatabase;
        internal ButtonItemC btnDBManager;
        internal RibbonPanel rbpSettings;
        internal RibbonBar rbbSettings;
        internal ButtonItemC btnSelectedProperties;
        internal ButtonItemC btnPriorities;
        internal ButtonItemC btnLogFile;
        internal RibbonPanel rbpTools;
        internal RibbonBar rbbPart;
        internal ButtonItemC btnEditFileProperties;
        internal ButtonItemC btnLaunchPartEditor;
        internal ButtonItemC btnExtendParts;
        internal ButtonItemC btnOpenPart;
        internal ButtonItemC btnGeneratePart;
        internal ButtonItemC btnUpdate;
        internal RibbonBar rbbCategory;
        internal ButtonItemC btnCategoryGenerate;
        internal ButtonItemC btnCategoryGenerateAll;
        internal ButtonItemC btnCategoryDelete;
        internal RibbonTabItem rtabHome;
        internal RibbonTabItem rtabTools;
        internal RibbonTabItem rtabSetting;

        private ToolStripMenuItemC mnuAppearance;
        private StyleOptionButton btnAppearance;
        private ToolStripMenuItemC btnHelp;
        private ToolStripMenuItemC btnAbout;
        internal ContextMenuContainerC ContextMenuContainerC1;

        internal ButtonItemC mitCategoryGenerate;
        internal ButtonItemC mitCategoryGenerateAll;
        internal ButtonItemC mitCategoryDelete;
        internal ButtonItemC mitCatAddCustomProp;
        internal CommandC cmdCategorySetPriority;
        internal ButtonItemC cmCats;
        internal ButtonItemC mitSetCatPriority;
        internal ButtonItemC mitEditFileProperties;
        internal ButtonItemC mitLaunchPartEditor;
        internal ButtonItemC mitExtendParts;
        internal ButtonItemC mitOpenPart;
        internal ButtonItemC mitGeneratePart;
        internal ButtonItemC mitUpdate;
        internal ButtonItemC mitRemoveFromDB;
        internal ButtonItemC mitRemoveFromDBDelete;
        internal ButtonItemC mitSetPartPriority;
        internal ButtonItemC mitPartAddCustomProp;
        internal ButtonItemC cmParts;
        internal ButtonItemC btnUpdateDB;
        internal ButtonItemC btnCompactDB;
        internal ButtonItemC btnMigrateDB;
        internal ButtonItemC btnChangePaths;
        internal ButtonItemC btnRemoveFromDB;
        internal ButtonItemC btnRemoveFromDBDelete;
        internal ButtonItemC btnSetPartPriority;
        internal ButtonItemC btnPartAddCustomProp;
        internal ButtonItemC btnCategorySetPriority;
        internal ButtonItemC btnCategoryAddCutomProp;
        private ItemContainer itemContainer3;
        private HelpButtonC btnHelpSwitch;
        internal ButtonItemC btnMigrateToTC;
        internal CommandC cmdMigrateToTC;
        internal RibbonBar rbbView;
        internal LabelItem lblShowItems;
        internal ComboBoxItem cmbShowItems;
        private RibbonBar rbbCategoryView;
        private CatViewerSettingsItem catViewerSettings;
        internal RibbonBar rbbSearch;
        internal FindManagerItem findManager;
        internal LabelItem lblSerach;
        internal CommandC cmdRenameVersion;
        private ButtonItem mitCatRenameVersion;
        internal ButtonItemC btnRenameVersion;
        private ButtonItem btnUpgradeDatabase;
        internal CommandC cmdUpgradeDatabase;
        private ButtonItemC mitUpgradeCategory;
        private ItemContainer itemContainer5;
        private CheckBoxItemC chkReadSEInfo;
        private BarC barCounters;
        private LabelItem lblSelCats;
        private LabelItem lblSelCatsCount;
        private LabelItem lblSelParts;
        private LabelItem lblSelPartsCount;
        private LabelItem lblTotalCats;
        private LabelItem lblTotalCatsCount;
        private LabelItem lblTotalParts;
        private LabelItem lblTotalPartsCount;
        private BarC barFilePath;
        private LabelItem lblFilePath;
        private LabelItem lblWatch;
        private CommandC cmdCategoryExpand;
        private CommandC cmdCategoryCollapse;
        private ButtonItemC mitCatExpand;
        private ButtonItemC mitCatCollapse;

        /// <summary>
        /// Readonly, so its value is fixed once construction ends.
        /// </summary>
        private readonly bool __Design;
        /// <summary>
        /// Container for components; Dispose releases it only when it is non-null.
        /// </summary>
        private System.ComponentModel.IContainer components;


        /// <summary>
        /// The cached counts below start at zero, because int fields default to 0 until code
        /// assigns them.
        /// </summary>
        private int mCategoryCount;

        private int mStdDocCount;

        private int mUserDocCount;

        private int mProjCnt;
        internal STD ctrSTD;
        internal CommandC cmdCompactDB;
        internal CommandC cmdMigrateDB;
        internal CommandC cmdChangePaths;
        internal CommandC cmdAddPart;
        internal CommandC cmdAddParts;
        internal CommandC cmdAddFromLibs;
        internal CommandC cmdSPAssistant;
        internal CommandC cmdSmartInstaller;
        internal CommandC cmdDBManager;
        internal CommandC cmdSelectedProperties;
        internal CommandC cmdPriorities;
        internal CommandC cmdLogFile;
        internal CommandC cmdEditFileProperties;
        internal CommandC cmdLaunchPartEditor;
        internal CommandC cmdExtendParts;
        internal CommandC cmdOpenPart;
        internal CommandC cmdGeneratePart;
        internal CommandC cmdUpdate;
        internal CommandC cmdRemoveFromDB;
        internal CommandC cmdRemoveFromDBDelete;
        internal CommandC cmdSetPartPriority;
        internal CommandC cmdPartAddCustomProp;
        internal CommandC cmdCategoryGenerate;
        internal CommandC cmdCategoryGenerateAll;
        internal CommandC cmdCategoryDelete;
        internal CommandC cmdCategoryAddCutomProp;
        internal CommandC cmdUpdateDB;
        private LangRes langRes1;
        /// <summary>
        /// Starts null; code must create the list before it can add to it.
        /// </summary>
        private List<string> dropFiles;
        /// <summary>
        /// Static and explicitly null, so all instances share one license client and must handle
        /// the unset case.
        /// </summary>
        internal static Base.Licensing.LicenseClient LIC = null;

        /// <summary>
        /// Static, so every instance reads and writes the same mode value.
        /// </summary>
        internal static SMAP_MODE Mode;
        /// <summary>
        /// Releases managed resources only on an explicit dispose, then always defers to the base
        /// form.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            // The null check avoids a NullReferenceException when no component container was ever
            // created, and the disposing flag keeps managed cleanup off the finalizer path.
            if (disposing && components != null) components.Dispose();
            // Called in both the disposing and the finalizer case, so the base form always runs
            // its own cleanup.
            base.Dispose(disposing);
        }

        /// <summary>
        /// Microsoft.VisualBasic Collection shared across instances; it is null until assigned, so
        /// readers must check before use.
        /// </summary>
        internal static Collection CADExtFilter = null;

        /// <summary>
        /// One PFForm reference is shared by all instances and starts null.
        /// </summary>
        internal static PartFinderLib.PFForm frmPF = null;
        internal static ActionSelect actSelect;

        /// <summary>
        /// Static logger shared by every instance; nothing here creates it, so it is null until
        /// assigned.
        /// </summary>
        internal static Base.XLog_Logger AdminLog;

        /// <summary>
        /// Static flags that default to false until code sets them, and every instance sees the
        /// same values.
        /// </summary>
        internal static bool LIC_PROJ;
        internal static bool LIC_PR;

        /// <summary>
        /// Readonly, so this filter string is fixed once construction ends.
        /// </summary>
        private readonly string CadDocFilter;
        /// <summary>
        /// Protected, so derived forms can reach this update form directly.
        /// </summary>
        protected UpdateForm frmUpdate;
    }
}
