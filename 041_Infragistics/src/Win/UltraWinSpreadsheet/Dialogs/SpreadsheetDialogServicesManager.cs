/*
 * Hands out dialog services, creating the fonts service on first request and returning the same
 * instance afterward, so every caller shares one cached font list.
 */
using Infragistics.Controls.Grids.Core.Dialogs;

namespace Infragistics.Win.UltraWinSpreadsheet.Dialogs
{
    internal class SpreadsheetDialogServicesManager : ISpreadsheetDialogServicesManager
    {
        private ISpreadsheetDialogFontsService _dialogFontsService;
        private ISpreadsheetDialogFormatsService _dialogFormatsService;

        /// <summary>
        /// Lazily creates a SpreadsheetDialogFontsService so installed fonts are only enumerated
        /// when a dialog actually asks.
        /// </summary>
        public ISpreadsheetDialogFontsService FontsService
        {
            get
            {
                if (_dialogFontsService == null)
                {
                    _dialogFontsService = new SpreadsheetDialogFontsService();
                }
                return _dialogFontsService;
            }
        }
    }
}
