/*
 * A document grid for a database admin view. The abstract base is bound to a document array, and
 * optionally a pager, through setUpDocs. It turns grid selection into DocumentSelected events that
 * carry the functions allowed for the selection. It also runs update, multi-edit, edit, open,
 * delete and generate actions on the selected rows. Subclasses supply the per-document update, the
 * refresh after an action and the option flags; StdListView fills these in by resynchronizing
 * files and categories. Bulk actions run between EventRememberStart and EventRememberEnd calls on
 * the array and end with ChangeFilter, which goes through the pager when one is set. Row 0 is the
 * header, and data rows are identified by their "id_doc" column.
 */
using AlleVia.Common;
using AlleVia.Common.Extensions;
using AlleVia.Common.Streams;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Base.Cad;
using AlleVia.SMAP.Base.Controls;
using AlleVia.SMAP.Base.DB;
using AlleVia.SMAP.Base.PDMCad;
using AlleVia.SMAP.Document;
using AlleVia.SMAP.PartEditor;
using AlleVia.SMAP.Utilities;
using C1.Win.C1FlexGrid;
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Windows.Forms;
using System.IO;
using AlleVia.SMAP.Controls;

namespace AlleVia.SMAP.DBAdmin
{
    public abstract class base_DocsCtr: AdminListView
    {
        /// <summary>
        /// Must be set through setUpDocs before any action runs; most methods cast it to DBDocArray
        /// and index it by document ID.
        /// </summary>
        protected I_SMAPDocArray active_array;
        /// <summary>
        /// May be null, in which case ChangeFilter refreshes the array itself instead of the pager.
        /// </summary>
        protected Pager active_pager;

        /// <summary>
        /// Gates the selection refresh in OnVisibleChanged; Dispose clears it so a visibility
        /// change during teardown raises no DocumentSelected.
        /// </summary>
        internal bool LoadOk = false;
        /// <summary>
        /// The document ID last resolved by ForceRowColChange; zero or negative means no document
        /// was found.
        /// </summary>
        protected int flexDocSelected;

        /// <summary>
        /// Kept as fields so that ShowProgressME, called through the MultiEdit progress event, can
        /// reach the progress form created in On_MultiEdit.
        /// </summary>
        MultiEdit MuEd;
        frmProgress f;

        /// <summary>
        /// Called once for each selected visible document in On_Update; an exception from one
        /// document is caught and the loop moves on to the next.
        /// </summary>
        protected abstract void Inner_Update(DBDocument D);

        /// <summary>
        /// Called once after the update loop, and only when at least one document was collected.
        /// </summary>
        protected abstract void Post_Update();
        /// <summary>
        /// Receives the category ID the document had before editing, so the subclass can deal with
        /// a category the edit may have left empty.
        /// </summary>
        protected abstract void Post_Edit(int OldCat);

        /// <summary>
        /// Computes the flags sent with every DocumentSelected event, from the rows currently
        /// selected.
        /// </summary>
        protected abstract DocFuncOptions SetUpDocOptions();

        public abstract DocFuncOptions SetUpVisibiltyOption();

        public abstract void CachingRefresh();

        public abstract void On_Register();

        public abstract void On_Edit();

        public abstract void On_Generate();

        public event ListCountChangedEventHandler ListCountChanged;

        /// <summary>
        /// Each tuple is a category ID paired with the number of documents deleted from it, as
        /// built by DeleteItems.
        /// </summary>
        public delegate void ListCountChangedEventHandler(Tuple<int, int>[] cat_cnt);

        protected void On_ListCountChanged(Tuple<int, int>[] cat_cnt)
        {
            ListCountChanged?.Invoke(cat_cnt);
        }

        public event AllCountChangedEventHandler AllCountChanged;

        public delegate void AllCountChangedEventHandler();

        protected void On_AllCountChanged()
        {
            AllCountChanged?.Invoke();
        }

        public event DocumentSelectedEventHandler DocumentSelected;

        public delegate void DocumentSelectedEventHandler(DocFuncOptions options, DBDocument D);

        protected void On_DocumentSelected(DocFuncOptions options, DBDocument D)
        {
            DocumentSelected?.Invoke(options, D);
        }

        public void setUpDocs(I_SMAPDocArray docs, Pager pag)
        {
            active_array = docs;
            active_pager = pag;
        }

