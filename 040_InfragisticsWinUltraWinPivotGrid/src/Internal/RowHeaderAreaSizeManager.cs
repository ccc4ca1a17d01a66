/*
 * Tracks the widths of the pivot grid's row header columns. Widths the user sets are kept in a
 * nullable array, and any column without one falls back to an ideal width measured from the header
 * captions. The column count always comes from the current data view's RowHeaderGrid, and both
 * arrays are sized lazily to match it. The ideal widths are cached and discarded when the
 * control's DataVersion differs from the version last seen, when Dirty resets the stored version,
 * or when DirtyIdealRowHeaderWidth clears one entry or all of them. Setting a width within the
 * array marks the scroll manager dirty and resets the data view's size and position info so the
 * layout is recomputed.
 */
using System;
using System.Linq;
using System.Drawing;
using System.Security.Cryptography.X509Certificates;
using Infragistics.Win.UltraWinPivotGrid.Data;
using Infragistics.Win.UltraWinPivotGrid.Forms;
using Infragistics.Win.UltraWinPivotGrid.UIElements;
using Infragistics.Olap.Core;
using System.Xml.Schema;
using System.Windows.Forms;
using Infragistics.Win.AppStyling;
using Infragistics.Win.AppStyling.Runtime;
using Infragistics.Win.UltraWinPivotGrid.Internal.Automation.TouchElements;
using Infragistics.Win.UltraWinPivotGrid.Events;
using Infragistics.Shared;
using Infragistics.Win.UltraWinPivotGrid.Layout;

namespace Infragistics.Win.UltraWinPivotGrid.Internal
{
    internal class RowHeaderAreaSizeManager
    {
        private UltraPivotGrid control;

        internal RowHeaderAreaSizeManager(UltraPivotGrid control)
        {
            this.control = control;
        }

        #region Infrastructure

		/// <summary>
		/// Total width of the row header area: each column's set width, or its default ideal width
		/// when unset. Returns 0 when there is no data view. Example: widths {80, null, 50} with an
		/// ideal width of 60 for the middle column give 190.
		/// </summary>
		public int Width
        {
            get
            {
                OlapDataView dv = control.DataView;
                if ( dv == null ) return 0;                

                int columnCount = dv.RowHeaderGrid.GetLength(1);
                int?[] widths = this.GetWidths(columnCount);

                int width = 0;
                for ( int i = 0 ; i < columnCount; ++i )
                {
                    int? w = (i >= widths.Length) ? null : widths[i];
                    if ( w != null ) width += w.Value;
                    else
                    {
                        int def = this.GetDefaultColumnWidth(i);
                        width += def;
                    }
                }

                return width;
            }
        }

        /// <summary>
        /// Returns the same array as GetWidths, sized for the current column count, or for 0
        /// columns when there is no data view.
        /// </summary>
        private int?[] Widths
        {
            get
            {
                OlapDataView dv = control.DataView;
                int columnCount = ( dv != null ) ? dv.RowHeaderGrid.GetLength(1) : 0;

                return this.GetWidths( columnCount );
            }
        }

        /// <summary>
        /// Creates the array on first use and grows it when the column count rises. GrowArray
        /// returns early when the new length is not larger, so a drop in the column count keeps the
        /// longer array together with its stored widths.
        /// </summary>
        private int?[] GetWidths(int columnCount)
        {
            if (this.widths == null)
                this.widths = new int?[columnCount];

            int currentLength = this.widths == null ? 0 : this.widths.Length;
            bool growArray = currentLength != columnCount;
            if (growArray)
                this.GrowArray(columnCount);

            return this.widths;
        }

        /// <summary>
        /// Replaces the array with a larger one and copies each existing entry to the same index;
        /// the new slots start null, meaning unset. Does nothing when the array is null or already
        /// long enough.
        /// </summary>
        private void GrowArray(int newLength)
        {
            // grow the arrays if necessary
            if (this.widths == null || newLength <= this.widths.Length)
                return;

            // cache the old arrays
            int?[] oldWidths = this.widths;

            int nLen = Math.Max(newLength, oldWidths.Length);
            this.widths = new int?[nLen];

            for (int i = 0; i < nLen; i++)
            {
                // this should only happen on the resize
                if (i >= oldWidths.Length)
                {
                    break;
                }

                this.widths[i] = oldWidths[i];
            }
        }

