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
    internal class SpreadsheetResolvedRenderFormat
    {
        #region Member Variables
            internal CellFill Background;
            internal CellBorderLineStyle LeftBorderStyle;
            internal Color LeftBorderColor;
            internal CellBorderLineStyle TopBorderStyle;
            internal Color TopBorderColor;
            internal CellBorderLineStyle RightBorderStyle;
            internal Color RightBorderColor;
            internal CellBorderLineStyle BottomBorderStyle;
            internal Color BottomBorderColor;
            internal CellBorderLineStyle DiagonalBorderStyle;
            internal Color DiagonalBorderColor;
            internal CellDiagonalBorder DiagonalBorders;
        #endregion Member Variables
    }
}
