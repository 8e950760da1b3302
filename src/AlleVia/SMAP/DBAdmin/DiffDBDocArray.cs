/*
 * Keeps a document list in step with the files of one folder that have no database ID yet. Rebind
 * walks DiffFileInfo.Folder, with subfolders if UseSubFolders is set, and asks GetDoc for a
 * document per file. It adds new documents, then deletes every listed document whose path this
 * pass did not produce. Because GetDoc returns null for excluded extensions, for links whose
 * target lies beside them and for paths that already have an ID, such files drop out on the next
 * Rebind.
 */
namespace AlleVia.SMAP.DBAdmin
{
    using AlleVia.SMAP.Base;
    using AlleVia.SMAP.Base.Cad;
    using AlleVia.SMAP.Base.DB;
    using AlleVia.SMAP.Document;
    using Microsoft.VisualBasic;
    using System;
    using System.Collections;
    using System.Collections.Generic;
    using System.ComponentModel;

    public class DiffDBDocArray : DBDocArray
    {
        protected DiffFileDocInfo mDiffFileInfo = new DiffFileDocInfo();

        /// <summary>
        /// New blank entries are MultiDATDocument instances built with this array's Properties,
        /// like those from GetDoc, and are added to the array at once.
        /// </summary>
        public override I_Document getNew()
        {
            MultiDATDocument item = new MultiDATDocument(this.Properties);
            this.InnerAdd(item);
            return item;
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public DiffFileDocInfo DiffFileInfo
        {
            get
            {
                return this.mDiffFileInfo;
            }
            set
            {
                this.mDiffFileInfo = value;
            }
        }

        public void Rebind()
        {
            // Collects the paths produced in this pass; a listed document whose path is absent
            // here is deleted afterwards.
            Dictionary<string, string> dictionary = new Dictionary<string, string>();
            try
            {
                Collection TreeFileCollection = new Collection();
                FileServer.RecurseTree(this.DiffFileInfo.Folder, true, this.DiffFileInfo.UseSubFolders, ref TreeFileCollection, null);
                foreach (string str in TreeFileCollection)
                {
                    // A file that fails to load is skipped on its own; its path is not recorded,
                    // so any older entry for it is removed below.
                    try
                    {
                        I_Document doc = this.GetDoc(str);
                        if (doc != null)
                        {
                            if (!base.Contains(doc.FilePath))
                            {
                                this.Add(doc);
                            }
                            // A repeated path throws here and is swallowed by the inner catch, but
                            // by then the path is already recorded.
                            dictionary.Add(doc.FilePath, doc.FilePath);
                        }
                    }
                    catch (Exception)
                    {
                    }
                }
            }
            catch (Exception)
            {
            }
            // Iterates over a copy of the values because Delete changes DocbyID during the loop;
            // if the tree walk failed part way, the dictionary is partial and the unrecorded
            // entries are deleted too.
            foreach (I_Document document2 in new ArrayList(this.DocbyID.Values))
            {
                if (!dictionary.ContainsKey(document2.FilePath))
                {
                    base.Delete(document2.FilePath);
                }
            }
            // Listeners are notified once, after both the additions and the deletions.
            this.onDataChange(new EventArgs());
        }

        /// <summary>
        /// Returns null for excluded extensions, for link files whose target already sits beside
        /// them, and for paths already registered; otherwise a new document, which Rebind adds to
        /// this array once it is fully read.
        /// </summary>
        protected virtual I_Document GetDoc(string fPath)
        {
            string fileName = FileServer.GetFileName(fPath);
            if (AlleVia.SMAP.Base.Cad.CadServer.CADMan.isExtNotToImport(FileServer.GetExtensionName(fileName)))
            {
                return null;
            }
            string filePath = null;
            string link2Path = FileDocument.NCF_GetLinkName(fileName);
            if (link2Path == null)
            {
                filePath = fPath;
            }
            else
            {
                // A link's target name is resolved against the link's own folder, so a link in
                // folder X naming Y is checked as X\Y.
                filePath = FileServer.BuildPath(FileServer.GetParentFolderName(fPath), link2Path);
                if (FileServer.FileExists(filePath))
                {
                    return null;
                }
            }
            // For a link, the database check uses the target path, not the link's own path.
            if (DBDoc.Get_DocID_By_FilePath(filePath) > 0)
            {
                return null;
            }
            // Not added here: a read that fails leaves no half-built document, and the caller's
            // Contains check keeps an entry already listed for this path.
            MultiDATDocument LDoc = new MultiDATDocument(this.Properties);
            // Collects the DAT files that belong to a link-link file; for any other path the list
            // stays empty.
            LDoc.ReadDATFPaths(filePath);
            bool IsLNK = FileServer.IsLinkData(fPath);
            bool IsLINK2 = FileServer.IsLinkLink(fPath);
            // Only the path is stored, bypassing the FilePath setter, when a link's target is
            // missing, a link-link has no DAT files, or a plain file has an extension the CAD
            // manager does not support.
            bool flag3 = (IsLNK && !FileServer.FileExists(filePath)) || (IsLINK2 && (LDoc.DATFPaths.Length == 0)) || (!IsLNK && !IsLINK2 && !AlleVia.SMAP.Base.Cad.CadServer.CADMan.IsExtensionSupported(FileServer.GetExtensionName(fileName)));
            if (flag3)
            {
                LDoc.SetFilePathOnly(fPath);
            }
            else
            {
                LDoc.FilePath = fPath;
            }
            return LDoc;
        }

        /// <summary>
        /// Holds the folder and subfolder flag that Rebind reads; the defaults are an empty folder
        /// and no subfolders.
        /// </summary>
        public class DiffFileDocInfo
        {
            private string mFolder = "";
            private bool mUseSubFolders;

            public DiffFileDocInfo() : this("", false)
            {
            }

            public DiffFileDocInfo(string Folder, bool UseSubFolders)
            {
                this.mFolder = Folder;
                this.mUseSubFolders = UseSubFolders;
            }

            [DefaultValue("")]
            public string Folder
            {
                get
                {
                    return this.mFolder;
                }
                set
                {
                    this.mFolder = value;
                }
            }

            [DefaultValue(false)]
            public bool UseSubFolders
            {
                get
                {
                    return this.mUseSubFolders;
                }
                set
                {
                    this.mUseSubFolders = value;
                }
            }
        }
    }
}
