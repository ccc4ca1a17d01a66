/*
 * Computes and caches the pixel sizes used to lay out the pivot grid: header and drop-area heights
 * measured from resolved appearances, ideal column widths, and the rectangles of every area for a
 * given control size. The heights and the width cache are filled lazily on first read and cleared
 * by Dirty. Dirty runs on data-source changes and on most property changes, and it also dirties
 * the row-header width, the scroll manager and the UI element. String measurement goes through a
 * temporary Graphics from the control and, when the appearance carries font data, a temporary
 * font. Both are disposed before returning. Small fixed sizes for indicators and buttons are
 * exposed as static fields and read through TouchElementSizes, which scales them in touch mode.
 */
using System;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Infragistics.Olap;
using Infragistics.Olap.Core;
using Infragistics.Shared;
using Infragistics.Win.AppStyling;
using Infragistics.Win.UltraWinPivotGrid.Data;

namespace Infragistics.Win.UltraWinPivotGrid.Internal
{
    internal class Metrics
    {
        #region Members

        /// <summary>
        /// Base sizes of the header indicators. TouchElementSizes returns them unchanged or, when
        /// touch metrics are on, scaled, in each case with their padding added.
        /// </summary>
        internal static readonly Size ExpansionIndicatorSize = new Size(13, 13);
        internal static readonly Padding ExpansionIndicatorPadding = new Padding(2, 0, 2, 0);

        internal static readonly Size SortIndicatorSize = new Size(11, 7);
        internal static readonly Padding SortIndicatorPadding = new Padding(3, 1, 3, 1);

        /// <summary>
        /// Width of the drop-area scroll-button strip. TouchElementSizes reads it for
        /// DropAreaScrollButtonAreaWidth, and the instance property of that name returns it with
        /// the touch scaling applied.
        /// </summary>
        internal const int _DropAreaScrollButtonAreaWidth = 15;

        /// <summary>
        /// DefaultHeaderSize picks the touch size when touch metrics are enabled.
        /// GetIdealColumnWidth falls back to its width when nothing measurable was found.
        /// </summary>
        internal static readonly Size DefaultHeaderSizeNormal = new Size(120, 25);
        private static readonly Size DefaultHeaderSizeTouch = new Size(150, 25);

        /// <summary>
        /// Padding.Size sums opposite sides. HeaderPadding therefore adds 6 to widths and 10 to
        /// heights, CellPadding adds 6 to widths, and DropAreaItemPadding and DropAreaPadding add 4
        /// and 6 to heights.
        /// </summary>
        public static readonly Padding HeaderPadding = new Padding(3, 5, 3, 5);
        public static readonly Padding CellPadding = new Padding(3, 1, 3, 1);
        public static readonly Padding DropAreaItemPadding = new Padding(2);

        internal static readonly Size DropAreaItemRemoveButtonSize = new Size(11, 11);
        internal static readonly Padding DropAreaItemRemoveButtonPadding = new Padding(1, 0, 1, 0);

        internal static readonly Size DropAreaItemFilterButtonSize = new Size(12, 9);
        internal static readonly Padding DropAreaItemFilterButtonPadding = new Padding(1, 0, 1, 0);

        public const int BetweenDropAreaItems = 3;

        public const int BorderWidth = 1;
        public static readonly Padding DropAreaPadding = new Padding(3);

        public static readonly Padding ImagePadding = new Padding(3, 3, 3, 3);

        public static readonly Size TextPadding = new Size(5, 1);

        private UltraPivotGrid control;

        /// <summary>
        /// Cached heights. A null value means the height has not been measured since the last
        /// Dirty, so the matching getter measures again on its next read.
        /// </summary>
        private int? columnHeaderHeight;
        private int? rowHeaderHeight;
        private int? dropAreaItemHeight;

        /// <summary>
        /// Created on first read of the TouchElementSizes property and dropped by
        /// DirtyTouchElementSizes, so the next read builds a fresh instance.
        /// </summary>
        private TouchElementSizes touchElementSizes;

        /// <summary>
        /// One slot per column, allocated with the column count at the first request.
        /// DirtyIdealColumnWidth(null) discards the whole array, and a column index clears just
        /// that slot.
        /// </summary>
        private int?[] idealColumnWidths;
        #endregion // Members

        #region Constructor
        internal Metrics(UltraPivotGrid control)
        {
            this.control = control;
        }
        #endregion 

        internal UltraPivotGrid Control { get { return control; } }

