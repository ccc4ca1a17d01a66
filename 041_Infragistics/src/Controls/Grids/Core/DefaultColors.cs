/*
 * Builds two lookup tables, once per process, that map each SpreadsheetResourceId to a default
 * Color, and answers lookups against them. The static constructor runs every value of the enum
 * through one switch. It writes a primary color for each id the switch lists, and for four border
 * ids it also writes a second color into a separate table. GetDefaultColor reads the primary table
 * and GetDefaultColor2 reads the second one, both through a private helper that returns
 * Utilities.ColorEmpty when the id has no entry. The tables are complete before first use and are
 * only read afterwards by the code in this class.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using Infragistics.Documents.Excel;
using Infragistics.Portable;
using Infragistics.Portable.Runtime;

namespace Infragistics.Controls.Grids.Core
{
    [ClientName("DefaultSpreadsheetColors")]
    internal class DefaultColors
    {
        /// <summary>
        /// Holds the primary default color for each resource id; ids the switch does not list have
        /// no entry here.
        /// </summary>
        private static Dictionary<SpreadsheetResourceId, Color> defaultColors;
        /// <summary>
        /// Holds a second default color, filled only for RowHeaderBorder, ColumnHeaderBorder,
        /// RowHeaderWithSelectedCellsBorder and ColumnHeaderWithSelectedCellsBorder; every other id
        /// is absent, so GetDefaultColor2 yields Utilities.ColorEmpty for it.
        /// </summary>
        private static Dictionary<SpreadsheetResourceId, Color> defaultColors2;

        /// <summary>
        /// The runtime runs this once, before the class is first used, so both tables are fully
        /// populated before any GetDefaultColor call reads them.
        /// </summary>
        static DefaultColors()
        {
            defaultColors = new Dictionary<SpreadsheetResourceId, Color>();
            defaultColors2 = new Dictionary<SpreadsheetResourceId, Color>();

            // Every value of the enum passes through the switch below, and the switch has no
            // default branch, so values not named in a case are skipped and get no color. Entries
            // are written with the indexer rather than Add, so an enum value reported more than
            // once overwrites its own entry instead of throwing.
            foreach (var item in (SpreadsheetResourceId[])Enum.GetValues(typeof(SpreadsheetResourceId)))
            {
                // The #region blocks inside this switch only group the cases for reading; they
                // have no effect on which case matches.
                switch (item)
                {
                    #region Background Fills

                    // Color.FromArgb takes alpha first, then red, green and blue; alpha 0xFF makes
                    // these header backgrounds fully opaque.
                    case SpreadsheetResourceId.SelectAllBackground:
                    case SpreadsheetResourceId.RowHeaderBackground:
                    case SpreadsheetResourceId.ColumnHeaderBackground:
                        defaultColors[item] = Color.FromArgb(0xFF, 0xF1, 0xF1, 0xF1);
                        break;

                    case SpreadsheetResourceId.RowHeaderWithSelectedCellsBackground:
                    case SpreadsheetResourceId.ColumnHeaderWithSelectedCellsBackground:
                        defaultColors[item] = Color.FromArgb(0xFF, 0xD4, 0xD4, 0xD4);
                        break;

                    case SpreadsheetResourceId.RowHeaderSelectedBackground:
                    case SpreadsheetResourceId.ColumnHeaderSelectedBackground:
                        defaultColors[item] = Color.FromArgb(0xFF, 0xD3, 0xF0, 0xE0);
                        break;

                    #endregion //Background Fills

                    #region Solid Fills

                    case SpreadsheetResourceId.SelectAllTriangleHotTrackFill:
                        defaultColors[item] = Color.FromArgb(0xFF, 0x9E, 0x9E, 0x9E);
                        break;

                    case SpreadsheetResourceId.SelectAllTriangleFill:
                        defaultColors[item] = Color.FromArgb(0xFF, 0xC6, 0xC6, 0xC6);
                        break;

                    case SpreadsheetResourceId.AutomaticGridline:
                        defaultColors[item] = Color.FromArgb(0xFF, 0xD4, 0xD4, 0xD4);
                        break;

                    #region Foreground Fills

                    // Every id in this group, from the drag borders to the selected-tab highlight,
                    // shares one opaque color, so changing this single value recolors all of them
                    // together.
                    case SpreadsheetResourceId.CellSelectionDragBorder:
                    case SpreadsheetResourceId.CellSelectionDragBorderInHeader:
                    case SpreadsheetResourceId.CellSelectionHandleFill:
                    case SpreadsheetResourceId.SelectAllTriangleSelectedFill:
                    case SpreadsheetResourceId.RowHeaderSelectedForeground:
                    case SpreadsheetResourceId.RowHeaderWithSelectedCellsForeground:
                    case SpreadsheetResourceId.RowHeaderHotTrackSelectedForeground:
                    case SpreadsheetResourceId.ColumnHeaderSelectedForeground:
                    case SpreadsheetResourceId.ColumnHeaderWithSelectedCellsForeground:
                    case SpreadsheetResourceId.ColumnHeaderHotTrackSelectedForeground:
                    case SpreadsheetResourceId.MultiSelectActiveCellBorder:
                    case SpreadsheetResourceId.TabItemActiveForeground:
                    case SpreadsheetResourceId.SelectedTabHighlight:
                        defaultColors[item] = Color.FromArgb(0xFF, 0x21, 0x73, 0x46);
                        break;

                    #region Excel Default Foreground

                    case SpreadsheetResourceId.RowHeaderForeground:
                    case SpreadsheetResourceId.RowHeaderHotTrackForeground:
                    case SpreadsheetResourceId.ColumnHeaderForeground:
                    case SpreadsheetResourceId.ColumnHeaderHotTrackForeground:
                        // Written in decimal rather than hex but with the same alpha-first order:
                        // 255 is fully opaque and the three 38s are the red, green and blue parts.
                        defaultColors[item] = Color.FromArgb(255, 38, 38, 38);
                        break;

                    #endregion //Excel Default Foreground

                    #endregion //Foreground Fills

                    #endregion //Solid Fills

                    #region Solid Colors
                    #region Outer Border Line Color

                    // Unlike most ids, this one also gets a second color in defaultColors2, which
                    // is readable only through GetDefaultColor2.
                    case SpreadsheetResourceId.ColumnHeaderWithSelectedCellsBorder:
                        defaultColors[item] = Color.FromArgb(0xFF, 0xB8, 0xB8, 0xB8);
                        defaultColors2[item] = Color.FromArgb(0xFF, 0xAC, 0xAC, 0xAC);
                        break;

                    // Uses the same two colors as the column variant above, but as a separate
                    // case, so the row and column values can be changed independently.
                    case SpreadsheetResourceId.RowHeaderWithSelectedCellsBorder:
                        defaultColors[item] = Color.FromArgb(0xFF, 0xB8, 0xB8, 0xB8);
                        defaultColors2[item] = Color.FromArgb(0xFF, 0xAC, 0xAC, 0xAC);
                        break;

                    // These two selected-header borders get no entry in defaultColors2, so
                    // GetDefaultColor2 returns Utilities.ColorEmpty for them even though
                    // GetDefaultColor has a value.
                    case SpreadsheetResourceId.RowHeaderSelectedBorder:
                    case SpreadsheetResourceId.ColumnHeaderSelectedBorder:    
                        defaultColors[item] = Color.FromArgb(0xFF, 0xC6, 0xC6, 0xC6);
                        break;

                    case SpreadsheetResourceId.ColumnHeaderBorder:
                        defaultColors[item] = Color.FromArgb(0xFF, 0xDB, 0xDB, 0xDB);
                        defaultColors2[item] = Color.FromArgb(0xFF, 0xB7, 0xB7, 0xB7);
                        break;

                    case SpreadsheetResourceId.RowHeaderBorder:
                        defaultColors[item] = Color.FromArgb(0xFF, 0xDB, 0xDB, 0xDB);
                        defaultColors2[item] = Color.FromArgb(0xFF, 0xB7, 0xB7, 0xB7);
                        break;

                    case SpreadsheetResourceId.RowHeaderHotTrackBorder:
                    case SpreadsheetResourceId.ColumnHeaderHotTrackBorder:
                        defaultColors[item] = Color.FromArgb(0xFF, 0xA0, 0xAD, 0xA6);
                        break;

                    #endregion //Outer Border Line Color

                    #region Overlay Solid Color

                    // Alpha 0x39 is 57 of 255, roughly 22 percent opacity, so this fill and outer
                    // border tint whatever is drawn beneath them instead of covering it.
                    case SpreadsheetResourceId.CellSelectionFill:
                    case SpreadsheetResourceId.CellSelectionOuterBorder:
                        defaultColors[item] = Color.FromArgb(0x39, 0x00, 0x00, 0x00);
                        break;

                    // Alpha 193 of 255 leaves the resize lines about 76 percent opaque.
                    case SpreadsheetResourceId.ResizeColumnLine:
                    case SpreadsheetResourceId.ResizeRowLine:
                        defaultColors[item] = Color.FromArgb(193, 127, 127, 127);
                        break;

                    case SpreadsheetResourceId.CellSelectionInnerBorder:
                    case SpreadsheetResourceId.CellSelectionHandleBorder:
                        defaultColors[item] = Color.FromArgb(0xFF, 0xFF, 0xFF, 0xFF);
                        break;

                    #endregion //Overlay Solid Color

                    case SpreadsheetResourceId.RowHeaderHotTrackBackground:
                    case SpreadsheetResourceId.ColumnHeaderHotTrackBackground:
                        defaultColors[item] = Color.FromArgb(0xFF, 0x9F, 0xD5, 0xB7);
                        break;

                    case SpreadsheetResourceId.TabItemSelectedForeground:
                    case SpreadsheetResourceId.TabItemHotTrackForeground:
                        defaultColors[item] = Color.FromArgb(0xFF, 0x26, 0x26, 0x26);
                        break;

                    case SpreadsheetResourceId.TabItemActiveBackground:
                    case SpreadsheetResourceId.TabItemSelectedBackground:
                        defaultColors[item] = Color.FromArgb(0xFF, 0xFF, 0xFF, 0xFF);
                        break;

                    // Alpha 0x00 makes these tab backgrounds fully transparent whatever the red,
                    // green and blue parts are, so what lies behind the tab shows through.
                    case SpreadsheetResourceId.TabItemHotTrackBackground:
                    case SpreadsheetResourceId.TabItemBackground:
                        defaultColors[item] = Color.FromArgb(0x00, 0xFF, 0xFF, 0xFF);
                        break;

                    case SpreadsheetResourceId.TabItemForeground:
                        defaultColors[item] = Color.FromArgb(0xFF, 0x44, 0x44, 0x44);
                        break;

                    case SpreadsheetResourceId.TabAreaBorder:
                        defaultColors[item] = Color.FromArgb(0xFF, 0xAB, 0xAB, 0xAB);
                        break;

                    case SpreadsheetResourceId.TabAreaBackground:
                        defaultColors[item] = Color.FromArgb(0xFF, 0xF6, 0xF6, 0xF6);
                        break;

                    case SpreadsheetResourceId.AddSheetButtonForeground:
                        defaultColors[item] = Color.FromArgb(0xFF, 0x77, 0x77, 0x77);
                        break;

                    case SpreadsheetResourceId.AddSheetButtonHotTrackForeground:
                        defaultColors[item] = Color.FromArgb(0xFF, 0x43, 0x94, 0x67);
                        break;

                    case SpreadsheetResourceId.TabScrollButtonHotTrackForeground:
                        defaultColors[item] = Color.FromArgb(0xFF, 0x43, 0x94, 0x67);
                        break;

                    case SpreadsheetResourceId.TabScrollButtonForeground:
                        defaultColors[item] = Color.FromArgb(0xFF, 0x0A, 0x63, 0x32);
                        break;

                    case SpreadsheetResourceId.AddSheetButtonDisabledForeground:
                    case SpreadsheetResourceId.TabScrollButtonDisabledForeground:
                        defaultColors[item] = Color.FromArgb(0xFF, 0xC6, 0xC6, 0xC6);
                        break;

                    case SpreadsheetResourceId.TabAreaSplitterForeground:
                        defaultColors[item] = Color.FromArgb(0xFF, 0xB3, 0xB3, 0xB3);
                        break;

                    case SpreadsheetResourceId.SheetPaneSplitterBackground:
                        defaultColors[item] = Color.FromArgb(0xFF, 0xD3, 0xD3, 0xD3);
                        break;

                    // Alpha 0x80 is 128 of 255, about half opacity for the splitter preview.
                    case SpreadsheetResourceId.SheetPaneSplitterPreview:
                        defaultColors[item] = Color.FromArgb(0x80, 0x86, 0x86, 0x86);
                        break;

                    #region Misc Solid Colors

                    case SpreadsheetResourceId.InputMessageBackground:
                        defaultColors[item] = Color.FromArgb(0xFF, 0xFF, 0xFF, 0xE1);
                        break;

                    case SpreadsheetResourceId.InputMessageBorder:
                        defaultColors[item] = Color.FromArgb(0xFF, 0x64, 0x64, 0x64);
                        break;

                    case SpreadsheetResourceId.InputMessageForeground:
                        defaultColors[item] = Color.FromArgb(0xFF, 0x5d, 0x5d, 0x5d);
                        break;

                    case SpreadsheetResourceId.InvalidDataBorder:
                        defaultColors[item] = Color.FromArgb(0xFF, 0xFF, 0x00, 0x00);
                        break;

                    case SpreadsheetResourceId.DropDownButtonBorder:
                        defaultColors[item] = Color.FromArgb(0xFF, 0xA6, 0xAC, 0xB3);
                        break;

                    case SpreadsheetResourceId.DropDownButtonBackground:
                        defaultColors[item] = Color.FromArgb(0xFF, 0xFE, 0xFF, 0xFF);
                        break;

                    case SpreadsheetResourceId.DropDownButtonForeground:
                        defaultColors[item] = Color.FromArgb(0xFF, 0x4E, 0x50, 0x52);
                        break;

                    case SpreadsheetResourceId.DropDownButtonOpenBorder:
                        defaultColors[item] = Color.FromArgb(0xFF, 0x91, 0x96, 0x9D);
                        break;

                    case SpreadsheetResourceId.DropDownButtonOpenBackground:
                        defaultColors[item] = Color.FromArgb(0xFF, 0xDD, 0xE1, 0xE7);
                        break;

                    case SpreadsheetResourceId.DropDownButtonOpenForeground:
                        defaultColors[item] = Color.FromArgb(0xFF, 0x53, 0x55, 0x57);
                        break;

                    // The unselect fill and the unselect border below both use alpha 102 of 255,
                    // about 40 percent opacity, over white and black respectively.
                    case SpreadsheetResourceId.UnselectCellsFill:
                        defaultColors[item] = Color.FromArgb(102, 255, 255, 255);
                        break;

                    case SpreadsheetResourceId.UnselectCellsBorder:
                        defaultColors[item] = Color.FromArgb(102, 0, 0, 0);
                        break;

                    #endregion // Misc Solid Colors
                    #endregion //Solid Colors
                }
            }
        }

        /// <summary>
        /// Looks up the primary table; an id that no case handled gives Utilities.ColorEmpty rather
        /// than an exception.
        /// </summary>
        public static Color GetDefaultColor(SpreadsheetResourceId spreadsheetResourceId)
        {
            // Passing false explicitly is what reaches the private two-argument overload. A
            // one-argument call would bind back to this public method, because C# prefers the
            // candidate that needs no omitted optional argument, and the method would then call
            // itself.
            return DefaultColors.GetDefaultColor(spreadsheetResourceId, false);
        }

        /// <summary>
        /// Reads only the second table and does not fall back to the primary one, so a caller that
        /// wants a fallback has to call GetDefaultColor itself.
        /// </summary>
        public static Color GetDefaultColor2(SpreadsheetResourceId spreadsheetResourceId)
        {
            return DefaultColors.GetDefaultColor(spreadsheetResourceId, true);
        }

        private static Color GetDefaultColor(SpreadsheetResourceId spreadsheetResourceId, bool color2 = false)
        {
            // The flag chooses the table; false selects the primary colors.
            Dictionary<SpreadsheetResourceId, Color> colors = color2 ? DefaultColors.defaultColors2 : DefaultColors.defaultColors;
            Color color;
            // TryGetValue leaves color at its default when the id is missing, so the returned
            // flag, not the value, decides which branch returns.
            bool foundColor = colors.TryGetValue(spreadsheetResourceId, out color);
            if (foundColor)
                return color;

            // A missing id yields Utilities.ColorEmpty instead of the KeyNotFoundException the
            // dictionary indexer would throw.
            return Utilities.ColorEmpty;
        }
    }
}
