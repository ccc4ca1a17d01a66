/*
 * Multi-column single-field helper that recomputes its column count and row height each time the
 * grid is resized. OnSizeChanged calls UpdateSizes, which takes the column count from
 * ForcedNumberOfColumns or from the target column width. It then sets the grid's row height,
 * either from a fixed height or from tile width times an aspect ratio. If either value changed,
 * the grid reloads its data. NumberOfColumns is inherited, and the base helper uses it for row
 * counts and path mapping.
 */
using System;

namespace Infragistics
{
    public class CPGridViewSingleFieldDynamicColumnDataSourceHelper : CPGridViewSingleFieldMultiColumnDataSourceHelper
    {
        double _targetColumnWidth;
        double _rowHeightApsect;
        double _rowHeight;
        int _maxNumberOfColumns;
        /// <summary>
        /// When positive, this replaces the computed column count in UpdateSizes.
        /// </summary>
        public int ForcedNumberOfColumns;
        public CPGridViewSingleFieldDynamicColumnDataSourceHelper(CPGridViewColumnDefinition columnDefinition) : base(columnDefinition)
        {
            // This constructor takes its row height from the theme's large button guide, so
            // UpdateSizes uses that fixed height when it is positive.
            _targetColumnWidth = NativeUIUtility.Utility().Densify(250);
            _rowHeight = ThemeManager.Theme(ContextId).ResolveItemGuide(CPTheme.ButtonGuideStyleLarge).Height;
            // -1 means no cap on the column count in CalculateNumberOfColumns.
            _maxNumberOfColumns = -1;
            MinWidthThreshold = .7;
        }
        public CPGridViewSingleFieldDynamicColumnDataSourceHelper(CPGridViewColumnDefinition columnDefinition, double targetColumnWidth) : base(columnDefinition)
        {
            _targetColumnWidth = targetColumnWidth;
            _rowHeightApsect = 1;
            // -1 makes UpdateSizes derive the row height from tile width times _rowHeightApsect
            // instead of using a fixed value.
            _rowHeight = -1;
            _maxNumberOfColumns = -1;
            MinWidthThreshold = .7;
        }
        public CPGridViewSingleFieldDynamicColumnDataSourceHelper(CPGridViewColumnDefinition columnDefinition, 
            double targetColumnWidth, double rowHeightAspect) : base(columnDefinition)
        {
            _targetColumnWidth = targetColumnWidth;
            _rowHeightApsect = rowHeightAspect;
            _rowHeight = -1;
            _maxNumberOfColumns = -1;
            MinWidthThreshold = .7;
        }
        public CPGridViewSingleFieldDynamicColumnDataSourceHelper(CPGridViewColumnDefinition columnDefinition,
            double targetColumnWidth, double rowHeightAspect, int maxNumberOfColumns) : base(columnDefinition)
        {
            _targetColumnWidth = targetColumnWidth;
            _rowHeightApsect = rowHeightAspect;
            _rowHeight = -1;
            _maxNumberOfColumns = maxNumberOfColumns;
            MinWidthThreshold = .7;
        }

        public CPGridViewSingleFieldDynamicColumnDataSourceHelper(string contextId, 
            CPGridViewColumnDefinition columnDefinition, double targetColumnWidth, double rowHeightAspect, int maxNumberOfColumns) : base(contextId, columnDefinition, 1)
        {
            _targetColumnWidth = targetColumnWidth;
            _rowHeightApsect = rowHeightAspect;
            _rowHeight = -1;
            _maxNumberOfColumns = maxNumberOfColumns;
            MinWidthThreshold = .7;
        }


        protected double TargetColumnWidth
        {
            get { return _targetColumnWidth; }
        }

        public double RowHeight
        {
            get { return _rowHeight; }
            set { _rowHeight = value; }
        }

        public override void OnSizeChanged(CPGridView gridView, double w, double h)
        {
            base.OnSizeChanged(gridView, w, h);
            // A target width of zero or less turns automatic sizing off, so no grid reload happens
            // here.
            if (_targetColumnWidth > 0 && UpdateSizes(gridView, w, h))
            {
                gridView.UpdateData(true);
            }
        }

        public double MinWidthThreshold { get; set; }
        /// <summary>
        /// Floors w divided by the target width, adds one column when the leftover fraction reaches
        /// MinWidthThreshold, forces at least one, then applies the cap. Example: target 250 with
        /// w=600 gives 2.4, so 2 columns; w=700 gives 2.8, which is at least 0.7, so 3.
        /// </summary>
        public virtual int CalculateNumberOfColumns(double w, double h)
        {
            double targetColumnWidth = _targetColumnWidth;
            int cols = (int)Math.Floor(w / targetColumnWidth);
            if (((double)w / targetColumnWidth) - (double)cols >= MinWidthThreshold)
                cols++;
            if (cols <= 0)
                cols = 1;
            if (_maxNumberOfColumns != -1)
                cols = Math.Min(_maxNumberOfColumns, cols);

            return cols;
        }

        protected virtual bool UpdateSizes(CPGridView gridView, double w, double h)
        {
            int currentCols = NumberOfColumns;
            // Both old values are captured before updating, with the height truncated to whole
            // units, so the return value can tell whether anything changed.
            double currentRowHeight = (int)gridView.RowHeight;
            NumberOfColumns = ForcedNumberOfColumns <= 0 ? CalculateNumberOfColumns(w, h) : ForcedNumberOfColumns;
            if (_rowHeight <= 0)
            {
                // With side spacing there are columns+1 gaps; with NeverUseSideSpacing only
                // columns-1 gaps between tiles. Example: w=700, 3 columns, spacing 10, side
                // spacing gives (700-40)/3 = 220 tile width, and aspect 1 gives row height 220.
                int numberOfSpacings = 1;
                if (gridView.NeverUseSideSpacing == true)
                    numberOfSpacings = -1;
                double tileWidth = (w - (double)(gridView.ColumnSpacing * (NumberOfColumns + numberOfSpacings))) / NumberOfColumns;
                gridView.RowHeight = (int)(tileWidth * _rowHeightApsect);
            }
            else
            {
                gridView.RowHeight = _rowHeight;
            }
            // True makes OnSizeChanged call UpdateData on the grid.
            return NumberOfColumns != currentCols || currentRowHeight != gridView.RowHeight;
        }
    }
}
