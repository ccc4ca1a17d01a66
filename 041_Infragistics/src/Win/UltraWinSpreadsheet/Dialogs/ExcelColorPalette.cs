using System.Linq;
using Infragistics.Win.UltraWinSpreadsheet.UIElements;
using Infragistics.Win.UltraColorPalette;

namespace Infragistics.Win.UltraWinSpreadsheet.Dialogs
{
    /// <summary>
    /// This class extends Infragistics' UltraColorPalette to let us specify logic to account for themes in the Format Cells dialog, particularly the ThemeColorPicker.
    /// </summary>
    internal class ExcelColorPalette : Infragistics.Win.UltraColorPalette.UltraColorPalette
    {
        /// <summary>
        /// The theme view model is set by InitializeFromViewModel; the palette gets no theme logic
        /// until that call.
        /// </summary>
        private Infragistics.Controls.Grids.Core.Dialogs.ThemeColorPickerControlViewModel _themeColorPickerControlViewModel;

        /// <summary>
        /// Initializes a new instance of the <see cref="ExcelColorPalette"/> class.
        /// </summary>
        internal ExcelColorPalette()
            : base()
        {
        }

        /// <summary>
        /// Initializes this instance from the view model.
        /// </summary>
        /// <param name="themeColorPickerControlViewModel">The theme color picker control view model.</param>
        internal void InitializeFromViewModel(Infragistics.Controls.Grids.Core.Dialogs.ThemeColorPickerControlViewModel themeColorPickerControlViewModel)
        {
            // The view model is stored first because the draw filter and the palette setup below
            // both read it.
            this._themeColorPickerControlViewModel = themeColorPickerControlViewModel;

            //specify the draw filter that lets us render our custom color to show the theme name
            this.DrawFilter = new ExcelColorPickerDrawFilter(this._themeColorPickerControlViewModel);

            //initialize the palette info
            ExcelColorPickerUtils.InitializePaletteInfo(this.PaletteInfo, this._themeColorPickerControlViewModel, ExcelColorPickerUtils.ExcelColorPickerStyle.Fill);
        }
    }
}
