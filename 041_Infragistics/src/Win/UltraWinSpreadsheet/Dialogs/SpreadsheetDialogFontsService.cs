/*
 * Supplies the font names, font sizes and highlight colors that spreadsheet dialogs offer.
 * Installed font families are read once, on first use, and cached for the life of the instance.
 * Sizes and colors are fixed lists built anew on each call.
 */
using Infragistics.Controls.Grids.Core.Dialogs;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Text;
using System.Linq;

namespace Infragistics.Win.UltraWinSpreadsheet.Dialogs
{
    internal class SpreadsheetDialogFontsService : ISpreadsheetDialogFontsService
    {
        private FontFamily[] _fontFamilies;

        /// <summary>
        /// Enumerates installed fonts only on first access; later calls reuse the cached array, so
        /// fonts installed afterward are not seen by this instance.
        /// </summary>
        private FontFamily[] FontFamilies
        {
            get
            {
                if (_fontFamilies == null)
                {
                    InstalledFontCollection installedFonts = new InstalledFontCollection();
                    _fontFamilies = installedFonts.Families;
                }
                return _fontFamilies;
            }
        }

        public List<string> GetFontNames()
        {
            // Projects each family to its name and sorts with the default string comparer, giving
            // a fresh list each call.
            List<string> nameList = FontFamilies.ToList().Select<FontFamily, string>(x => { return x.Name; }).ToList<string>();
            nameList.Sort();
            return nameList;
        }

        public List<int> GetFontSizes()
        {
            // A new list per call, so callers can change it without affecting later results.
            List<int> sizes =
                new List<int> { 8, 9, 10, 11, 12, 14, 16, 18, 20, 22, 24, 26, 28, 36, 48, 72 };
            return sizes;
        }

        public List<Color> GetHighlightColors()
        {
            List<Color> colors = new List<Color> { Color.Red, Color.Green, Color.Yellow, Color.Gray, Color.Red, Color.Red, Color.Red, Color.Red };
            return colors;
        }
    }
}