        /// <summary>
        /// The current page is copied into StartPage before onFilterChanged is called on the pager.
        /// </summary>
        protected void ChangeFilter()
        {
            if (active_pager != null)
            {
                active_pager.StartPage = active_pager.Page;
                active_pager.onFilterChanged();
            }
            else
            {
                ((DBDocArray)active_array).onFilterChanged();
            }
        }

        protected override void Dispose(bool disposing)
        {
            LoadOk = false;
            base.Dispose(disposing);
        }

        /// <summary>
        /// Double-clicking a row opens the editor through the subclass's On_Edit, after the base
        /// handling.
        /// </summary>
        protected override void OnSelectedDoubleClick(EventArgs e)
        {
            base.OnSelectedDoubleClick(e);
            On_Edit();
        }

        protected override void OnAfterRowColChange(RangeEventArgs e)
        {
            base.OnAfterRowColChange(e);
            ForceRowColChange();
        }

        protected override void OnAfterSelChange(RangeEventArgs e)
        {
            base.OnAfterSelChange(e);
            ForceRowColChange();
        }
        /// <summary>
        /// Resolves the document to report. A positive SelectedID is used as it is. Otherwise, with
        /// no valid cell or only the header row (Rows.Count &lt;= 1), null is reported at once;
        /// with a valid cell, the id_doc of the current Row is used if that column exists. Example:
        /// SelectedID 0, Row 3 holds id_doc 42, and 42 is in the array, so the event carries
        /// document 42. An ID missing from the array also yields null.
        /// </summary>
        protected internal void ForceRowColChange()
        {
            flexDocSelected = SelectedID;
            if (flexDocSelected <= 0)
            {
                if (Col <= 0 | Row <= 0 | Rows.Count <= 1)
                {
                    DocumentSelected?.Invoke(SetUpDocOptions(), null);
                    return;
                }
                else
                {
                    if (Cols.Contains("id_doc"))
                    {
                        flexDocSelected = Convert.ToInt32(this[Row, "id_doc"]);
                    }
                }
            }
            if (flexDocSelected > 0 && active_array.Contains(flexDocSelected))
            {
                DocumentSelected?.Invoke(SetUpDocOptions(), (DBDocument)active_array[flexDocSelected]);
            }
            else
            {
                DocumentSelected?.Invoke(SetUpDocOptions(), null);
            }
        }

        /// <summary>
        /// Visibility changes refresh the listeners only after LoadOk is set, so nothing is raised
        /// before loading.
        /// </summary>
        protected override void OnVisibleChanged(EventArgs e)
        {
            base.OnVisibleChanged(e);
            if (LoadOk)
            {
                ForceRowColChange();
            }
        }

        /// <summary>
        /// Documents are collected from the selected visible rows first and updated afterwards. The
        /// row scan therefore finishes before Inner_Update runs on any of them.
        /// </summary>
        public void On_Update()
        {
            Application.DoEvents();

            FindForm().Cursor = Cursors.WaitCursor;

            ((DBDocArray)active_array).EventRememberStart();

            DBDocArray tempArr = new DBDocArray();
            int id_doc;
            for (int i = 1; i <= Rows.Count - 1; i++)
            {
                if (IsRowSelected(Rows[i]))
                {
                    id_doc = Convert.ToInt32(this[i, "id_doc"]);

                    tempArr.Add((DBDocument)active_array[id_doc]);
                }
            }

            // tempArr enumerates as dictionary entries, so each document is taken from the Value
            // of the entry.
            foreach (DictionaryEntry item in tempArr)
            {
                try
                {
                    Inner_Update((DBDocument)item.Value);
                }
                catch (Exception e)
                {
                }
            }
            if (tempArr.Count > 0)
                Post_Update();

            ((DBDocArray)active_array).EventRememberEnd();

            tempArr = null;
            FindForm().Cursor = Cursors.Default;
        }

        /// <summary>
        /// Hidden rows count as unselected, so every action here skips rows that are selected but
        /// not visible.
        /// </summary>
        protected bool IsRowSelected(Row row)
        {
            return (row.Selected & row.Visible);
        }

