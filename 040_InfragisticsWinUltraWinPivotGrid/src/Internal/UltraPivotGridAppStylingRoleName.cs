using System;

namespace Infragistics.Win.UltraWinPivotGrid.Internal
{
    /// <summary>
    /// String constants that define a role name for different <see cref="UltraPivotGrid"/> element types.
    /// </summary>
    public class UltraPivotGridAppStylingRoleName
    {
        /// <summary>
        /// The role name of the pivot grid itself.
        /// </summary>
        public const string PivotGrid = "PivotGrid";

        /// <summary>
        /// Private so that the class only exposes its constants and cannot be instantiated.
        /// </summary>
        private UltraPivotGridAppStylingRoleName() { }
    }

}