        #region DefaultHeaderSize
        public Size DefaultHeaderSize
        {
            get
            {
                if (!control.AreTouchMetricsEnabled)
                    return DefaultHeaderSizeNormal;

                return DefaultHeaderSizeTouch;
            }
        }
        #endregion // DefaultHeaderSize

        #region DropAreaScrollButtonAreaWidth
        internal int DropAreaScrollButtonAreaWidth
        {
            get
            {
                Size size;
                Padding padding;
                // Only the width of the combined result is used. For this element the padding is
                // empty, so the result is the strip width, possibly scaled for touch.
                return this.TouchElementSizes.GetElementSize(TouchElement.DropAreaScrollButtonAreaWidth, out size, out padding).Width;
            }
        }
        #endregion // DropAreaScrollButtonAreaWidth

        #region TouchElementSizes

        internal TouchElementSizes TouchElementSizes
        {
            get
            {
                // Lazily created here, so callers never see null even after
                // DirtyTouchElementSizes.
                if (this.touchElementSizes == null)
                    this.touchElementSizes = new TouchElementSizes(this.Control);

                return this.touchElementSizes;
            }
        }

        internal void DirtyTouchElementSizes()
        {
            this.touchElementSizes = null;
        }

        #endregion //TouchElementSizes

        #region DropAreaItemHeight

        public int DropAreaItemHeight
        {
            get
            {
                // Example with touch scaling leaving the value unchanged: "Wj" measuring 15 high
                // gives 15 + 4 padding + 2 border = 21. That value then feeds
                // GetDropAreaMinHeight.
                if (this.dropAreaItemHeight == null)
                {
                    UIRole role = StyleUtils.GetRole(this.control, StyleUtils.Role.DropAreaItem);
                    AppearanceData appearance = new AppearanceData();

                    AppearancePropFlags flags = AppearanceManager.SizeFlags;
                    control.AppearanceManager.ResolveDropAreaItemAppearance(ref appearance, ref flags, null, UIStates.Normal, role);
                    // "Wj" holds a capital and a descender, so its measured height spans the full
                    // text line of the resolved drop-area font.
                    Size dropAreaItemSize = MeasureString("Wj", appearance);
                    int height = dropAreaItemSize.Height;
                    height = this.control.AdjustForTouchMode(height, includePadding: false);

                    height += DropAreaItemPadding.Size.Height;
                    height += BorderWidth * 2;
                    this.dropAreaItemHeight = height;
                }

                return this.dropAreaItemHeight.Value;
            }
        }

        public int DropAreaMinHeight
        {
            get { return GetDropAreaMinHeight(this.ColumnHeaderHeight); }
        }

        /// <summary>
        /// Computes the drop-area row height from the item height plus the drop-area padding and
        /// border, but never less than the given header height. Example: with an item height of 21,
        /// 21 + 6 + 2 = 29, so max(29, 27) = 29.
        /// </summary>
        private int GetDropAreaMinHeight(int columnHeaderHeight)
        {
            int minHeight = this.DropAreaItemHeight;
            minHeight += DropAreaPadding.Size.Height;
            minHeight += BorderWidth * 2;

            return Math.Max(minHeight, columnHeaderHeight);
        }

        #endregion // DropAreaItemHeight

        #region ColumnHeaderHeight

        public int ColumnHeaderHeight
        {
            get
            {
                if (columnHeaderHeight == null)
                {
                    UIRole role = StyleUtils.GetRole(control, StyleUtils.Role.ColumnHeader);
                    AppearanceData appearance = new AppearanceData();

                    AppearancePropFlags flags = AppearanceManager.SizeFlags;

                    // Only the size-related appearance properties (AppearanceManager.SizeFlags)
                    // are resolved, in the normal UI state, for the column header role.
                    control.AppearanceManager.ResolveColumnHeaderAppearance(ref appearance, ref flags, null, null, UIStates.Normal, role);

                    Size headerSize = MeasureString("Wj", appearance);
                    int height = headerSize.Height;

                    height = this.control.AdjustForTouchMode(height, includePadding: false);

                    height += HeaderPadding.Size.Height;
                    height += BorderWidth * 2;

                    // Drop area headers and column headers are rendered on the same row and hence their heights
                    // must be the same.
                    // 
                    int dropAreaHeight = GetDropAreaMinHeight(height);
                    // Example: a text height of 15 gives 15 + 10 + 2 = 27. If the drop area needs
                    // 29, the cached column header height becomes 29, so headers never end up
                    // shorter than the drop area beside them.
                    columnHeaderHeight = Math.Max(height, dropAreaHeight);
                }

                return columnHeaderHeight.Value;
            }
        }

