/*
 * Holds internal defaults for the formula bar and for cell images, plus the appearance key string
 * for the formula bar's expansion button.
 */
using System.Drawing;

namespace Infragistics.Win.UltraWinSpreadsheet.Internal
{
    internal static class Constants
    {
        #region Properties

        #region FormulaBar

        internal const bool Default_FormulaBar_Visible = true;
        internal const int Default_FormulaBar_HeightInLines = 4;
        internal const bool Default_FormulaBar_Expanded = false;

        #region Appearance Keys

        internal const string FormulaBar_ExpansionButton_Key = "FormulaTextBoxExpansionButton";

        #endregion Appearance Keys

        #endregion FormulaBar

        #region Cell
        /// <summary>
        /// Color is not a type that can be a compile-time constant, so this default is static
        /// readonly rather than const.
        /// </summary>
        internal static readonly Color Default_ImageTransparentColor = Color.Transparent;
        #endregion Cell

        #endregion Properties
    }
}