        /// <summary>
        /// Edits the properties of all selected documents at once. Documents whose files are open
        /// for writing are dropped from the selection first, the user is told which ones, and they
        /// are selected again afterwards.
        /// </summary>
        public void On_MultiEdit()
        {
            I_DocEnumerable dataSrc = (I_DocEnumerable)((I_ReportViewer)this).DataSource.DataSource;
            
            // The documents locked for writing (open for writing in the CAD system); a writable file
            // (CanWrite) is editable. Taken once (ToArray), so that the finally block below restores
            // these IDs after they were taken out of the selection. NOT_EXISTING documents are never
            // included.
            var missingEditableIds = SelectedIDs.Where(id =>
            {
                if (((StdDocument)dataSrc[id]).StatusID == STATUS.NOT_EXISTING) { return false; }

                DocumentStatus docStatus = CADMaster.GetDocumentRWStatus(((StdDocument)dataSrc[id]).FilePath);

                return docStatus == DocumentStatus.Write;

            }).ToArray();
            
            // Also decides in the finally block whether the excluded IDs have to be added back.
            int missingCount = missingEditableIds.Count();
            if (missingCount > 0)
            {
                MsgBox.Create().Show($"{Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "dbaEditPartPropsForbiddenFiles", "Following documents can't be edited because they are locked for writing:"]}\n\n" +
                string.Join("", missingEditableIds.Select(id => ((DBDocument)dataSrc[id]).PartName + "\n")), Branding.AppName,
                    MessageBoxButtons.OK, MessageBoxIcon.Information);

                // The selection is narrowed before RunEditor, which is given this control.
                SelectedIDs = SelectedIDs.Except(missingEditableIds).ToArray();
                // Nothing left to edit: the selection is restored here, as the finally block would.
                if (SelectedIDs.Length == 0)
                {
                    SelectedIDs = missingEditableIds;
                    return;
                }
            }
               

            try
            {
                MuEd = new MultiEdit() { OwnerForm = FindForm(), Icon = FindForm().Icon };
                MuEd.ProgressChanged += new ProgressEventHandler(ShowProgressME);
                
                // The editor's dialogs are parented to the progress form, which is kept TopMost.
                f = new frmProgress("");
                f.NumericProgress(Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "dbaMSCaption", "#<dbaMSCaption>"], 5, false);
                f.TopMost = true;
                MuEd.DialogParent = f;
                // May be null when the data source does not implement I_EventMemory; the
                // null-conditional calls then skip the event bracketing.
                var docArray_NM = DataSource_NEW.DataSource as I_EventMemory;
                docArray_NM?.EventRememberStart();

                // Records the material of each file before editing, keyed by file path; a
                // duplicate path keeps its first entry. The CAD material is used, falling back to
                // the custom "Material" property when it is blank, or "" when neither has a value.
                // Example: CAD material "" and custom "Steel" gives "Steel". A document with no
                // CAD material property maps to null.
                Dictionary<string, string> materials = new Dictionary<string, string>();

                foreach (var id in SelectedIDs)
                {
                    var doc = (StdDocument)dataSrc[id];

                    if (!materials.ContainsKey(doc.FilePath))
                    {
                        if (doc.Properties.Has(CAD_ID.MATERIAL))
                        {
                            var material = doc.Properties.GetCad(CAD_ID.MATERIAL);
                            if (string.IsNullOrWhiteSpace(material))
                                material = doc.Properties.HasCustom("Material") ? doc.Properties.GetCustom("Material") : "";
                            materials.Add(doc.FilePath, material);
                        }
                        else
                        {
                            materials.Add(doc.FilePath, null);
                        }
                    }
                }

                // When the result is null, Update is skipped; the filter refresh below still runs.
                MultiDocArray ar = MuEd.RunEditor(this, true, true, CheckState.Indeterminate);
                if (ar != null)
                {
                    Cursor = Cursors.WaitCursor;

                    MuEd.Update(ar, materials);

                    Cursor = Cursors.Default;
                }

                docArray_NM?.EventRememberEnd();
                
                ChangeFilter();

                f.Dispose();
            }
            finally
            {
                if (missingCount > 0)
                    SelectedIDs = SelectedIDs.Concat(missingEditableIds).ToArray();
            }
        }

        /// <summary>
        /// The form is shown on the first progress event. Only the first state entry's text and
        /// current value are displayed.
        /// </summary>
        private void ShowProgressME(object sender, ProgressEventArgs e)
        {
            f.Show();
            f.ShowProgress(e.State[0].Text, e.State[0].Current);
        }