        // Drop area headers and column headers are rendered on the same row and hence their heights
        // must be the same.
        // 
        internal void SyncColumnHeaderHeightWithDropAreaHeight(int headerRows)
        {
            // Acts only when the height is already cached and the header spans one row. With
            // several header rows the column headers are not widened to match the drop area.
            if (columnHeaderHeight == null || headerRows > 1)
                return;

            int dropAreaHeight = this.DropAreaMinHeight;
            columnHeaderHeight = Math.Max(columnHeaderHeight.Value, dropAreaHeight);
        }

        #endregion // ColumnHeaderHeight

        #region RowHeaderHeight
        public int RowHeaderHeight
        {
            get
            {
                if (rowHeaderHeight == null)
                {
                    UIRole role = StyleUtils.GetRole(control, StyleUtils.Role.RowHeader);
                    AppearanceData appearance = new AppearanceData();

                    AppearancePropFlags flags = AppearanceManager.SizeFlags;
                    control.AppearanceManager.ResolveRowHeaderAppearance(ref appearance, ref flags, null, null, UIStates.Normal, role);

                    Size headerSize = MeasureString("Wj", appearance);
                    // Unlike ColumnHeaderHeight, no touch adjustment and no drop-area sync are
                    // applied: 15 + 10 + 2 = 27. GetCellAreaExtents uses this value as the row
                    // height, and GetMaxCellWidth uses it as the image allowance.
                    rowHeaderHeight = headerSize.Height + HeaderPadding.Size.Height + BorderWidth * 2;
                }

                return rowHeaderHeight.Value;
            }
        }
        #endregion // RowHeaderHeight

        #region Dispose

        public void Dispose()
        {
            // Only releases the control reference. Cached sizes remain in place.
            control = null;
        }

        #endregion // Dispose

        internal void OnPropertyChanged(PropChangeInfo pci)
        {
            if (ShouldDirty(pci))
                Dirty();
        }

        private bool ShouldDirty(PropChangeInfo pci)
        {
            // Decides on the property change that started the notification chain, not the
            // immediate notification.
            PropChangeInfo trigger = pci.FindTrigger(null);
            bool dirty = true;

            if (trigger.PropId is PropertyIds)
            {
                PropertyIds prop = (PropertyIds)trigger.PropId;

                // Moving the active cell does not change any measured size, so the caches are
                // kept.
                if (prop == PropertyIds.ActiveCell)
                    dirty = false;
            }

            // Changes raised by the selection collections for cells, columns or rows likewise
            // leave sizes untouched.
            if (trigger.Source == control.Selection.Cells ||
                trigger.Source == control.Selection.Columns ||
                trigger.Source == control.Selection.Rows)
            {
                dirty = false;
            }

            return dirty;
        }

        internal void OnDataSourceChanged(DataSourceChangeType change)
        {
            Dirty();
        }

        internal void Dirty()
        {
            // Clearing these makes the next read of each height remeasure with the current fonts
            // and touch setting.
            columnHeaderHeight = null;
            rowHeaderHeight = null;
            dropAreaItemHeight = null;

            // Passing null clears every ideal column width. That call also resets the data view's
            // size and position info and dirties the control's UI element.
            DirtyIdealColumnWidth(null);

            // Row header area ideal width is dirtied as well for drop area layout changes
            // which is the area above the row header area.
            // 
            control.RowHeaderAreaSizeManager.DirtyIdealRowHeaderWidth(null);

            // The scroll manager is dirtied last, after all cached sizes it may depend on are
            // cleared.
            control.ScrollManager.Dirty();
        }

        #region MeasureString
        /// <summary>
        /// Measures text with the control font, or with a font created from the appearance when the
        /// appearance has font data. A Graphics is created from the control for the duration of the
        /// call.
        /// </summary>
        public Size MeasureString(string text, AppearanceData? appearance,
            int? constrainingWidth = null, int? maxLines = null)
        {
            Graphics graphics = null;
            Font measurementFont = null;
            Font font = null;

            if (appearance == null || !appearance.Value.HasFontData)
                font = control.Font;
            else
                font = GetMeasurementFont(control.Font, appearance.Value, out measurementFont);

            try
            {
                graphics = control.CreateGraphics();
                return MeasureString(graphics, text, font, constrainingWidth, maxLines);
            }
            finally
            {
                // measurementFont is set only when a font was created from the appearance, so the
                // control's own Font is never disposed here.
                if (measurementFont != null)
                    measurementFont.Dispose();

                if (graphics != null)
                    graphics.Dispose();
            }
        }

