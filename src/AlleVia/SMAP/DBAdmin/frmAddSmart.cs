/*
 * Reads part categories from a local quick database, merges rows that share a branch into one
 * category each, and lets the user check categories to collect their source files. LoadData fills
 * model and AdditionalInfoDict. frmAddSmart_Load then binds model to the category viewer, and the
 * selection and OK handlers look up AdditionalInfoDict by the category IDs that LoadData assigned.
 * Selecting a node walks its subtree and writes a summary of categories and part counts into the
 * details box. OK copies the two option checkboxes and the file paths of the checked categories
 * into the public fields, then closes the dialog with OK.
 */
using AlleVia.Common;
using AlleVia.Common.UserInterfaces.Controls;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Base.Controls;
using AlleVia.SMAP.Base.DB.Executive;
using AlleVia.SMAP.Document;
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;

namespace AlleVia.SMAP.DBAdmin
{
    public partial class frmAddSmart : FormC
    {
        /// <summary>
        /// Counts every row the query returned, including rows skipped for a missing file and rows
        /// merged into an existing branch, so it can exceed the number of categories in the tree.
        /// </summary>
        private int TotalCategories;
        private CatDictReport model;

        public bool CheckVersion;
        public bool Log;
        public List<string> Files;

        /// <summary>
        /// Keyed by the sequential category ID set in LoadData; this is the only link from a tree
        /// node's ID back to its files and variant counts.
        /// </summary>
        private Dictionary<int, AdditionalInfo> AdditionalInfoDict = new Dictionary<int, AdditionalInfo>();
        #region Constructors
        public frmAddSmart()
        {
            InitializeComponent();

            base.Initialize(LocalLRS.CreateILRSx(), BaseSettings.SettingsManagerRoaming, Settings.CreateHelpSettings("DBAdmin", helpProvider1.GetHelpKeyword(this)));
            
            this.ctrlCatViewer.CatNodeSelected += this.CtrlCatViewer_CatNodeSelected;

            this.Shown += FrmAddSmart_Shown;
        }

        private void FrmAddSmart_Shown(object sender, EventArgs e)
        {
            // The count is null when the bound data is not an ICollection, and in that case no
            // warning is shown.
            var itemsCount = (this.ctrlCatViewer.Datasource_NEW.DataSource.Data as System.Collections.ICollection)?.Count;

            if (itemsCount != null && itemsCount == 0)
            {
                MsgBox.Create().Show(LocalLRS.GetStr("strNoMultipartsPresent"), MessageBoxIcon.Warning, Branding.AppName);
                // Setting DialogResult on a modal form closes it, so an empty list ends the dialog
                // right after it appears.
                this.DialogResult = DialogResult.Cancel;
            }
        }
        #endregion

        #region public methods
        public void LoadData()
        {
            string filePath = QuickDBTools.GetQuickDBFilePath();

            if (string.IsNullOrWhiteSpace(filePath))
            {
                throw new Exception(Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "dbaQuickDbNotFound", "#QuickDB not found"]);
            }

            LocalDb db = new LocalDb(filePath);

            db.TestConnection();

            var dt = db.GetCategories();

            // cbModel and the model field refer to the same report object; the form binds it
            // later, in its Load handler.
            var cbModel = model = new CatDictReport();
            var data = new CatDict();

            int i = 0;
            foreach (DataRow row in dt.Rows)
            {
                var sourceFilePath = row.Field<string>("sourcefilepath");

                var branch = row.Field<string>("branch");
                var aguid = row.Field<string>("aguid");
                var version = row.Field<int>("version");
                var count = row.Field<int>("count");
                var specification = row.Field<string>("specification");

                // Rows whose file does not exist under the standard folder are dropped, so a
                // branch whose files are all missing never becomes a category.
                var fi = Path.Combine(Settings.StandardFolder, sourceFilePath);
                if (File.Exists(fi))
                {
                    var multiInfo = new MultiparInfo(count, fi);

                    // Rows with the same branch merge into one category, and the first such row
                    // supplies its aguid, version and specification. For example, two rows for
                    // branch "A\B" with counts 3 and 4 give one category with two file entries,
                    // which add up to 7 parts.
                    var cat = data.FirstOrDefault(x => x.Branch == branch);

                    if (cat == null)
                    {
                        cat = data.getNew();
                        cat.Branch = branch;
                        cat.GUIDVer = new GUIDVer(aguid, version);
                        // IDs start at 0 and rise in the order branches are first seen.
                        cat.ID = i++;
                        cat.Specification = specification;

                        data.Add(cat);

                        var addInfo = new AdditionalInfo(cat);
                        addInfo.MultiparInfoList.Add(multiInfo);

                        AdditionalInfoDict.Add(cat.ID, addInfo);
                    }
                    else
                    {
                        AdditionalInfoDict[cat.ID].MultiparInfoList.Add(multiInfo);
                    }
                }
            }

