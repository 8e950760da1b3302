/*
 * Builds a document report table with an extra boolean IsSelected column that marks each row whose
 * document is a key of CheckedDocs.
 */
namespace AlleVia.SMAP.DBAdmin
{
    using AlleVia.SMAP.Base;
    using AlleVia.SMAP.Document;
    using System.Collections;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.Data;

    public class CheckedDocGroupReport : DocGroupReport
    {
        public const string COLUMN_IS_SELECTED_NAME = "IsSelected";
        protected IDictionary<I_Document, I_Document> mCheckedDocs;

        [DefaultValue(typeof(ICollection<I_Document>), (string)null)]
        public IDictionary<I_Document, I_Document> CheckedDocs
        {
            get
            {
                return this.mCheckedDocs;
            }
            set
            {
                this.mCheckedDocs = value;
            }
        }

        public CheckedDocGroupReport()
        {
        }

        public CheckedDocGroupReport(IContainer Container) : this()
        {
            Container.Add(this);
        }

        /// <summary>
        /// Runs for each row as its document is enumerated; with CheckedDocs null the cell keeps
        /// the column default false, otherwise it is true only when the current document is a key,
        /// matched by the dictionary's own comparer.
        /// </summary>
        protected override void BeforeNewRowAdded(DataRow R, IEnumerator enumDoc)
        {
            base.BeforeNewRowAdded(R, enumDoc);
            if (this.mCheckedDocs != null)
            {
                I_Document key = (I_Document)enumDoc.Current;
                R["IsSelected"] = this.mCheckedDocs.ContainsKey(key);
            }
        }

        protected override void SetUpColumns(List<int> ignoredColumnIDs)
        {
            // The selection column is created before the base report adds its own columns, with an
            // empty caption and false as default.
            DataColumn column = base.AddCol("IsSelected", typeof(bool));
            column.Caption = "";
            column.DefaultValue = false;
            base.SetUpColumns(ignoredColumnIDs);
        }
    }
}