        /// <summary>
        /// Returns Size.Empty for null or empty text or a null font. Otherwise both dimensions are
        /// rounded up to whole pixels and the height is at least one font line.
        /// </summary>
        private Size MeasureString(Graphics g, string text, Font font,
            int? constrainingWidth = null, int? maxLines = null)
        {
            if (string.IsNullOrEmpty(text) || font == null)
                return Size.Empty;

            SizeF measuredSize = SizeF.Empty;
            // In GDI rendering mode a full font height of trailing space is added to unconstrained
            // widths, and half of it otherwise.
            bool measureTrailingSpace = (control.TextRenderingMode == TextRenderingMode.GDI);
            var drawFlags = DrawUtility.GetGdiDrawStringFlags(control);
            StringFormat stringFormat = new StringFormat(StringFormatFlags);

            if (constrainingWidth != null)
            {
                measuredSize = DrawUtility.MeasureString(g, text, font, constrainingWidth.Value, stringFormat, drawFlags);

                if (maxLines != null)
                {
                    // maxLines caps only constrained measurements. Example: a font height of 13
                    // with maxLines 2 limits the height to 26 even if the text wraps further.
                    int maxHeight = font.Height * maxLines.Value;
                    measuredSize.Height = Math.Min(measuredSize.Height, maxHeight);
                }
            }
            else
            {
                measuredSize = DrawUtility.MeasureString(g, text, font, 0, stringFormat, drawFlags);
                // Example: for a font height of 13, GDI mode adds 13 px and other modes add 13 / 2
                // = 6 px (integer division).
                var ws = measureTrailingSpace ? font.Height : font.Height / 2;
                measuredSize.Width += ws;
            }

            var width = (int)Math.Ceiling(measuredSize.Width);
            var height = (int)Math.Ceiling(measuredSize.Height);

            // Guarantees at least one text line of height, for instance when measuring a single
            // narrow glyph.
            height = Math.Max(height, font.Height);

            return new Size(width, height);
        }

        private static StringFormatFlags StringFormatFlags
        {
            get
            {
                // Trailing spaces are counted, wrapping is off and clipping is off, so an
                // unconstrained measure gives one line at its full width.
                return
                    StringFormatFlags.MeasureTrailingSpaces |
                    StringFormatFlags.NoWrap |
                    StringFormatFlags.NoClip;
            }
        }

        /// <summary>
        /// Returns the control font unless the appearance has font data and CreateFont yields a
        /// font. In that case the new font is also handed out through measurementFont so the caller
        /// can dispose it.
        /// </summary>
        private static Font GetMeasurementFont(Font controlFont, AppearanceData appearance, out Font measurementFont)
        {
            measurementFont = null;
            Font font = controlFont;

            if (appearance.HasFontData)
            {
                measurementFont = appearance.CreateFont(font);
                if (measurementFont != null)
                    font = measurementFont;
            }

            return font;
        } 
        #endregion // MeasureString

        #region GetIdealColumnWidth

        #region GetColumnWidths

        /// <summary>
        /// Builds a (left offset, width) pair per column by running a sum. Example: widths 100, 80,
        /// 60 give (0,100), (100,80), (180,60).
        /// </summary>
        public static Tuple<int, int>[] GetColumnWidths(UltraPivotGrid control)
        {
            var count = control.Columns.Count;
            var columnWidths = new Tuple<int, int>[count];
            int totalX = 0;

            for (int i = 0; i < count; i++)
            {
                int width = PivotGridColumn.GetColumnWidth(control, i);
                columnWidths[i] = new Tuple<int, int>(totalX, width);
                totalX += width;
            }

            return columnWidths;
        }
        #endregion // GetColumnWidths

        #region GetColumnHeaderPosAndWidth

        public static void GetColumnHeaderPosAndWidth(UltraPivotGrid control,
            Tuple<int, int>[] columnWidths, int gridX, int spanX, out int left, out int width)
        {
            left = width = 0;

            // An empty array yields left and width of 0. A null array makes the method compute the
            // widths from the control.
            if (columnWidths != null && columnWidths.Length == 0)
                return;

            var cw = columnWidths != null ? columnWidths : GetColumnWidths(control);

            left = cw[gridX].Item1;

            int max = (cw.Length - 1);
            int endX = gridX + spanX;
            // Using the widths above, gridX 1 with spanX 1 has endX 2 ≤ max 2, so right = 180 and
            // width = 80. With spanX 2, endX 3 exceeds max, so right = 180 + 60 = 240 and width =
            // 140.
            int right = endX > max ? (cw[max].Item1 + cw[max].Item2) : (cw[endX].Item1);
            width = right - left;
        }
        #endregion GetColumnHeaderPosAndWidth

