using System;
using Infragistics.Win.UltraWinSpreadsheet.UIElements;
using Infragistics.Win.UltraWinEditors;

namespace Infragistics.Win.UltraWinSpreadsheet.Dialogs
{
    /// <summary>
    /// This class extends Infragistics' UltraColorPicker to let us specify logic to account for themes in the Format Cells dialog.
    /// </summary>
    internal class ExcelColorPicker : UltraColorPicker
    {
        /// <summary>
        /// The theme view model is set by InitializeFromViewModel; the picker gets no theme logic
        /// until that call.
        /// </summary>
        private Infragistics.Controls.Grids.Core.Dialogs.ThemeColorPickerControlViewModel _themeColorPickerControlViewModel;

        internal ExcelColorPicker()
            : base()
        {
            // Closing on every color change makes a single pick confirm the choice and dismiss the
            // dropdown.
            this.ColorChanged +=
                delegate(object s, EventArgs e)
                {
                    //close the picker when the color changes
                    this.CloseUp();
                };
        }

        /// <summary>
        /// Must run before the picker is shown, since it installs the filters and palette contents
        /// that carry the theme behavior.
        /// </summary>
        internal void InitializeFromViewModel(Infragistics.Controls.Grids.Core.Dialogs.ThemeColorPickerControlViewModel themeColorPickerControlViewModel)
        {
            this._themeColorPickerControlViewModel = themeColorPickerControlViewModel;

            //specify the draw filter that lets us render our custom color to show the theme name
            this.DrawFilter = new ExcelColorPickerDrawFilter(this._themeColorPickerControlViewModel);

            //use the same draw filter for the underlying UltraColorPalette
            ((ColorPickerEditor)this.InternalEditor).ColorPalette.DrawFilter = this.DrawFilter;

            //specify the data filter to specify the data to be used when the user selects a theme color
            this.DataFilter = new ExcelColorPickerDataFilter(this._themeColorPickerControlViewModel);

            //specify the creation filter to specify additional logic to populate the color picker
            this.CreationFilter = new ExcelColorPickerCreationFilter(this._themeColorPickerControlViewModel);

            //initialize the palette info
            ExcelColorPickerUtils.InitializePaletteInfo(this.PaletteInfo, this._themeColorPickerControlViewModel, ExcelColorPickerUtils.ExcelColorPickerStyle.Font);
        }
    }
}