        /// <summary>
        /// Edits the document at SelectedID in a new PartEditorApp. The editor's static licence is
        /// assigned before Edit, and the editor is disposed and a garbage collection is forced once
        /// it returns.
        /// </summary>
        protected void Inner_Edit(EDIT_MODE editM, PART_TYPE pt)
        {
            Application.DoEvents();

            FindForm().Cursor = Cursors.WaitCursor;

            DBDocument D = (DBDocument)active_array[SelectedID];
            // Captured before editing, because the edit can change D.ID_Cat.
            int ID_Cat_old = D.ID_Cat;

            PartEditorApp partEditor = new PartEditorApp(null);
            PartEditorApp.lic = frmAdmin.LIC;
            partEditor.Edit(D, editM, pt, "");

            partEditor.Dispose();
            GC.Collect();

            Post_Edit(ID_Cat_old);
            AllCountChanged?.Invoke();
            
            FindForm().Cursor = Cursors.Default;
            Application.DoEvents();
        }

        /// <summary>
        /// When the user declines the confirmation, DeleteItems returns an empty array, but the
        /// refresh and both events still fire.
        /// </summary>
        public void On_Delete(string ControlText, bool deletePhysically)
        {
            FindForm().Cursor = Cursors.WaitCursor;

            var listCnt = DeleteItems(ControlText, deletePhysically);
            ChangeFilter();
            ListCountChanged?.Invoke(listCnt);
            AllCountChanged?.Invoke();

            FindForm().Cursor = Cursors.Default;
        }

        /// <summary>
        /// Opens each selected existing document in the CAD system. The CAD connection is made only
        /// for supported extensions, and Disconnect is called once after the loop.
        /// </summary>
        public void On_Open()
        {
            DBDocument D=null;
            Application.DoEvents();
            FindForm().Cursor = Cursors.WaitCursor;

            for (int i = 1; i <= Rows.Count - 1; i++)
            {
                if (IsRowSelected(Rows[i]))
                {
                    int id_doc = Convert.ToInt32(this[i, "id_doc"]);

                    D = (DBDocument)active_array[id_doc];

                    if (D.StatusID != STATUS.NOT_EXISTING)
                    {
                        if (FileServer.FileExists(D.DisplayPath()))
                        {
                            if (AlleVia.SMAP.Base.Cad.CadServer.CADMan.IsExtensionSupported(D.Extension))
                                AlleVia.SMAP.Base.Cad.CadServer.CADMan.Connect(true, true);

                            // An open failure shows a warning for that file, and the loop goes on
                            // with the next selected row.
                            try
                            {
                                AlleVia.SMAP.Base.Cad.CadServer.CADMan.DocumentOpen(D.DisplayPath());
                            }
                            catch (Exception e)
                            {
                                MsgBox.Create().Show(LocalLRS.GetStr("strErrOpen") + "\r\n" + e.Message, frmAdmin.TextHeader, 
                                MessageBoxButtons.OK, MessageBoxIcon.Warning);
                            }
                        }
                        else
                        {
                             MsgBox.Create().Show(LocalLRS.GetStr("strFileNotExists"), frmAdmin.TextHeader, MessageBoxButtons.OK, MessageBoxIcon.Warning, 
                                MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly);
                        }
                    }
                }
            }

            AlleVia.SMAP.Base.Cad.CadServer.CADMan.Disconnect();
            FindForm().Cursor = Cursors.Default;
        }

        /// <summary>
        /// Asks for confirmation, then walks the rows from last to first between BeginInit and
        /// EndInit. A physical delete removes the file and then the database record. Otherwise only
        /// the record is removed, and the file is marked to be left out of later imports.
        /// </summary>
        protected Tuple<int, int>[] DeleteItems(string deletetext, bool deletePhysically)
        {

            int id_doc = 0;

            Dictionary<int, int> delRes = new Dictionary<int, int>(); // Result of deleting files: catID<->deleted amount
            DBDocument D = null;

            DialogResult drs = MsgBox.Create().Show(LocalLRS.GetStr("strAreUSure"),
                MessageBoxButtons.YesNo, MessageBoxIcon.Warning, deletetext);

            if (drs != DialogResult.Yes)
                return new Tuple<int, int>[0];

            ((DBDocArray)active_array).EventRememberStart();
            BeginInit();
            
            Row r = null;
            
            for (int i = Rows.Count - 1; i >= 0; i += -1)
            {
                r = Rows[i];
                if (IsRowSelected(r))
                {
                    try
                    {
                        id_doc = Convert.ToInt32(r["id_doc"]);

                        D = (DBDocument)active_array[id_doc];
                        if (deletePhysically)
                        {
                            D.Delete();
                            D.DB_Delete();
                        }
                        else
                        {
                            D.DB_Delete();
                            setNotImportFlag(D);
                        }
                            
                        // Counts deletions per category. Example: two documents in category 7 and
                        // one in 9 give [(7,2),(9,1)]. A row whose deletion throws adds nothing to
                        // the count.
                        delRes[D.ID_Cat] = delRes.Acquire(D.ID_Cat) + 1;
                    }
                    catch (Exception e)
                    {
                    }
                }
            }
            EndInit();
            ((DBDocArray)active_array).EventRememberEnd();

            return delRes.Select(pair => Tuple.Create(pair.Key, pair.Value)).ToArray();
        }