            cbModel.DataSource = data;
            TotalCategories = dt.Rows.Count;
        }
        #endregion

        #region helper methods
        private void CtrlCatViewer_CatNodeSelected(CatNode cnode)
        {
            List<int> categories = new List<int>();

            GetEndNodesIds(cnode, ref categories);

            SetDetailsText(categories);
        }

        private void GetEndNodesIds(CatNode selectedNode, ref List<int> idList)
        {
            // Nodes with ID -1 are not collected, but their children are still visited. Selecting
            // a node with children therefore gathers the IDs of its whole subtree.
            if (selectedNode.ID != -1)
            {
                idList.Add(selectedNode.ID);
            }

            foreach (var item in selectedNode.Nodes)
            {
                GetEndNodesIds((CatNode)item, ref idList);
            }
        }

        List<string> GetSelectedSourceFiles()
        {
            var files = new List<string>();

            foreach (var s in ctrlCatViewer.CheckedCatIDs.GetIDs())
            {
                // The indexer throws if a checked ID has no entry in the dictionary.
                var info = AdditionalInfoDict[s];

                files.AddRange(info.MultiparInfoList.Select(x=>x.SourceFilePath));
            }

            return files;
        }

        private void SetDetailsText(List<int> categories)
        {
            int count = 0;

            StringBuilder sb = new StringBuilder();
            sb.AppendLine($"{ Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "dbaTotalCategories", "#Total categories:"] } {TotalCategories}");
            sb.AppendLine();
            sb.AppendLine($"{ Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "dbaSelectedCategories", "#Selected categories:"] } {categories.Count}");

            foreach (var id in categories)
            {
                var info = AdditionalInfoDict[id];

                sb.AppendLine($"{info.EndCategoryString}: {info.Category.Specification}");

                // Each category contributes the sum of the variant counts over all of its files.
                count += info.MultiparInfoList.Sum(m => m.VariantsCount);
            }

            sb.AppendLine();
            sb.AppendLine($"{ Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "dbaAddedParts", "#Added parts:"] } {count}");

            tbDetails.Text = sb.ToString();
        }
        #endregion

        private void btnOk_Click(object sender, EventArgs e)
        {
            this.CheckVersion = cbCheckVersion.Checked;
            this.Log = cbLogging.Checked;
            this.Files = GetSelectedSourceFiles();

            this.DialogResult = DialogResult.OK;
        }

        private void toolStripMenuItemC1_Click(object sender, EventArgs e)
        {
            Help.ShowHelp(this, this.HelpNamespace, this.HelpKeyword);
        }

        private void frmAddSmart_Load(object sender, EventArgs e)
        {
            // LoadData runs on a worker thread: the tree is bound here, on the UI thread.
            ctrlCatViewer.Datasource_NEW = model;
            ctrlCatViewer.CheckBoxes = true;
            if (this.ctrlCatViewer.Nodes.Count > 0)
            {
                this.ctrlCatViewer.SelectedNode = (CatNode)this.ctrlCatViewer.Nodes[0];
            }
        }

        #region helper classes
        private class AdditionalInfo
        {
            public I_Category Category { get; }

            public string EndCategoryString
            {
                get
                {
                    // LastIndexOf gives -1 when there is no backslash, so the +1 turns it into 0
                    // and the whole branch is returned. A branch of "Root\Sub\Leaf" gives "Leaf".
                    return Category.Branch.Substring(Category.Branch.LastIndexOf('\\') + 1);
                }
            }

            /// <summary>
            /// Holds one entry per existing source file in the category, in the order the query
            /// returned the rows.
            /// </summary>
            public List<MultiparInfo> MultiparInfoList { get; } = new List<MultiparInfo>();

            public AdditionalInfo(I_Category category)
            {
                Category = category;
            }
        }

        private class MultiparInfo
        {
            public int VariantsCount { get; }

            public string SourceFilePath { get; }

            public MultiparInfo(int variantsCount, string sourceFilePath)
            {
                this.VariantsCount = variantsCount;
                this.SourceFilePath = sourceFilePath;
            }
        }
        #endregion
    }
}