        internal Size GetControlSize(bool includeBorders = false, bool includeScrollbars = false)
        {
            Size controlSize = control.Size;

            if (includeBorders == false)
            {
                // Without borders, one pixel is taken from each side in both directions.
                controlSize.Width -= 1 * 2;
                controlSize.Height -= 1 * 2;
            }

            // Disregard ScrollBars
            if (includeScrollbars == false)
            {
                // The scrollbar extents are subtracted whether or not the scrollbars are currently
                // visible.
                controlSize.Width -= ScaledSystemInformation.GetVerticalScrollBarWidth(control);
                controlSize.Height -= ScaledSystemInformation.GetHorizontalScrollBarHeight(control);
            }

            return controlSize;
        }

        /// <summary> Returns the area in the control to draw the row /col items and cell areas. </summary>
        /// <remarks>
        /// <para class="body">
        /// CellAreaViewSize is measured by subtracting the row header area, column header area, 
        /// drop indicator area from control's width and height.
        /// </para>
        /// </remarks>
        internal Size CellAreaViewSize
        {
            get
            {
                OlapDataView view = control.DataView;
                // Starts from the control size minus 2 px of border and both scrollbar extents.
                // The heights of the filter and column drop areas and the column header area are
                // then taken off, along with the row header width. The layout is computed only to
                // read the drop-area heights.
                Size availableSize = GetControlSize();

                Size controlSize = control.Size;
                Metrics.Layout metrics = CalcLayout(controlSize, view.ColumnHeaderAreaSize, view.RowHeaderAreaSize,
                    this.DropAreaMinHeight, control.RowAreaWidth, view.HasRows, view.HasColumns);

                availableSize.Height -= metrics.FilterDropAreaBounds.Height;
                availableSize.Height -= metrics.ColumnDropAreaBounds.Height;

                availableSize.Height -= view.ColumnHeaderAreaSize.Height;
                availableSize.Width -= view.RowHeaderAreaSize.Width;

                return availableSize;
            }
        }

        public int GetIdealColumnWidth(int columnIndex, ColumnAutoSizeFlags flags)
        {
            // Each flag tests that all of its bits are set, so AllCells counts only when every bit
            // of AllCells is present.
            bool includeHeader = (flags & ColumnAutoSizeFlags.Header) == ColumnAutoSizeFlags.Header;
            bool includeCells = (flags & ColumnAutoSizeFlags.AllCells) == ColumnAutoSizeFlags.AllCells;

            return this.GetIdealColumnWidth(columnIndex, includeHeader, includeCells);
        }

