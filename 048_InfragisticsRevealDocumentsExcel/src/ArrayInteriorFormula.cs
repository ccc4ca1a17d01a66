using System;

namespace Infragistics.Reveal.Documents.Excel
{
    using Infragistics.Reveal.Documents.Excel.CalcEngine;
    using Infragistics.Reveal.Documents.Excel.FormulaUtilities;
    using Infragistics.Reveal.Documents.Excel.FormulaUtilities.CalcEngine;

    /// <summary>
    /// Placed in each cell of an array formula's range. It shares the owning ArrayFormula, so every
    /// interior cell reports the same owner and evaluates the same tokens.
    /// </summary>
    internal sealed class ArrayInteriorFormula : SingleTargetFormula, IRegionBlockingSingleCellComponent
    {
        private readonly ArrayFormula _arrayFormula;

        internal ArrayInteriorFormula(ArrayFormula arrayFormula) : base(arrayFormula)
        {
            _arrayFormula = arrayFormula;
        }

        

        #region IRegionBlockingSingleCellComponent Members

        IRegionBlockingValue IRegionBlockingSingleCellComponent.OwningValue
        {
            get { return _arrayFormula; }
        }

        #endregion


        #region Private/Internal methods

        /// <summary>
        /// The clone points at the same ArrayFormula instance instead of a copy, so it stays tied
        /// to the original array region.
        /// </summary>
        internal override Formula Clone()
        {
            return new ArrayInteriorFormula(_arrayFormula);
        }

        #endregion // Private/Internal methods



        #region Private/Internal Properties

        /// <summary>
        /// Evaluation is routed to the owning array formula's tokens, because interior cells keep
        /// no token list of their own.
        /// </summary>
        internal override Formula FormulaOwningTokensToEvaluate
        {
            get 
            { 
                return _arrayFormula; 
            }
        }

        internal override bool IsArrayInteriorFormula 
        {
            get { return true; } 
        }

        #endregion // Private/Internal Properties

        #region IReferencingCodependent Members

        /// <summary>
        /// Gets whether the cell target of this reference is considered the primary 
        /// owner of the <see cref="Value"/>.
        /// </summary>
        /// <remarks>
        /// <para class="body">
        /// The primary owner of the value is used as a fallback for writing out a CellFormula and for anchoring
        /// various components that can only be anchored to a single cell.
        /// </para>
        /// </remarks>
        public override bool IsTargetThePrimaryOwnerOfValue
        {
            get 
            { 
                // The owner is the top-left cell of the array range. A null or non-cell target, or
                // a range that is not set, gives false, so no cell claims ownership.
                CellCalcReference targetCcr = this.TargetReference as CellCalcReference;
                return targetCcr != null &&  
                    _arrayFormula.CellRange != null && 
                        targetCcr.Row.Index == _arrayFormula.CellRange.FirstRow &&
                        targetCcr.ColumnIndex == _arrayFormula.CellRange.FirstColumnInternal; 
            }
        }

        #endregion

        #region internal properties

        /// <summary>
        /// Gets the array formula value that owns the array formula.
        /// </summary>
        public ArrayFormula ArrayFormula
        {
            get { return _arrayFormula; }
        }

        #endregion internal properties
    }
}