        /// <summary>
        /// Drops every user-set width. The next access recreates an all-null array, so every column
        /// goes back to its ideal width.
        /// </summary>
        internal void ResetWidths()
        {
            this.widths = null;
        }

        #endregion //Infrastructure

        #region GetWidth

        private int?[] widths;
        /// <summary>
        /// Returns the index of the last column the header covers, for example 4 for ColumnIndex 2
        /// with ColumnSpan 3. A null header gives -1.
        /// </summary>
        public int GetColumn(TableViewHeaderCell header)
        {
            if (header == null) return -1;
            int i = header.ColumnIndex;
            int j = header.ColumnSpan;
            return i + j - 1;
        }

        /// <summary>
        /// Width of the header in the standard layout, found by summing the widths of the columns
        /// it spans. Left receives the summed widths of all the columns before it. Example: widths
        /// {50, 60, 70}, ColumnIndex 1 and ColumnSpan 2 give left 50 and width 130.
        /// </summary>
        internal int GetWidthStandard(TableViewHeaderCell header, out int left)
        {
            left = 0;
            if ( header == null ) return 0;

            int i = header.ColumnIndex;
            int j = header.ColumnSpan;
            int width = 0;
            for ( int ii = 0 ; ii < i + j ; ++ii )
            {
                int? w = GetColumnWidth(ii);
                
                int wi = (w != null) ? (w.Value) : (GetDefaultColumnWidth(ii));
                if ( ii < i ) left += wi;
                else width += wi;
            }

            return width;
        }

        /// <summary>
        /// Compact layout: each hierarchy occupies one column. An unset column gets the default
        /// width plus one indentation per level. The header is shifted right, and narrowed, by the
        /// indentation of the levels above it.
        /// </summary>
        private int GetWidthCompact(TableViewHeaderCell header, out int left)
        {
            left = 0;

            if ( header == null ) return 0;

            // The default width is taken from the header's own column and is also used for every
            // earlier hierarchy, rather than each hierarchy's own default.
            int defWidth = GetDefaultColumnWidth(header.ColumnIndex);

            // Requires DataView to be non-null and HierarchyNumber to be a valid index into
            // LevelsByHierarchy.
            int[] levelsByHierarchy = control.DataView.LevelsByHierarchy;

            int indentation = control.RowHeaderIndentationResolved;

            // Columns are looked up by hierarchy number, so in this layout the hierarchy number
            // and the column index are treated as the same.
            for ( int i = header.HierarchyNumber, ii = 0 ; ii <= i ; ++ii )
            {
                int? w = GetColumnWidth(ii);
                int levelCount = levelsByHierarchy[ii];

                if ( ii < i )
                {
                    // An unset earlier column counts as the default width plus one indentation per
                    // level of its hierarchy. Example: default 80, 2 levels and indentation 10 add
                    // 100 to left.
                    int lw = (w != null) ? (w.Value) : (defWidth + (levelCount) * indentation);
                    left += lw;
                }
                else // ii == i
                {
                    int wi = (w != null) ? (w.Value) : (defWidth + (levelCount) * indentation);
                    // Example: a hierarchy with 3 levels, a header at level 1 and indentation 10
                    // gives a shift of 1 * 10 = 10.
                    int levelNumber = header.LevelNumber;
                    int wAdj = levelNumber * indentation;
                    left += wAdj;
                    // The result can be negative if the indentation exceeds the column width.
                    int width = wi - wAdj;
                    return width;
                }
            }

            // Reached only when HierarchyNumber is negative, since otherwise the loop returns when
            // ii equals i.
            return 0;
        }

        /// <summary>
        /// Effective width of the header's first column only, ignoring ColumnSpan. The header must
        /// not be null.
        /// </summary>
        public int GetColumnWidth(TableViewHeaderCell header)
        {
            int? w = GetColumnWidth(header.ColumnIndex);
            int width = (w != null) ? (w.Value) : (GetDefaultColumnWidth(header.ColumnIndex));
            return width;
        }

        /// <summary>
        /// Null means the column has no user-set width. Indexes beyond the array also give null.
        /// </summary>
        public int? GetColumnWidth(int columnIndex)
        {
            int?[] widths = this.Widths;
            int? result = (columnIndex >= widths.Length) ? null : widths[columnIndex];
            return result;
        }