        public int GetIdealColumnWidth(int columnIndex, bool includeHeader, bool includeCells)
        {
            OlapDataView view = control.DataView;
            int columnCount = control.Columns.Count;

            // An out-of-range index or an empty grid returns 0 and leaves the cache unchanged.
            if (columnCount == 0 || columnIndex < 0 || columnIndex >= columnCount)
                return 0;

            if (idealColumnWidths == null)
                idealColumnWidths = new int?[columnCount];

            // The first computed width is cached per column whatever the requested header or cell
            // options were, until DirtyIdealColumnWidth clears it.
            if (idealColumnWidths[columnIndex] == null)
            {
                int width = 0;

                if (includeHeader)
                {
                    TableViewHeaderCell cellDesc = control.DataView.GetPrimaryColumnHeader(columnIndex);
                    string headerText = PivotGridColumn.GetHeaderText(control, cellDesc, columnIndex);

                    AppearanceData appearance = new AppearanceData();
                    var flags = AppearanceManager.SizeFlags;

                    // Bold and italic are set before resolution, and FontData and Image are then
                    // taken out of the flags passed to the resolver, so the header text is
                    // measured in a bold italic style.
                    appearance.FontData.Bold = DefaultableBoolean.True;
                    appearance.FontData.Italic = DefaultableBoolean.True;

                    flags &= ~AppearancePropFlags.FontData;
                    flags &= ~AppearancePropFlags.Image;

                    control.AppearanceManager.ResolveColumnHeaderAppearance(
                        ref appearance, ref flags, null, null, UIStates.Normal, null);

                    Size headerTextSize = control.Metrics.MeasureString(headerText, appearance);

                    int headerCellWidth = headerTextSize.Width;
                    headerCellWidth += HeaderPadding.Size.Width;
                    // Example: text 60 wide gives 60 + 6 padding + 2 border = 68 before any
                    // indicator is added.
                    headerCellWidth += Metrics.BorderWidth * 2;

                    SortIndicatorVisibility siv;

                    if (cellDesc.IsExpandable)
                    {
                        Size size = Size.Empty;
                        Padding padding = Padding.Empty;
                        // The expansion indicator adds its own size plus its padding, which is
                        // touch-scaled when touch metrics are on.
                        this.TouchElementSizes.GetElementSize(TouchElement.ExpansionIndicator, out size, out padding);

                        headerCellWidth += size.Width;
                        headerCellWidth += padding.Size.Width;
                    }

                    siv = PivotGridColumn.GetSortIndicatorVisibility(this.control, columnIndex);

                    if (siv != SortIndicatorVisibility.Hidden)
                    {
                        Size size = Size.Empty;
                        Padding padding = Padding.Empty;
                        // The sort indicator adds its combined size and padding, for instance 11 +
                        // 6 = 17 px wide without touch scaling.
                        Size totalSize = this.TouchElementSizes.GetElementSize(TouchElement.SortIndicator, out size, out padding);

                        headerCellWidth += totalSize.Width;
                    }

                    // An image reserves a width equal to the column header height.
                    if (appearance.Image is Image)
                        headerCellWidth += this.ColumnHeaderHeight;

                    width = headerCellWidth;
                }

                if (includeCells)
                {
                    var maxCellWidth = GetMaxCellWidth(columnIndex);
                    // The column takes the wider of the header and its widest cell.
                    width = Math.Max(width, maxCellWidth);
                }

                if (width == 0)
                    width = this.DefaultHeaderSize.Width;

                idealColumnWidths[columnIndex] = width;
            }

            return idealColumnWidths[columnIndex].Value;
        }

        /// <summary>
        /// Walks every row of the column, measuring its formatted value with that cell's resolved
        /// appearance, and returns the widest result. A grid with no rows returns 0.
        /// </summary>
        private int GetMaxCellWidth(int columnIndex)
        {
            int rowCount = control.Rows.Count;

            int columnCount = control.Columns.Count;
            // Result cells are arranged into a row-by-column grid once, and each row then reads
            // its cell at the given column index.
            TableViewResultCell[,] cells = CellLayout.GetCellGrid(control.DataView.TableView.ResultCells, rowCount, columnCount);

            int cellHeight = control.Metrics.RowHeaderHeight;
            int idealColumnWidth = 0;

            for (int i = 0; i < rowCount; i++)
            {
                TableViewResultCell resultCell = cells[i, columnIndex];
                string valueText = PivotGridCell.GetFormattedValue(control, i, columnIndex, resultCell);

                UIRole role = StyleUtils.GetRole(control, StyleUtils.Role.Cell);
                AppearanceData appearance = new AppearanceData();

                AppearancePropFlags flags = AppearanceManager.SizeFlags;
                control.AppearanceManager.ResolveCellAppearance(ref appearance, ref flags, resultCell, i, columnIndex, role);

                Size cellSize = control.Metrics.MeasureString(valueText, appearance);
                cellSize.Width += CellPadding.Size.Width;

                // A fixed 5 px is added on top of the cell padding, so text 40 wide becomes 40 + 6
                // + 5 = 51.
                cellSize.Width += 5;

                // A non-centred image reserves one row height of width. A centred image overlaps
                // the text and adds nothing.
                if (appearance.Image != null && appearance.ImageHAlign != HAlign.Center)
                    cellSize.Width += cellHeight;

                idealColumnWidth = Math.Max(idealColumnWidth, cellSize.Width);
            }

            return idealColumnWidth;
        }

        internal void DirtyIdealColumnWidth(int? columnIndex)
        {
            if (columnIndex == null)
            {
                // Null clears all columns. An index outside the cached array clears no slot, yet
                // the view and UI element below are still dirtied.
                idealColumnWidths = null;
            }
            else if (
                idealColumnWidths != null &&
                columnIndex.Value >= 0 &&
                columnIndex.Value < idealColumnWidths.Length)
            {
                idealColumnWidths[columnIndex.Value] = null;
            }

            OlapDataView view = control.DataView;
            if (view != null)
                view.ResetSizeAndPositionInfo(false);

            control.UIElement.Dirty(true, false);
        }
        #endregion // GetIdealColumnWidth

