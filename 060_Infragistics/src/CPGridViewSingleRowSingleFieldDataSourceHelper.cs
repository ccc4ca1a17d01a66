/*
 * Datasource helper that lays out one field of a list horizontally in a single grid row. Each
 * section has one grid row, and the grid has as many columns as section 0 has data rows.
 * NormalizePath turns a grid column into a data row index with _fieldIndex as the data column;
 * DeNormalizePath swaps the two back. _fieldIndex is reset to 0 by InvalidateData. Every column
 * resolves to the same definition, which InvalidateData registers as the only one.
 */
namespace Infragistics
{
    public class CPGridViewSingleRowSingleFieldDataSourceHelper : CPGridViewDatasourceHelper
    {
        CPGridViewColumnDefinition _column;
        int _fieldIndex;
        public CPGridViewSingleRowSingleFieldDataSourceHelper(CPGridViewColumnDefinition columnDefinition): base()
        {
            _column = columnDefinition;
            _fieldIndex = 0;
        }
        public CPGridViewSingleRowSingleFieldDataSourceHelper(string contextId, CPGridViewColumnDefinition columnDefinition) : base(contextId)
        {
            _column = columnDefinition;
            _fieldIndex = 0;
        }

        protected void SetColumn(CPGridViewColumnDefinition columnDefinition)
        {
            _column = columnDefinition;
        }

        public CPGridViewColumnDefinition Column
        {
            get { return _column; }
        }
        override protected CPGridViewColumnDefinition ResolveColumnForIndex(int index)
        {
            return _column;
        }

        public override void InvalidateData()
        {
            AutoGenerateColumns = false;
            ColumnDefinitions.Clear();
            if (_column != null)
                ColumnDefinitions.Add(_column);
            base.InvalidateData();
            _fieldIndex = 0;

        }

        public override int GetNumberOfColumnsInGrid()
        {
            // The column count comes from section 0 only, whatever the number of sections.
            return (ResolveRowCount(0));
        }

        public override int GetNumberOfRowsInSection(int section)
        {
            return 1;
        }

        //we make the seam between the data object rows and the grid rows disappear
        public override CPCellPath NormalizePath(CPCellPath path)
        {
            // Example: the grid cell in column 4 maps to data row 4 of the same section, at field
            // column _fieldIndex.
            return new CPCellPath(path.ColumnIndex, path.SectionIndex, _fieldIndex,path.FixedColumnDirection);
        }

        public override CPCellPath DeNormalizePath(CPCellPath path)
        {
            // Swaps row and column back: a data path at row r, column f becomes grid row f, column
            // r.
            return new CPCellPath(path.ColumnIndex, path.SectionIndex, path.RowIndex,path.FixedColumnDirection);
        }

        public override CPGridViewCellBase GetCell(CPGridView gridView, CPCellPath path)
        {
            CPGridViewCellBase cell = null;
            if (NormalizePath(path) != null)
                cell = base.GetCell(gridView, path);
            else
            {
                string emptyId = "SIMPLEEMPTYCELL";
                cell = gridView.DequeueReusableCellWithIdentifier(emptyId);
                if (cell == null)
                {
                    cell = new CPGridViewCellBase(ContextId, emptyId);
                }
            }
            return cell;
        }


        public override CPColumnWidth GetWidthForColumn(int columnIndex)
        {
            return _column.Width;
        }
        public override CPGridViewCellBase GetHeaderCell(CPGridView gridView, CPCellPath path)
        {
            return _column.GetHeaderCell(gridView, path);
        }
    }
}
