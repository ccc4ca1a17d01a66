/*
 * Datasource helper that shows one field of a flat data list as tiles spread over NumberOfColumns
 * grid columns, so data item n sits at grid row n / columns, column n % columns. Every grid column
 * resolves to the same column definition, which InvalidateData registers as the only column. Row
 * counts, NormalizePath (grid position to data index), DeNormalizePath and ResolveCellPathForData
 * (data index to grid position) all use this mapping. Stretch rows are counted and mapped
 * separately. Grid slots past the last item get a disabled placeholder cell.
 */
using System;


namespace Infragistics
{
    public class CPGridViewSingleFieldMultiColumnDataSourceHelper : CPGridViewDatasourceHelper
    {
        CPGridViewColumnDefinition _column;
        /// <summary>
        /// A value of zero or less is treated as 1 by GetNumberOfColumnsInGrid.
        /// </summary>
        public int NumberOfColumns;
        public CPGridViewSingleFieldMultiColumnDataSourceHelper(CPGridViewColumnDefinition columnDefinition) : base(columnDefinition.ContextId)
        {
            _column = columnDefinition;
            NumberOfColumns = 1;
        }
        public CPGridViewSingleFieldMultiColumnDataSourceHelper(CPGridViewColumnDefinition columnDefinition, int numOfCols) : base(columnDefinition.ContextId)
        {
            _column = columnDefinition;
            NumberOfColumns = numOfCols;
        }
        public CPGridViewSingleFieldMultiColumnDataSourceHelper(string contextId, CPGridViewColumnDefinition columnDefinition, int numOfCols) : base(contextId)
        {
            _column = columnDefinition;
            NumberOfColumns = numOfCols;
        }


        protected void SetColumn(CPGridViewColumnDefinition column)
        {
            _column = column;
        }

        public CPGridViewColumnDefinition Column
        {
            get { return _column; }
        }

        public override void InvalidateData()
        {
            // Auto-generation is switched off and the list cleared so the single stored definition
            // is the only column.
            AutoGenerateColumns = false;
            ColumnDefinitions.Clear();
            if (_column != null)
                ColumnDefinitions.Add(_column);
            base.InvalidateData();
        }

        protected override CPGridViewColumnDefinition ResolveColumnForIndex(int index)
        {
            return _column;
        }

        public override int GetNumberOfColumnsInGrid()
        {
            if (NumberOfColumns <= 0)
                return 1;
            return NumberOfColumns;
        }

        public override int GetNumberOfRowsInSection(int section)
        {
            int rowCount = ResolveRowCount(section);
            return TransformRowCount(rowCount);
        }

        /// <summary>
        /// Stretch rows each take a full grid row, so they are removed before dividing and added
        /// back afterwards; the division rounds up. Example: 10 items, no stretch paths, 3 columns
        /// gives 3.33, which becomes 4 rows.
        /// </summary>
        protected virtual int TransformRowCount(int count)
        {
            int numOfStretchPaths = 0;
            if (StretchPaths != null)
            {
                numOfStretchPaths = StretchPaths.Count;
                count -= numOfStretchPaths;
            }
            float result = (float)count / (float)GetNumberOfColumnsInGrid();
            if (result > (int)result)
                result = ((int)result) + 1;

            return ((int)result) + numOfStretchPaths;
        }

        //we make the seam between the data object rows and the grid rows disappear
        public override CPCellPath NormalizePath(CPCellPath path)
        {
            // A stretch row in column 0 maps straight to its stored data path and bypasses the
            // column arithmetic.
            if (StretchPaths != null && path.ColumnIndex == 0 && path.FixedColumnDirection == FixedColumnSide.NoFixedColumn && IsStretchRow(path.RowIndex,path.SectionIndex))
            {
                int realStretchRow = ResolveStretchRowIndex(path.RowIndex, path.SectionIndex);
                if (realStretchRow >= 0)
                    return (CPCellPath)MappedStretchPaths[realStretchRow];
            }
           
            int numOfCols = GetNumberOfColumnsInGrid();

            if (numOfCols == 1)
            {
                return new CPCellPath(path.RowIndex, path.SectionIndex, 0, path.FixedColumnDirection);
            }

            // Example: 3 columns, grid row 2, column 1 gives data index 7; with only 7 items that
            // index is past the end, so null marks an empty slot.
            int _idx = (path.RowIndex * numOfCols) + path.ColumnIndex;
            int end = ResolveRowCount(path.SectionIndex);
            if (_idx >= end)
                return null;
            return new CPCellPath(_idx, path.SectionIndex, 0, path.FixedColumnDirection);
        }

        //We've got a data index, compute what the row index is given the number of columns
        public override CPCellPath DeNormalizePath(CPCellPath path)
        {
            int numOfCols = GetNumberOfColumnsInGrid();
            // Splits a data index back into row and column. Index 7 with 3 columns gives 2.333, so
            // row 2 and column round(0.333*3) = 1; the rounding absorbs float error in the
            // fraction.
            float result = (float)path.RowIndex / (float)numOfCols;
            float col = (float)(Math.Round((result - (int)result) * numOfCols));
            return new CPCellPath(((int)(result)), path.SectionIndex, (int)col,path.FixedColumnDirection);

        }

        public override CPGridViewCellBase GetCell(CPGridView gridView, CPCellPath path)
        {
            CPGridViewCellBase cell = null;
            // A null normalized path means a trailing empty slot in the last grid row.
            if (NormalizePath(path) != null)
                cell = base.GetCell(gridView, path);
            else
            {
                string emptyId = "SIMPLEEMPTYCELL";
                // Placeholder cells share one reuse identifier and are created disabled.
                cell = gridView.DequeueReusableCellWithIdentifier(emptyId);
                if (cell == null)
                {
                    cell = new CPGridViewCellBase(ContextId, emptyId);
                    cell.Disable();
                }

            }
            return cell;
        }


        public override CPColumnWidth GetWidthForColumn(int columnIndex)
        {
            return _column.Width;
        }

        public override CPCellPath ResolveCellPathForData(object data)
        {
            CPCellPath path = base.ResolveCellPathForData(data);
            if (path != null)
            {
                int column = path.ColumnIndex;
                int row = path.RowIndex;

                // The base resolves the object to a flat index in RowIndex, which is split here
                // into grid row and column, and the path is updated in place. Example: index 8
                // with 3 columns gives row 2, column 2.
                int temp = (int)((float)path.RowIndex / (float)GetNumberOfColumnsInGrid());
                column = row - (temp * GetNumberOfColumnsInGrid());
                row = temp;
                path.RowIndex = row;
                path.ColumnIndex = column;
                path.Update();
            }
            return path;
        }

        public override CPGridViewCellBase GetHeaderCell(CPGridView gridView, CPCellPath path)
        {
            return _column.GetHeaderCell(gridView, path);
        }
    }
}
