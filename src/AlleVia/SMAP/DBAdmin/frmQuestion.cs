using System.Windows.Forms;
using AlleVia.SMAP.Base;

namespace AlleVia.SMAP.DBAdmin
{
    public partial class frmQuestion
    {
    }
}
