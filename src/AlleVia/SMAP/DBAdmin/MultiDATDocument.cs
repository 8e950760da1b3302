/*
 * Extends the database document with the list of DAT files that belong to a link-link file. The
 * files are found by name in the link's folder and can be deleted in one call.
 */
namespace AlleVia.SMAP.DBAdmin
{
    using AlleVia.SMAP.Base;
    using AlleVia.SMAP.Document;
    using System.Collections;

    public class MultiDATDocument : DBDocument
    {
        protected ArrayList mDATFPaths = new ArrayList();

        public MultiDATDocument()
        {
        }

        public MultiDATDocument(string aFilePath) : base(aFilePath)
        {
        }

        public MultiDATDocument(I_PropArray PropDef) : base(PropDef)
        {
        }

        public MultiDATDocument(string aFilePath, I_PropArray PropDef) : base(aFilePath, PropDef)
        {
        }

        public string[] DATFPaths
        {
            get
            {
                // Returns a new array copy, so callers cannot change the stored list.
                return (string[]) this.mDATFPaths.ToArray(typeof(string));
            }
        }

        public void ReadDATFPaths(string lnkFPath)
        {
            this.mDATFPaths.Clear();
            if ((lnkFPath != null) && FileServer.IsLinkLink(lnkFPath))
            {
                // Drops the first four characters of the link's name without extension and
                // searches its folder for DAT_ plus the rest with any extension: LNK_part.x gives
                // the pattern DAT_part.*.
                string patternPath = FileServer.AddExtension("DAT_" + FileServer.GetFileNameWithoutExtension(lnkFPath).Substring("LNK_".Length), "*");
                this.mDATFPaths.AddRange(FileServer.GetFiles(FileServer.GetParentFolderName(lnkFPath), patternPath));
            }
        }
        public void DeleteAllDATs()
        {
            foreach (string datPath in this.mDATFPaths)
            {
                if (FileServer.FileExists(datPath))
                {
                    FileServer.DeleteFile(datPath, true);
                }
            }
            this.mDATFPaths.Clear();
        }
    }
}
