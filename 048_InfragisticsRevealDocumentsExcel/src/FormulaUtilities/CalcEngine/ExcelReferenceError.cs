/*
 * Stands for the #REF! error as a reference. It has no row, column -1 and the element name
 * "#REF!", always evaluates to the reference error value, ignores successors, and contains no
 * other reference. Because the constructor is private, Instance is the only object; equality
 * accepts any ExcelReferenceError and every hash is 1. CellCalcReferenceBase returns this
 * reference's value when a cell's worksheet has no workbook.
 */
using Infragistics.Reveal.Documents.Excel.CalcEngine;

namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.CalcEngine
{
    // Represents a reference that resolves to the #REF! error.
    //
    internal sealed class ExcelReferenceError : RefBase
    {
        #region Constructor
        private ExcelReferenceError()
        {
        }
        #endregion Constructor

        #region Base Overrides

        #region AddSuccessor
        /// <summary>
        /// Successors are ignored, so the error reference never collects dependents.
        /// </summary>
        public override void AddSuccessor(RefBase successor)
        {
            // no-op
        }
        #endregion // AddSuccessor

        #region ColumnIndex
        /// <summary>
        /// -1 stands for "no column", matching the null Row.
        /// </summary>
        public sealed override short ColumnIndex { get { return -1; } }
        #endregion // ColumnIndex

        #region ContainsReference
        public sealed override bool ContainsReference(IExcelCalcReference inReference)
        {
            return false;
        }
        #endregion // ContainsReference

        #region ElementName
        public sealed override string ElementName
        {
            get { return "#REF!"; }
        }
        #endregion // ElementName

        #region EqualsReferenceHelper
        protected override bool EqualsReferenceHelper(IExcelCalcReference resolvedReference)
        {
            // Any two error references are equal, consistent with the constant hash.
            return resolvedReference is ExcelReferenceError;
        }
        #endregion // EqualsReferenceHelper

        #region GetHashCode
        public override int GetHashCode()
        {
            return 1;
        }
        #endregion // GetHashCode

        #region IsSubsetReference
        public sealed override bool IsSubsetReference(IExcelCalcReference inReference)
        {
            return false;
        }
        #endregion // IsSubsetReference

        #region Row
        public sealed override WorksheetRow Row
        {
            get { return null; }
        }
        #endregion // Row

        #region ValueInternal
        protected sealed override ExcelCalcValue ValueInternal
        {
            // Each read builds a new value that wraps the reference error.
            get { return new ExcelCalcValue(ExcelCalcErrorValue.ReferenceError); }
        }
        #endregion // ValueInternal

        #endregion // Base Overrides

        #region Public Properties

        #region Instance
        /// <summary>
        /// The shared single instance; the private constructor prevents any other.
        /// </summary>
        public static readonly ExcelReferenceError Instance = new ExcelReferenceError();
        #endregion // Instance

        #endregion // Public Properties
    }
}
