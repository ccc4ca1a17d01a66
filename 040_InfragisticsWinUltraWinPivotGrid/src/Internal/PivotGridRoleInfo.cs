using System.Windows.Forms;
using Infragistics.Win;
using System.Diagnostics.CodeAnalysis;

namespace Infragistics.Win.UltraWinPivotGrid.Internal
{
    // NOTE: This class is not currently used; however it would be the way we would store additional
    // roles in the PivotGridRoleInfoCollection so we could retrieve all the information stored for 
    // a role based on the role id. Also, the GetRoleNames implementation wouldn't need to be updated
    // with new roles.

    internal class PivotGridRoleInfo
    {
        /// <summary>
        /// A placeholder with no state, only so per-role information has a type to live in.
        /// </summary>
        public PivotGridRoleInfo()
        {
        }
    }
}
