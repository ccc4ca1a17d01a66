/*
 * Connects a theme color picker view model's palette, keyed by "row-column" strings, to an
 * UltraColorPalette grid. InitializePaletteInfo builds the grid's rows and columns from those
 * keys. Each grid cell stores Color.FromName(key), so the cell's color name carries its palette
 * key rather than its real color. TryGetResolvedExcelColor later reads that name back from draw
 * params to look up the real entry color, falling back to the workbook's resolved automatic color.
 * GetPaletteColorKeyFromColor maps a color back to its key.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Infragistics.Controls.Grids.Core.Dialogs;
using Infragistics.Win.DrawFilters;
using Infragistics.Win.UltraColorPalette;
using Infragistics.Documents.Excel;
using System.Drawing;

namespace Infragistics.Win.UltraWinSpreadsheet.Dialogs
{
    internal static class ExcelColorPickerUtils
    {
        private const string Automatic = "Automatic";

        /// <summary>
        /// Scans the palette linearly and returns whichever key with an equal entry color is
        /// enumerated first; an empty palette or no match gives "Automatic".
        /// </summary>
        internal static string GetPaletteColorKeyFromColor(ThemeColorPickerControlViewModel themeColorPickerControlViewModel, Color color)
        {
            Dictionary<string, PaletteEntry> palettes = themeColorPickerControlViewModel.Palette;
            foreach (var item in palettes.Keys)
            {
                if (palettes[item].Color == color)
                {
                    return item;
                }
            }
            return Automatic;
        }

        internal static bool TryGetResolvedExcelColor(ThemeColorPickerControlViewModel themeColorPickerControlViewModel, ref UIElementDrawParams drawParams, out Color color)
        {
            // The back color's name is the palette key that InitializePaletteInfo stored through
            // Color.FromName, or "Automatic" for the single-row button.
            string colorName = drawParams.AppearanceData.BackColor.Name;
            return TryGetResolvedExcelColor(themeColorPickerControlViewModel, colorName, out color);

        }

        internal static bool TryGetResolvedExcelColor(ThemeColorPickerControlViewModel themeColorPickerControlViewModel, string colorName, out Color color)
        {
            // Palette keys are tried first; "Automatic" has no hyphen, so GetPaletteEntry returns
            // null for it and control falls through to the check below.
            PaletteEntry entry = GetPaletteEntry(themeColorPickerControlViewModel, colorName);
            if (entry != null)
            {
                color = entry.Color;
                return true;
            }

            // Automatic is resolved against the view model's workbook instead of a fixed color.
            // Any other name yields Color.Empty and false.
            if (Automatic == colorName)
            {
                Workbook workbook = themeColorPickerControlViewModel.Workbook;
                color = WorkbookColorInfo.Automatic.GetResolvedColor(workbook);
                return true;
            }

            color = Color.Empty;
            return false;
        }

        /// <summary>
        /// Expects a key with a hyphen and integer parts, e.g. "2-5" gives row 2 and column 5. A
        /// key without a hyphen makes parts[1] throw, and non-numeric parts make int.Parse throw.
        /// </summary>
        internal static void GetRowAndColumn(string paletteEntryKey, out int row, out int column)
        {
            string[] parts = paletteEntryKey.Split('-');
            row = int.Parse(parts[0]);
            column = int.Parse(parts[1]);
        }

        internal static PaletteEntry GetPaletteEntry(ThemeColorPickerControlViewModel themeColorPickerControlViewModel, string key)
        {
            // palette entries have the format of "0-0" where the left
            // number is the row and the right number is the column.
            // sample colors from the viewmodel have the format "AliceBlue"
            // ... do not include these sample colors when creating the palette
            if (key.Contains("-"))
            {
                // The indexer throws if a hyphenated key is not in the palette, so a non-null
                // return always comes from the dictionary.
                PaletteEntry entry = themeColorPickerControlViewModel.Palette[key];
                return entry;
            }
            return null;
        }

        /// <summary>
        /// Rebuilds the grid from scratch on every call, because the rows and columns are cleared
        /// before the palette keys are replayed.
        /// </summary>
        internal static void InitializePaletteInfo(UltraPaletteInfo paletteInfo, ThemeColorPickerControlViewModel themeColorPickerControlViewModel, ExcelColorPickerStyle excelColorPickerStyle)
        {
            // Set some global settings on the UltraColorPalette which are common to both the Excel font and Excel fill dialogs
            paletteInfo.ShowColorGrabber = DefaultableBoolean.False;
            paletteInfo.ShowCustomColors = DefaultableBoolean.False;
            paletteInfo.ShowOptionsButton = DefaultableBoolean.False;
            paletteInfo.ShowSecondaryColor = DefaultableBoolean.False;
            paletteInfo.ShowSwapButton = DefaultableBoolean.False;
            paletteInfo.ShowColorPreviewBox = DefaultableBoolean.False;
            paletteInfo.ShowHexColorTextBox = DefaultableBoolean.False;
            // PI limitation: "Cells" is the only viewstyle supported for the Ribbon Button Filter
            paletteInfo.ViewStyle = ColorPaletteViewStyle.Cells;
            paletteInfo.RowHeight = 12;
            paletteInfo.ColumnWidth = 12;

            Dictionary<string,PaletteEntry> palette = themeColorPickerControlViewModel.Palette;

            ((GridPaletteCollectionBase<GridPaletteRow>)paletteInfo.Rows).Clear();
            ((GridPaletteCollectionBase<GridPaletteColumn>)paletteInfo.Columns).Clear();

            // Rows and columns are created on demand up to the largest index seen, so a key such
            // as "3-4" guarantees at least four rows and five columns exist before its cell is
            // set.
            foreach (var paletteEntryKey in palette.Keys)
            {
                PaletteEntry paletteEntry = palette[paletteEntryKey];
                int row;
                int column;
                GetRowAndColumn(paletteEntryKey, out row, out column);

                // Adds rows until index `row` exists. The label and spacing of each added row come
                // from the key's row index: row 0 gets the theme header in font style, and rows 1
                // and 6 mark group breaks.
                while (((Infragistics.Shared.DisposableObjectCollectionBase)paletteInfo.Rows).Count - 1 < row)
                {
                    GridPaletteRow newRow = ((GridPaletteCollectionBase<GridPaletteRow>)paletteInfo.Rows).Add();
                    switch (row)
                    {
                        case 0:
                            if (ExcelColorPickerStyle.Font == excelColorPickerStyle)
                            {
                                newRow.LabelText = "Theme Colors";
                            }
                            break;
                        case 1:
                            switch (excelColorPickerStyle)
                            {
                                case ExcelColorPickerStyle.Font:
                                    ((GridPaletteCollectionBase<GridPaletteRow>.GridPaletteItemBase)newRow).SpacingBefore = 6;
                                    break;
                                case ExcelColorPickerStyle.Fill:
                                    newRow.LabelText = "-";
                                    break;
                            }
                            break;
                        case 6:
                            switch (excelColorPickerStyle)
                            {
                                case ExcelColorPickerStyle.Font:
                                    ((GridPaletteCollectionBase<GridPaletteRow>.GridPaletteItemBase)newRow).SpacingBefore = 6;
                                    newRow.LabelText = "Standard Colors";
                                    break;
                                case ExcelColorPickerStyle.Fill:
                                    newRow.LabelText = "-";
                                    break;
                            }
                            break;
                    }

                    ((GridPaletteCollectionBase<GridPaletteRow>.GridPaletteItemBase)newRow).SpacingAfter = 5;
                }

                // Columns are grown the same way; extra leading spacing is given when the key's
                // column index is nonzero.
                while (((Infragistics.Shared.DisposableObjectCollectionBase)paletteInfo.Columns).Count - 1 < column)
                {
                    GridPaletteColumn newColumn = ((GridPaletteCollectionBase<GridPaletteColumn>)paletteInfo.Columns).Add();
                    if (column != 0)
                    {
                        ((GridPaletteCollectionBase<GridPaletteColumn>.GridPaletteItemBase)newColumn).SpacingBefore = 6;
                    }
                }
                Color color = paletteEntry.Color;
                // An unknown name yields a color that keeps the key as its Name, which is how the
                // key round-trips through the grid's draw params.
                Color colorFromName = Color.FromName(paletteEntryKey);
                ((GridPaletteCollectionBase<GridPaletteRow>)paletteInfo.Rows)[row][column] = colorFromName;
            }

            // Only font style gets the Automatic button. It is inserted at index 0 after the grid
            // is filled, so all palette rows move down by one in the grid. Its color is named
            // "Automatic" so TryGetResolvedExcelColor takes its automatic branch.
            if (ExcelColorPickerStyle.Font == excelColorPickerStyle)
            {
                GridPaletteRow newRow = new GridPaletteRow();
                ((GridPaletteCollectionBase<GridPaletteRow>)paletteInfo.Rows).Insert(0, newRow);
                newRow.Style = Infragistics.Win.UltraColorPalette.GridPaletteRowStyle.SingleRow;
                newRow.SingleRowButtonText = Automatic;
                newRow.SingleRowButtonColor = Color.FromName(Automatic);
            }
        }

        /// <summary>
        /// Chooses the row labels and spacing, and whether the Automatic row is added.
        /// </summary>
        internal enum ExcelColorPickerStyle
        {
            Font,
            Fill
        }
    }
}