        /// <summary>
        /// Stacks the areas top to bottom inside the control's client bounds, less scrollbars and
        /// borders. The filter drop area is a full-width row. Below it, the measure and column drop
        /// areas share a row. Next come the row drop area and the column header area, and finally
        /// the row header and cell areas. Every drop-area row is dropAreaMinHeight tall.
        /// </summary>
        public Layout CalcLayout(Size controlSize, Size colHeaderAreaSize, Size rowHeaderAreaSize, 
            int dropAreaMinHeight, int? rowAreaWidth, bool hasRows, bool hasColumns)
        {
            if (!hasRows)
                rowHeaderAreaSize = Size.Empty;

            if (!hasColumns)
                colHeaderAreaSize = Size.Empty;
            else
                colHeaderAreaSize.Height = Math.Max(colHeaderAreaSize.Height, dropAreaMinHeight);

            UIElementBorderWidths borders = DrawUtility.CalculateBorderWidths(control.BorderStyle);

            Rectangle bounds = new Rectangle(Point.Empty, controlSize);

            bounds.Width -= ScaledSystemInformation.GetVerticalScrollBarWidth(control);
            bounds.Width -= borders.Left + borders.Right;

            bounds.Height -= ScaledSystemInformation.GetHorizontalScrollBarHeight(control);
            bounds.Height -= borders.Top + borders.Bottom;

            // Computed but not read; the half-width fallback below divides bounds.Width again.
            int halfWidth = bounds.Width / 2;

            Layout metrics = new Layout();

            Size defaultHeaderSize = this.DefaultHeaderSize;

            Point origin = bounds.Location;
            int rowDropAreaWidth = 0;
            int colDropAreaWidth = 0;

            if (rowAreaWidth != null)
            {
                // Example with 500 px of usable width: an explicit rowAreaWidth of 600 is clamped
                // to 500. Otherwise a row header 150 wide gives 150, leaving 350 for the column
                // side, and a grid with no row headers splits 250 and 250.
                int width = Math.Min(rowAreaWidth.Value, bounds.Width);
                rowDropAreaWidth = width;
            }
            else if (hasRows && rowHeaderAreaSize.Width > 0)
            {
                rowDropAreaWidth = Math.Min(rowHeaderAreaSize.Width, bounds.Width);
            }
            else
            {
                rowDropAreaWidth = bounds.Width / 2;
            }

            colDropAreaWidth = bounds.Width - rowDropAreaWidth;
            // The filter drop area fills the top row across the full usable width.
            metrics.FilterDropAreaBounds = new Rectangle(
                origin.X, origin.Y,
                bounds.Width, dropAreaMinHeight);

            // LAYOUT MEASURE DROP AREA
            int yTop = origin.Y + dropAreaMinHeight;
            // The measure drop area (left) and the column drop area (right) share the second row
            // and split its width at rowDropAreaWidth.
            metrics.MeasureDropAreaBounds = new Rectangle(
                origin.X, yTop,
                rowDropAreaWidth, dropAreaMinHeight);

            // LAYOUT COLUMN DROP AREA
            int xLeft = origin.X + rowDropAreaWidth;
            int yTop2 = origin.Y + dropAreaMinHeight;
            metrics.ColumnDropAreaBounds = new Rectangle(xLeft, yTop2,
                colDropAreaWidth, dropAreaMinHeight);

            // LAYOUT ROW DROP AREA
            int yTopRow = origin.Y + dropAreaMinHeight * 2;
            int rowDropAreaHeight = Math.Max(dropAreaMinHeight, colHeaderAreaSize.Height);

            metrics.RowDropAreaBounds = new Rectangle(origin.X, yTopRow,
                rowDropAreaWidth, rowDropAreaHeight);

            // LAYOUT COLUMN HEADER AREA
            int colHeaderXLeft = origin.X + rowDropAreaWidth;
            int colHeaderYTop = yTopRow;
            // The column header area sits beside the row drop area, trimmed to the width available
            // on the column side.
            int colHeaderAreaWidth = Math.Min(colHeaderAreaSize.Width, colDropAreaWidth);

            metrics.ColumnHeaderAreaBounds = new Rectangle(colHeaderXLeft, colHeaderYTop,
                colHeaderAreaWidth, colHeaderAreaSize.Height);

            // The row header area starts below the row drop area and is kept within the bounds of the control.
            int rowHeaderX = origin.X;
            int rowHeaderY = metrics.RowDropAreaBounds.Bottom;
            int remainingHeight = bounds.Bottom - rowHeaderY;
            // The row header height is clipped to what is left below the row drop area. If that
            // remainder is negative, the clipped height is negative as well.
            int rowHeaderAreaHeight = Math.Min(rowHeaderAreaSize.Height, remainingHeight);
            metrics.RowHeaderAreaBounds = new Rectangle(
                rowHeaderX, rowHeaderY,
                rowHeaderAreaSize.Width, rowHeaderAreaHeight);

            Size cellAreaSize = new Size(
                bounds.Width - metrics.RowHeaderAreaBounds.Right,
                bounds.Height - metrics.ColumnHeaderAreaBounds.Bottom);

            // The cell area takes the header area extents, the column header width and the row
            // header height, each limited by the space left right of the row headers and below the
            // column headers.
            Size rowDrop = new Size(colHeaderAreaSize.Width, rowHeaderAreaSize.Height);
            rowDrop.Width = Math.Min(rowDrop.Width, cellAreaSize.Width);
            rowDrop.Height = Math.Min(rowDrop.Height, cellAreaSize.Height);

            metrics.CellAreaBounds = new Rectangle(
                origin.X + rowDropAreaWidth, rowHeaderY, rowDrop.Width, rowDrop.Height);

            return metrics;
        }

