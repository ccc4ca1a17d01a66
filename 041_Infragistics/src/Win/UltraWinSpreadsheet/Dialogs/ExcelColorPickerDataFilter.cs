using System;
using Infragistics.Win.UltraWinSpreadsheet.UIElements;

namespace Infragistics.Win.UltraWinSpreadsheet.Dialogs
{
    /// <summary>
    /// Maps a theme color name coming from the owner to a named Color so the picker can show it.
    /// </summary>
    class ExcelColorPickerDataFilter : IEditorDataFilter
    {
        private Infragistics.Controls.Grids.Core.Dialogs.ThemeColorPickerControlViewModel _themeColorPickerControlViewModel;

        internal ExcelColorPickerDataFilter(Infragistics.Controls.Grids.Core.Dialogs.ThemeColorPickerControlViewModel themeColorPickerControlViewModel)
        {
            this._themeColorPickerControlViewModel = themeColorPickerControlViewModel;
        }

        public object Convert(Infragistics.Win.EditorDataFilterConvertArgs conversionArgs)
        {
            //make sure that we're performing a conversion to the editor, meaning a cell value is being converted to a color
            Infragistics.Win.ConversionDirection conversionDirection = conversionArgs.Direction;
            if (conversionDirection == Infragistics.Win.ConversionDirection.OwnerToEditor)
            {
                object cellValue = conversionArgs.Value;
                // The cast throws if the owner value is not a string; a null value passes through
                // as a null string.
                string sCellValue = (string)cellValue;

                System.Drawing.Color namedColor;
                bool resolvedColorNameValid = sCellValue != null && ExcelColorPickerUtils.TryGetResolvedExcelColor(this._themeColorPickerControlViewModel, sCellValue, out namedColor);
                if (resolvedColorNameValid)
                {
                    conversionArgs.Handled = true;
                    // The returned color carries only the name, so the draw filter can later
                    // resolve it to the actual theme color.
                    return System.Drawing.Color.FromName(sCellValue);
                }
                
            }

            //no other conversions need to be taken care of; let the standard UltraColorPicker logic do the rest
            return null;
        }
    }
}