        /// <summary>
        /// Returns the ideal width for the control's current RowHeaderLayout, or 0 when there is no
        /// data view.
        /// </summary>
        public int GetDefaultColumnWidth(int columnIndex)
        {
            OlapDataView dv = control.DataView;
            if ( dv == null ) return 0;

            RowHeaderLayout layout = control.RowHeaderLayout;

            int width = this.GetIdealColumnWidth(columnIndex, layout);

            return width;
        }

        #endregion //GetWidth

        #region SetWidth


        /// <summary>
        /// Null clears the user width, so the column goes back to its ideal width. Any other value
        /// is raised to at least 10 pixels: 4 becomes 10, while 120 stays 120.
        /// </summary>
        public void SetColumnWidth(int columnIndex, int? value)
        {
            if (value != null)
            {
                value = Math.Max(value.Value, 10);
            }

            int?[] widths = this.Widths;

            // An index inside the array updates the entry and makes the scroll state and the data
            // view's sizes be recomputed. An index past the end grows the array and stores the
            // value without that refresh.
            if ( columnIndex < widths.Length )
            {
                widths[columnIndex] = value;
                OlapDataView dv = control.DataView;
                if (dv != null)
                {
                    control.ScrollManager.Dirty();
                    dv.ResetSizeAndPositionInfo(false);
                }
            }
            else
            {
                this.GrowArray(columnIndex + 1);
                this.widths[columnIndex] = value;
            }
        }

        #endregion //SetWidth

        #region GetIdealWidth

        /// <summary>
        /// Cached measured width per column; a null entry has not been measured yet.
        /// </summary>
        private int?[] idealColumnWidths;

        /// <summary>
        /// The DataVersion the cache was last checked against; any other version empties the cache.
        /// </summary>
        private int idealColumnWidthsVersion = 0;

        
        public int GetIdealColumnWidth(int columnIndex, 
            RowHeaderLayout layout)
        {
            OlapDataView viewData = control.DataView;
            if (viewData == null)
                return 0;

            // The stored version is updated before the index checks, so even a call that returns 0
            // for a bad index records the new version.
            int cachedIdealColumnWidthsVersion = this.idealColumnWidthsVersion;
            int currentDataVersion = control.DataVersion;
            this.idealColumnWidthsVersion = currentDataVersion;
            if (cachedIdealColumnWidthsVersion != currentDataVersion)
                this.idealColumnWidths = null;

            TableViewHeaderCell[,] rowGrid = viewData.RowHeaderGrid;
            Metrics metrics = control.Metrics;

            int columnCount = rowGrid.GetLength(1);

            // An out-of-range index returns 0 without measuring anything.
            if (columnCount == 0 || columnIndex < 0 || columnIndex >= columnCount)
                return 0;

            if (this.idealColumnWidths == null)
            {
                this.idealColumnWidths = new int?[columnCount];
            }
            else if (this.idealColumnWidths.Length < columnCount)
            {
                // A larger column count keeps the measured entries and adds null ones. A smaller
                // count keeps the larger array.
                int?[] temp = new int?[columnCount];
                for (int i = 0; i < this.idealColumnWidths.Length; i++)
                    temp[i] = this.idealColumnWidths[i];

                this.idealColumnWidths = temp;
            }

            int? value = this.idealColumnWidths[columnIndex];
            if (value == null)
            {
                // Only the last column, the one next to the cells, measures the row's header text
                // from PivotGridRow.GetHeaderText; the other columns measure the header's Caption.
                bool isPrimary = columnIndex == columnCount - 1;

                int width = 0;
                int size = 0;
                int headerHeight = metrics.RowHeaderHeight;
                int indentation = control.RowHeaderIndentationResolved;

                // Every row is scanned and the widest required width wins. Rows with no header in
                // this column are skipped.
                for (int r = 0, rowCount = rowGrid.GetLength(0); r < rowCount; r++)
                {
                    TableViewHeaderCell header = rowGrid[r, columnIndex];
                    if (header == null)
                        continue;
                    
                    // In the standard layout a header spanning several columns is skipped, so only
                    // single-column headers decide this column's width. The other layouts measure
                    // every header.
                    if (layout != RowHeaderLayout.Standard || header.ColumnSpan <= 1)
                    {
                        width = this.GetWidthRequired(header, isPrimary, indentation);
                        size = Math.Max(width, size);
                    }
                }

                // With touch metrics the column is never narrower than the default header width.
                if (control.AreTouchMetricsEnabled)
                    size = Math.Max(size, metrics.DefaultHeaderSize.Width);

                value = size;

                this.idealColumnWidths[columnIndex] = value;
            }

            return this.idealColumnWidths[columnIndex].Value;
        }

