using Infragistics.Collections;
using Infragistics.Documents.Excel;
using Infragistics.Documents.Excel.CalcEngine;

#if WPF
using System.Windows.Media;
#else
using System.Drawing;
#endif

namespace Infragistics.Controls.Grids.Core
{
    internal class SpreadsheetCellRenderInfo
    {
        #region Member Variables

        internal CellFill Background;
        internal CellBorderLineStyle LeftBorderStyle;
        internal Color LeftBorderColor;
        internal CellBorderLineStyle TopBorderStyle;
        internal Color TopBorderColor;
        internal int TopOffset;
        internal int BottomOffset;
        internal int LeftOffset;
        internal int RightOffset;
        internal global::Infragistics.Documents.Excel.ConditionalFormatting.CellDataBarInfo DataBarInfo;
        internal CellBorderLineStyle DiagonalBorderStyle;
        internal Color DiagonalBorderColor;
        internal CellDiagonalBorder DiagonalBorders;

		#endregion //Member Variables

		#region Methods

        public static SpreadsheetCellRenderInfo CreateDefault()
        {
            var renderInfo = new SpreadsheetCellRenderInfo();

            renderInfo.DiagonalBorderColor =
            renderInfo.LeftBorderColor =
            renderInfo.TopBorderColor = Utilities.ColorEmpty;
            
            return renderInfo;
        }

        #endregion Methods
    }
}
