/*
 * Holds a formula for one cell position outside the workbook's calc network: the formula is bound
 * to this reference but never registered with the workbook, and its computed value is kept on the
 * formula itself. Each instance is equal only to itself, with a hash taken from a per-thread
 * counter. It reports no name, regions, predecessors or containment. Row, cell and worksheet come
 * from the given sheet and address; for sheets that are not normal worksheets the worksheet is
 * null.
 */
using System;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.Excel.CalcEngine;

namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.CalcEngine
{
    internal class TempCellCalcReference : RefBase
    {
        #region Fields

        #region Static

        /// <summary>
        /// Each thread has its own counter starting at zero, so instances made on different threads
        /// can share hash codes; equality does not depend on it.
        /// </summary>
        [ThreadStatic]
        static int _NextHashCode;

        #endregion Static

        private readonly WorksheetCellAddress _cellAddress;
        private SingleTargetFormula _formula;
        private readonly int _hashCode;
        private readonly Sheet _sheet;
        private readonly Worksheet _worksheet;

        #endregion

        #region Constructor
        public TempCellCalcReference(bool requiresScalar, Sheet sheet, WorksheetCellAddress cellAddress)
        {
            this._sheet = sheet;
            // Only a normal sheet is kept as a Worksheet; other sheet types leave _worksheet null.
            this._worksheet = sheet.Type == SheetType.Normal ? (Worksheet)sheet : null;
            this._cellAddress = cellAddress;
            this._hashCode = _NextHashCode++;

            this.RequiresScalar = requiresScalar;
        }
        #endregion Constructor

        #region Public members

        #region New Properties

        /// <summary>
        /// True only when a formula is attached and it is an array interior formula.
        /// </summary>
        internal bool HasArrayFormula
        {
            get { return this._formula != null && this._formula.IsArrayInteriorFormula; }
        }

        public bool IsHidden
        {
            get { return false; }
        }

        /// <summary>
        /// Set once in the constructor; this class stores it without reading it.
        /// </summary>
        public bool RequiresScalar { get; private set; }

        #endregion New Properties

        #region Overrides

        public sealed override bool CanOwnFormula
        {
            get { return true; }
        }

        public sealed override short ColumnIndex
        {
            get { return this._cellAddress.ColumnIndex; }
        }

        public override bool ContainsReference(IExcelCalcReference inReference)
        {
            return false;
        }

        /// <summary>
        /// Returns the actual worksheet cell when the row exists and the column is not negative;
        /// otherwise the reference itself.
        /// </summary>
        public sealed override object Context
        {
            get
            {
                WorksheetRow row = this.Row;
                short colIndex = this.ColumnIndex;
                return row == null || this.ColumnIndex < 0 ? (object)this : row.Cells[colIndex];
            }
        }

        public sealed override string ElementName
        {
            get { return string.Empty; }
        }

        /// <summary>
        /// Identity comparison: only the same instance is equal, even against another
        /// TempCellCalcReference at the same address.
        /// </summary>
        protected override bool EqualsReferenceHelper(IExcelCalcReference resolvedReference)
        {
            TempCellCalcReference colRef = resolvedReference as TempCellCalcReference;

            if (colRef == null)
                return false;

            return (this == colRef);
        }

        public sealed override SingleTargetFormula Formula
        {
            get { return this._formula; }
        }

        public override int GetHashCode()
        {
            return this._hashCode;
        }

        public sealed override IList<WorksheetRegion> GetRegionGroup()
        {
            return null;
        }

        public override bool IntersectsWith(Worksheet targetWorksheet, WorksheetRegionAddress targetRegionAddress)
        {
            return false;
        }

        public sealed override bool IsSubsetReference(IExcelCalcReference inReference)
        {
            return false;
        }

        /// <summary>
        /// The shared empty collection whether or not a formula is attached.
        /// </summary>
        public override IExcelCalcReferenceCollectionEx Predecessors
        {
            get { return EmptyReferencesCollection.Instance; }
        }

        /// <summary>
        /// Null for a negative row index; otherwise the row taken from the stored worksheet.
        /// </summary>
        public sealed override WorksheetRow Row
        {
            get
            {
                return this._cellAddress.RowIndex >= 0 ? this._worksheet.Rows[this._cellAddress.RowIndex] : null;
            }
        }

        protected sealed override void SetFormula(SingleTargetFormula formula)
        {
            this._formula = formula;
        }

        /// <summary>
        /// Opting out makes RefBase.SetFormula bind and store the formula without adding it to the
        /// workbook's calc network.
        /// </summary>
        protected override bool ShouldAddFormulaToCalcNetwork
        {
            get { return false; }
        }

        /// <summary>
        /// Ignored when no formula is attached. A null-resolved value is stored as 0.0, and a
        /// resolved HyperlinkResult whose raw value was not itself a HyperlinkResult is stored as
        /// its ToString text. The result is wrapped in a new ExcelCalcValue and kept as the
        /// formula's CalculatedValue.
        /// </summary>
        protected sealed override void SetValue(ExcelCalcValue value)
        {
            if (this._formula == null)
                return;

            object resolvedValue = value.GetResolvedValue();
            if (Utilities.IsNullResolved(resolvedValue))
                resolvedValue = 0.0;
            else if (resolvedValue is HyperlinkResult && !(value.Value is HyperlinkResult))
                resolvedValue = resolvedValue.ToString();

            this._formula.CalculatedValue = new ExcelCalcValue(resolvedValue);
        }

        /// <summary>
        /// Reads back the formula's CalculatedValue, where SetValue stores it.
        /// </summary>
        protected sealed override ExcelCalcValue ValueInternal
        {
            get { return this.Formula.CalculatedValue; }
        }

        /// <summary>
        /// Taken from the sheet directly, so the workbook is known even when there is no row.
        /// </summary>
        public sealed override Workbook Workbook
        {
            get { return this._sheet.Workbook; }
        }

        public override Worksheet Worksheet
        {
            get { return this._worksheet; }
        }

        #endregion Overrides

        #endregion Public members

        #region ISheetSpecificReference Members

        public sealed override int RowIndex
        {
            get { return this._cellAddress.RowIndex; }
        }

        public override Sheet Sheet
        {
            get { return this._sheet; }
        }

        #endregion
    }
}