        /// <summary>
        /// The required width is built up in steps. It starts with the caption measured in the bold
        /// italic row header font, then adds the header padding plus 2 pixels. An expandable header
        /// adds the expansion indicator and its padding. An image that is not centred adds the row
        /// header height. The compact and super compact layouts add one indentation per level. The
        /// result is at least 10.
        /// </summary>
        private int GetWidthRequired(TableViewHeaderCell header, bool isPrimary, int indentation)
        {
            RowHeaderLayout layout = control.RowHeaderLayout;

            string caption = isPrimary ? PivotGridRow.GetHeaderText(control, header, header.RowIndex) : header.Caption;

            // Using the widest possible caption font (bold italic) in case the user picks up expanded
            // state with/without the stats or the expanded/collapsed state changes in the application.
            //
            AppearanceData appData = new AppearanceData( );
            AppearancePropFlags flags = AppearancePropFlags.FontData | AppearancePropFlags.Image | AppearancePropFlags.ImageHAlign | AppearancePropFlags.ImageVAlign;
            appData.FontData.Bold = DefaultableBoolean.True;
            appData.FontData.Italic = DefaultableBoolean.True;
            // Image and ImageHAlign are kept in the flags, so the
            // appearance resolution fills them in here.
            flags |= AppearancePropFlags.Image;
            flags |= AppearancePropFlags.ImageHAlign;
            control.AppearanceManager.ResolveRowHeaderAppearance( ref appData, ref flags, null, null, UIStates.Normal, null );

            int width = 0;
            Metrics metrics = control.Metrics;
            Size size = metrics.MeasureString(caption, appData);
            width = size.Width;

            // Example: a caption 60 wide with a padding total of 8, not expandable, no image and
            // the standard layout gives 60 + 8 + 2 = 70.
            width += Metrics.HeaderPadding.Size.Width;
            width += 2;

            if (header.IsExpandable)
            {
                Size expandSize = Size.Empty;
                Padding expandPadding = Padding.Empty;
                metrics.TouchElementSizes.GetElementSize(TouchElement.ExpansionIndicator, out expandSize, out expandPadding);
                width += expandSize.Width;
                width += expandPadding.Size.Width;
            }

            if ( appData.Image != null && appData.ImageHAlign != HAlign.Center )
                width += metrics.RowHeaderHeight;

            // Add indentation for compact and super compact layouts.
            // 
            if ( layout == RowHeaderLayout.Compact || layout == RowHeaderLayout.SuperCompact )
                 width += indentation * header.LevelNumber;

            return Math.Max(width, 10);
        }

        #endregion //GetIdealWidth

        #region Dirty

        /// <summary>
        /// Sets the stored version to 0, so the next GetIdealColumnWidth sees a different
        /// DataVersion and empties the cache. This does not happen if DataVersion itself is 0.
        /// </summary>
        public void Dirty()
        {
            this.idealColumnWidthsVersion = 0;
        }

        #endregion //Dirty

        #region DirtyIdealRowHeaderWidth

        /// <summary>
        /// Clears the measured width of one column, or of all columns when columnIndex is null. It
        /// then resets the data view's sizes and dirties the control element so layout and painting
        /// use the new widths. An index past the cache is ignored, but the refresh still happens.
        /// </summary>
        internal void DirtyIdealRowHeaderWidth(int? columnIndex)
        {
            // Don't do anything if the ideal column sizes don't exist yet.
            //
            if (null == this.idealColumnWidths)
                return;

            if (null == columnIndex)
                this.idealColumnWidths = null;
            else if (columnIndex.Value < this.idealColumnWidths.Length)
                this.idealColumnWidths[columnIndex.Value] = null;

            OlapDataView dv = this.control.DataView;
            if (dv != null)
                dv.ResetSizeAndPositionInfo(false);

            this.control.UIElement.Dirty(true, false);
        }

        #endregion // DirtyIdealRowHeaderWidth
    }
}
