/*
 * Evaluates a data validation formula anchored at one cell, kept outside the normal dependency
 * network. It starts dirty, reports no predecessors, never contains or is a subset of another
 * reference, and tells the base class not to add its formula to the calc network. Its value is
 * always its formula's calculated value, so a formula must be set before the value is read.
 */
using Infragistics.Reveal.Documents.Excel.CalcEngine;

namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.CalcEngine
{
    // A special calc reference for data validation formulas.
    internal sealed class DataValidationCalcReference : CellCalcReferenceBase
    {
        #region Constructor
        public DataValidationCalcReference(WorksheetRow row, short columnIndex, bool requiresScalar)
            : base(row, columnIndex)
        {
            this.RequiresScalar = requiresScalar;
            // Starting dirty means the first request evaluates the formula.
            this.IsDirty = true;
        }
        #endregion Constructor

        #region Base Overrides

        #region ContainsReference
        public override bool ContainsReference(IExcelCalcReference inReference)
        {
            return false;
        }
        #endregion // ContainsReference

        #region EqualsReferenceHelper
        protected override bool EqualsReferenceHelper(IExcelCalcReference resolvedReference)
        {
            // Only another validation reference on the same row and column is equal, so the shared
            // hash formula never makes it equal to an ordinary cell reference.
            DataValidationCalcReference dvRef = resolvedReference as DataValidationCalcReference;
            if (dvRef == null)
                return false;

            return this._rowReadOnly == dvRef._rowReadOnly && this._columnIndexReadOnly == dvRef._columnIndexReadOnly;
        }
        #endregion // EqualsReferenceHelper

        #region GetHashCode
        public override int GetHashCode()
        {
            return _rowReadOnly.GetHashCode() ^ ((int)_columnIndexReadOnly) << 16;
        }
        #endregion // GetHashCode

        #region IsSubsetReference
        public sealed override bool IsSubsetReference(IExcelCalcReference inReference)
        {
            return false;
        }
        #endregion // IsSubsetReference

        #region Predecessors
        public override IExcelCalcReferenceCollectionEx Predecessors
        {
            // With no predecessors, changes elsewhere are not tracked through this reference.
            get { return EmptyReferencesCollection.Instance; }
        }
        #endregion // Predecessors

        #region ShouldAddFormulaToCalcNetwork
        protected override bool ShouldAddFormulaToCalcNetwork
        {
            get { return false; }
        }
        #endregion // ShouldAddFormulaToCalcNetwork

        #region ValueInternal
        protected sealed override ExcelCalcValue ValueInternal
        {
            // Unlike the base class, this has no workbook check and no fallback to a stored value,
            // so it requires Formula to be non-null.
            get { return this.Formula.CalculatedValue; }
        }
        #endregion // ValueInternal

        #endregion // Base Overrides

        #region Public Properties

        #region RequiresScalar
        /// <summary>
        /// Fixed at construction and read-only afterwards.
        /// </summary>
        public bool RequiresScalar { get; private set; }
        #endregion // RequiresScalar

        #endregion // Public Properties
    }
}
