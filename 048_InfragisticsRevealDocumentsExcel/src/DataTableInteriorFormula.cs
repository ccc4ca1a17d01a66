namespace Infragistics.Reveal.Documents.Excel
{
    using Infragistics.Reveal.Documents.Excel.CalcEngine;
    using Infragistics.Reveal.Documents.Excel.FormulaUtilities;
    using Infragistics.Reveal.Documents.Excel.FormulaUtilities.CalcEngine;

    /// <summary>
    /// Placed in each interior cell of a what-if data table. Every cell is tied to the same
    /// WorksheetDataTable.
    /// </summary>
    internal sealed class DataTableInteriorFormula : SingleTargetFormula, IRegionBlockingSingleCellComponent
    {
        private readonly WorksheetDataTable _dataTable;

        internal DataTableInteriorFormula(WorksheetDataTable dataTable) :
        base(dataTable)
        {
            _dataTable = dataTable;
            // Interior cells start with a calculated value of 0.0, so a read before calculation
            // returns a number rather than nothing.
            this.CalculatedValue = new ExcelCalcValue(0.0);
        }

        

        #region IRegionBlockingSingleCellComponent Members

        IRegionBlockingValue IRegionBlockingSingleCellComponent.OwningValue
        {
            get { return _dataTable; }
        }

        #endregion

        #region Private/Internal Methods
        /// <summary>
        /// The clone is built through the constructor, so its calculated value resets to 0.0 and is
        /// not carried over.
        /// </summary>
        internal override Formula Clone()
        {
            return new DataTableInteriorFormula(_dataTable);
        }

        #endregion // Private/Internal Methods

        #region Private/Internal Properties

        internal override bool IsDataTableInteriorFormula
        {
            get { return true;  }
        }

        #endregion // Private/Internal Properties

        #region IReferencingCodependent Members

        /// <summary>
        /// Gets whether the cell target of this reference is considered the primary 
        /// owner of the <see cref="Value"/>.
        /// </summary>
        /// <remarks>
        /// The primary owner of the value is used as a fallback for writing out a CellFormula and for anchoring
        /// various components that can only be anchored to a single cell.
        /// </remarks>
        public override bool IsTargetThePrimaryOwnerOfValue
        {
            get 
            {
                // As with array formulas, only the top-left cell of the table's interior region is
                // the owner. A null region or a non-cell target gives false.
                CellCalcReference targetCcr = this.TargetReference as CellCalcReference;
                WorksheetRegion interiorCells = _dataTable.InteriorCells;
                return targetCcr != null && 
                    interiorCells != null && 
                        targetCcr.Row.Index == interiorCells.FirstRow && 
                        targetCcr.ColumnIndex == interiorCells.FirstColumnInternal; 
            }
        }

        #endregion

        #region internal properties

        /// <summary>
        /// Returns the worksheet data table associated with this formula.
        /// </summary>
        public WorksheetDataTable DataTable
        {
            get { return _dataTable; }
        }


        #endregion internal properties
    }
}
