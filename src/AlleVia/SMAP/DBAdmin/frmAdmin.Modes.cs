/*
 * Declares byte mode bits and a recursive helper that gathers a directory and all directories
 * below it into one list.
 */
using AlleVia.Common.UserInterfaces.Controls;
using System.Collections.Generic;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using C1.Win.C1FlexGrid;
using System.Data.SqlClient;
using AlleVia.SMAP.Base.Controls;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Utilities;
using AlleVia.SMAP.Document;
using AlleVia.Common.Streams;

namespace AlleVia.SMAP.DBAdmin
{
    public partial class frmAdmin : FormC, IHelpProvider
    {
        /// <summary>
        /// Each value is a distinct bit, so RT | PF gives 0x03.
        /// </summary>
        public enum SMAP_MODE : byte
        {
            RT = 0x01,
            PF = 0x02,
            PFA = 0x04
        }

        /// <summary>
        /// Adds each path before recursing, so a directory comes ahead of its subdirectories; a
        /// null list is created.
        /// </summary>
        static internal void CollectSubdirectories(string path, ref List<string> allSubdirs)
        {
            if (allSubdirs == null)
                allSubdirs = new List<string>();
            allSubdirs.Add(path);
            foreach (string subDir in FileServer.GetDirectories(path)) // if no sub dir then do nothing
                CollectSubdirectories(subDir, ref allSubdirs);
        }
    }
}