        #region Class->Layout
        /// <summary>
        /// Rectangles filled by CalcLayout, in the control's client coordinates.
        /// </summary>
        internal class Layout
        {
            public Rectangle FilterDropAreaBounds;
            public Rectangle MeasureDropAreaBounds;
            public Rectangle ColumnDropAreaBounds;
            public Rectangle RowDropAreaBounds;
            public Rectangle RowHeaderAreaBounds;
            public Rectangle ColumnHeaderAreaBounds;
            public Rectangle CellAreaBounds;
        } 
        #endregion // Class->Layout

        #region GetCellAreaExtents

        /// <summary>
        /// Returns inralderex index ranges, with one extra row before and one after, so partially
        /// visible rows at both edges get drawn. An empty grid gives all zeros.
        /// </summary>
        public void GetCellAreaExtents(Size containerSize, Point offset,
            int rowCount, int columnCount,
            out int startRow, out int endRow,
            out int startCol, out int endCol
        )
        {
            if (rowCount == 0 || columnCount == 0)
            {
                startRow = endRow = startCol = endCol  = 0;
                return;
            }

            int maxRow = rowCount - 1;
            int maxCol = columnCount - 1;

            int rowHeight = this.RowHeaderHeight;
            var cw = GetColumnWidths(control);

            // Example: a row height of 20 and a vertical offset of 95 give 95 / 20 − 1 = 3. A
            // container 200 tall adds 200 / 20 + 1 = 11, so the end row is 14, clamped to the last
            // row index.
            startRow = (offset.Y / rowHeight) - 1;
            startRow = Math.Max(startRow, 0);
            startRow = Math.Min(startRow, maxRow);

            int numVisibleRows = (containerSize.Height / rowHeight) + 1;
            endRow = startRow + numVisibleRows;
            endRow = Math.Max(endRow, 0);
            endRow = Math.Min(endRow, maxRow);

            // This is the right edge of the visible region in content coordinates, compared below
            // against column left offsets.
            int containerWidth = containerSize.Width + offset.X;

            // Calculate the start and end column indices from the column positions.
            // 
            int? temp_startCol = null;
            int? temp_endCol = null;
            // The start column is the first column whose right edge reaches the horizontal offset.
            // The end column is the first column starting beyond the visible right edge. The loop
            // stops once both are found.
            for (int i = 0, count = cw.Length; i < count; i++)
            {
                int x = cw[i].Item1;
                int right = x + cw[i].Item2;

                if (temp_startCol == null && right >= offset.X)
                    temp_startCol = i;

                if (temp_endCol == null && x > containerWidth)
                    temp_endCol = i;

                if (temp_startCol != null && temp_endCol != null)
                    break;
            }
            startCol = temp_startCol == null ? 0 : Math.Min(maxCol, temp_startCol.Value);
            // With no column starting beyond the right edge, the range runs to the last column. If
            // no column reaches the offset, the range starts at 0.
            endCol = temp_endCol == null ? maxCol : Math.Max(0, temp_endCol.Value);
        }
        #endregion // GetCellAreaExtents
    }
}