        /// <summary>
        /// Set IgnoreOnDBImport prop in Asm/Prt files. Files are excluded from
        /// further DB sync. Only for unlocked files.
        /// </summary>
        private void setNotImportFlag (DBDocument doc)
        {
            // Only documents with status NEW_PUBLISHED or PUBLISHED are marked; other statuses
            // leave the file untouched.
            if (doc.StatusID == STATUS.NEW_PUBLISHED || doc.StatusID == STATUS.PUBLISHED)
            {
                string path = doc.FilePath;
                if (FileServer.FileExists(path) && !FileServer.IsReadOnly(path))
                    CADMaster.SetPropetry(path, "IgnoreOnDBImport", "true");
            }
        }
    }

    /// <summary>
    /// The standard document list. Update resynchronizes files with their categories, editing uses
    /// database edit mode, and generation drives the CAD application.
    /// </summary>
    public class StdListView : base_DocsCtr
    {

        /// <summary>
        /// NOT_EXISTING documents are skipped. A document whose file is missing is only
        /// synchronized. Otherwise the file's SMAP info is read into a new Category with version
        /// checking; a read failure leaves SmapInfoAvailable as the read left it. The category is
        /// then synchronized.
        /// </summary>
        protected override void Inner_Update(DBDocument D)
        {
            if (D.StatusID != STATUS.NOT_EXISTING)
            {

                if (!D.FileExists())
                {
                    D.Synchronize();
                    return;
                }

                Category C = new Category();
                bool SmapInfoAvailable = false;

                try
                {
                    C.CheckVersion = true;
                    C.ReadSmapInfo(D.FilePath, ref SmapInfoAvailable, false, false);
                }
                catch (Exception e)
                {
                }

                // Unless SourceFP is "#", it is copied onto the document GetISmapDoc(-2) returns,
                // when that document exists.
                if (D.SourceFP != "#")
                {
                    var genDoc = C.GetISmapDoc(-2);
                    if (genDoc != null)
                        genDoc.SourceFP = D.SourceFP;
                }

                C.Synchronize(ref SmapInfoAvailable);
            }
        }
        /// <summary>
        /// Refreshes the array directly, bypassing the pager.
        /// </summary>
        protected override void Post_Update()
        {
            ((DBDocArray)active_array).onFilterChanged();
        }

        public override void On_Register()
        {
        }

        public override void On_Edit()
        {
            Inner_Edit(EDIT_MODE.DB_EDIT, PART_TYPE.UNDEFINED);
        }
        /// <summary>
        /// Removes the previous category when no document counts toward it any more. Example: a
        /// document moved out of category 12, which held only that document, leaves a count of 0,
        /// so category 12 is removed. If the category did not change, the count is at least one and
        /// the category stays.
        /// </summary>
        protected override void Post_Edit(int OldCat)
        {

            if (DBCat.GetDocCountByIDCat(OldCat) <= 0)
            {
                DBCat.RemoveCategory(OldCat);
            }

            ((DBDocArray)active_array).onFilterChanged();
        }

        /// <summary>
        /// Generates all selected visible documents through the progress form. The flag from
        /// CAD_Get_Object decides afterwards: when it is false, the CAD application is quit once
        /// generation finishes.
        /// </summary>
        public override void On_Generate()
        {

            MultiDocArray multiDocArray = new MultiDocArray();

            Application.DoEvents();

            FindForm().Cursor = Cursors.WaitCursor;

            int id_doc;
            for (int i = 1; i <= Rows.Count - 1; i++)
            {
                if (IsRowSelected(Rows[i]))
                {
                    id_doc = Convert.ToInt32(this[i, "id_doc"]);

                    multiDocArray.Add(((DBDocArray)active_array)[id_doc]);
                }
            }


            ((DBDocArray)active_array).EventRememberStart();
            
            bool cadAppState = CadServer.CADMan.CAD_Get_Object(false);

            frmProgress f = new frmProgress("");
            f.Generate_Docs(multiDocArray);
            f.Dispose();

            if (!cadAppState) CadServer.CADMan.Quit();

            ((DBDocArray)active_array).EventRememberEnd();

            ChangeFilter();

            FindForm().Cursor = Cursors.Default;
        }

        /// <summary>
        /// Like On_Generate, but for the given IDs, which must all be in the array; no wait cursor
        /// is set, though the cursor is reset at the end.
        /// </summary>
        public void Generate(int[] docIDs)
        {
            MultiDocArray multiDocArray = new MultiDocArray();
            Application.DoEvents();

            foreach (var id in docIDs)
            {
                multiDocArray.Add(((DBDocArray)active_array)[id]);
            }

            ((DBDocArray)active_array).EventRememberStart();

            bool cadAppState = CadServer.CADMan.CAD_Get_Object();

            frmProgress f = new frmProgress("");
            f.Generate_Docs(multiDocArray);
            f.Dispose();

            if (!cadAppState) 
                CadServer.CADMan.Quit();

            ((DBDocArray)active_array).EventRememberEnd();

            ChangeFilter();

            FindForm().Cursor = Cursors.Default;
        }

        /// <summary>
        /// Returns None when no visible row is selected. Otherwise it starts from All without never
        /// and clears flags for each status found among the selected documents. Example: one
        /// NOT_EXISTING and one NEW_PUBLISHED document clear tools, NewDoc, Props, NotStaged and
        /// Check. Rows whose document is null add no restriction.
        /// </summary>
        protected override DocFuncOptions SetUpDocOptions()
        {

            bool _anyRowSelected = false;
            bool _stageDocSelected = false;
            bool _newDocSelected = false;
            bool _moveToCommonMode = false;


            DBDocument doc = null;
            for (int i = 1; i <= Rows.Count - 1; i++)
            {
                if (IsRowSelected(Rows[i]))
                {
                    _anyRowSelected = true;

                    doc = (DBDocument)active_array[Convert.ToInt32(this[i, "id_doc"])];

                    if (doc != null)
                    {

                        if (doc.StatusID == STATUS.NOT_EXISTING)
                        {
                            _stageDocSelected = true;
                        }
                        if (doc.StatusID == STATUS.NEW_PUBLISHED)
                        {
                            _newDocSelected = true;
                        }
                        if (doc.StatusID == STATUS.COMMON_MODE)
                        {
                            _moveToCommonMode = true;
                        }
                    }
                }
            }

            if (!_anyRowSelected)
                return DocFuncOptions.None;

            DocFuncOptions docOptions = DocFuncOptions.All;

            docOptions = docOptions & ~DocFuncOptions.never;
            if (_moveToCommonMode)
            {
                docOptions = docOptions & ~DocFuncOptions.tools;
                docOptions = docOptions & ~DocFuncOptions.NoCommon;
            }

            if (_moveToCommonMode || _stageDocSelected)
            {
                docOptions = docOptions & ~DocFuncOptions.Props;
            }
            if (_newDocSelected)
            {
                docOptions = docOptions & ~DocFuncOptions.tools;
                docOptions = docOptions & ~DocFuncOptions.NewDoc;
            }

            if (_stageDocSelected)
            {
                docOptions = docOptions & ~DocFuncOptions.NotStaged;
                docOptions = docOptions & ~DocFuncOptions.Check;
            }

            return docOptions;
        }

        /// <summary>
        /// The same for every selection: All without never.
        /// </summary>
        public override DocFuncOptions SetUpVisibiltyOption()
        {
            return DocFuncOptions.All & ~DocFuncOptions.never;
        }

        public StdListView()
        {
        }

        /// <summary>
        /// Refreshes only through ChangeFilter, so the pager's current page is kept as StartPage.
        /// </summary>
        public override void CachingRefresh()
        {
            ChangeFilter();
        }
    }
}
