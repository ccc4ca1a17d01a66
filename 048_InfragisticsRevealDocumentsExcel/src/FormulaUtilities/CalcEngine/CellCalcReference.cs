/*
 * Represents one worksheet cell, a row object plus a column index, as a reference that the calc
 * engine can compare, hash, address and evaluate. The base class holds the row, the column, an
 * optional formula and a cached fully qualified address string. A cell's value comes from its
 * formula's calculated value when a formula is set, and otherwise from the row's stored cell
 * value. The sealed subclass adds containment tests and a one-slot pool per thread: GetOrCreate
 * reuses the instance last passed to Free, and Initialize then overwrites its row, column and
 * cached name, so whoever called Free must stop using that instance.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Infragistics.Reveal.Documents.Excel.CalcEngine;

namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.CalcEngine
{
    internal sealed class CellCalcReference : CellCalcReferenceBase
    {
        /// <summary>
        /// One slot per thread, holding at most one freed instance, so an instance freed on one
        /// thread is only reused by GetOrCreate on that same thread.
        /// </summary>
        [ThreadStatic]
        private static CellCalcReference _cachedInstance;

        #region Constructor
        public CellCalcReference(WorksheetRow row, short columnIndex)
            : base( row, columnIndex )
        {
        }
        #endregion // Constructor

        #region Base Overrides

        #region ContainsReference
        public override bool ContainsReference(IExcelCalcReference inReference)
        {
            // Anything that does not resolve to a RefBase, and any named reference, gives false.
            RefBase refBase = ExcelCalcEngine.GetResolvedReference(inReference) as RefBase;
            if (refBase == null || refBase is NamedCalcReferenceBase)
                return false;

            // Another cell reference matches on row object and column alone, without building any
            // regions.
            CellCalcReference cellReference = refBase as CellCalcReference;
            if (cellReference != null)
                return this._rowReadOnly == cellReference._rowReadOnly && this._columnIndexReadOnly == cellReference._columnIndexReadOnly;

            // For range-like references, the result is true when any region in the group includes
            // this cell; an empty group gives false.
            IList<WorksheetRegion> regionGroup = CalcUtilities.GetRegionGroup(refBase);
            int regionGroupCount = regionGroup.Count;
            for (int i = 0; i < regionGroupCount; i++)
            {
                WorksheetRegion region = regionGroup[i];
                if (region.Contains(this._rowReadOnly, this._columnIndexReadOnly))
                    return true;
            }
            return false;
        }
        #endregion // ContainsReference

        #region EqualsReferenceHelper
        protected override bool EqualsReferenceHelper(IExcelCalcReference resolvedReference)
        {
            // The cast means only another CellCalcReference can match, so a
            // DataValidationCalcReference on the same cell is not equal to this one.
            CellCalcReference cellRef = resolvedReference as CellCalcReference;
            if (cellRef == null)
                return false;

            return this._rowReadOnly == cellRef._rowReadOnly && this._columnIndexReadOnly == cellRef._columnIndexReadOnly;
        }
        #endregion // EqualsReferenceHelper

        #region GetHashCode
        public sealed override int GetHashCode()
        {
            // The shift binds tighter than the XOR, so the column is moved up 16 bits before it is
            // combined with the row's hash; for example, column 3 contributes 3 << 16 = 196608.
            return _rowReadOnly.GetHashCode() ^ ((int)_columnIndexReadOnly) << 16;
        }
        #endregion // GetHashCode

        #region IsSubsetReference
        public sealed override bool IsSubsetReference(IExcelCalcReference inReference)
        {
            // Subset and containment give the same answer for a single cell.
            return ContainsReference(inReference);
        }
        #endregion // IsSubsetReference

        #endregion // Base Overrides

        #region Public Methods

        #region EnsureCalculated
        public void EnsureCalculated()
        {
            // When the row's worksheet belongs to no workbook, nothing is calculated.
            Workbook workbook = this.Workbook;
            if (workbook != null)
                workbook.EnsureCalculated(this);
        }

        #endregion // EnsureCalculated

        #region Free
        internal void Free()
        {
            // Clears the row and cached name and sets the column to 0, then puts this instance in
            // the thread's slot, replacing any instance already there.
            Initialize(null, 0);
            _cachedInstance = this;
        }
        #endregion // Free

        #region GetOrCreate
        internal static CellCalcReference GetOrCreate(WorksheetRow row, short columnIndex)
        {
            CellCalcReference matchingRef = _cachedInstance;
            if (matchingRef != null)
            {
                // The slot is emptied before reuse, so two GetOrCreate calls in a row never return
                // the same object.
                _cachedInstance = null;
                matchingRef.Initialize(row, columnIndex);
            }
            else
            {
                matchingRef = new CellCalcReference(row, columnIndex);
            }
            return matchingRef;
        }
        #endregion // GetOrCreate

        #region ShouldBeRecalculatedOnNextLoad
        public bool ShouldBeRecalculatedOnNextLoad()
        {
            // True for a dirty or circular cell, or for a formula flagged HasAlwaysDirty; a clean,
            // non-circular cell without a formula gives false.
            if (this.IsDirty || this.IsInCircularity)
                return true;

            SingleTargetFormula f = this.Formula;
            if (f != null && f.HasAlwaysDirty)
                return true;

            return false;
        }
        #endregion // ShouldBeRecalculatedOnNextLoad
        #endregion // Public Methods
    }

    internal abstract class CellCalcReferenceBase : RefBase
    {
        /// <summary>
        /// Reset by Initialize and rebuilt by ElementName whenever the worksheet name no longer
        /// matches the cached prefix.
        /// </summary>
        private string _cachedElementName;
        /// <summary>
        /// Protected so that subclasses can compare row and column directly in their equality
        /// checks.
        /// </summary>
        protected short _columnIndexReadOnly;
        /// <summary>
        /// Set only through SetFormula; when it is non-null, it supplies the value, the
        /// predecessors and the array-formula data.
        /// </summary>
        private SingleTargetFormula _formula;
        protected WorksheetRow _rowReadOnly;

        #region Constructor
        public CellCalcReferenceBase(WorksheetRow row, short columnIndex)
        {
            _rowReadOnly = row;
            _columnIndexReadOnly = columnIndex;
        }
        #endregion // Constructor

        #region Base Overrides

        #region CanOwnFormula
        public sealed override bool CanOwnFormula
        {
            get { return true; }
        }
        #endregion // CanOwnFormula

        #region ColumnIndex
        public sealed override short ColumnIndex { get { return _columnIndexReadOnly; } }
        #endregion // ColumnIndex

        #region Context
        public sealed override object Context 
        {
            get 
            {
                WorksheetRow row = this.Row;
                // Yields the cell object from the row's Cells collection, or this reference itself
                // when there is no row or the column is negative.
                return (row == null || this.ColumnIndex < 0 ? this : row.Cells[this.ColumnIndex]); 
            }
        }
        #endregion // Context

        #region ElementName
        // Caching the element name is a big performance gain.
        public sealed override string ElementName
        {
            get
            {
                if ( this._cachedElementName != null )
                {
                    // If the worksheet name length, plus the '!', plus the cell address is less than the cached name,
                    // we could possibly already have the name cached. If it is not the same or we run into a single quote
                    // for quoting of the worksheet name, do the regular GetCellAddressString call.
                    string worksheetName = this.Worksheet.Name;
                    // The fast path compares the cached prefix with the current sheet name. For
                    // example, sheet "Data" with cached "Data!A1" matches D, a, t, a, then hits
                    // '!' exactly at the end of the name, so the cache is kept. If the sheet is
                    // renamed "Sales", the first character differs and the cache is cleared. A
                    // quote is allowed only before the first name character or right after the
                    // last one, as in "'My Sheet'!B2".
                    if ( worksheetName.Length + 1 < this._cachedElementName.Length )
                    {
                        int cachedNameIndex = 0;
                        int worksheetNameIndex = 0;

                        // A renamed prefix such as "Dat" fails when 'a' is met after the name has
                        // ended instead of '!'.
                        for ( ; cachedNameIndex < this._cachedElementName.Length; cachedNameIndex++ )
                        {
                            char cachedNameChar = this._cachedElementName[cachedNameIndex];
                            if ( cachedNameChar == '\'' )
                            {
                                // If we reach the end of the worksheet name or the beginning, this is a valid quote for the worksheet name.
                                if ( worksheetNameIndex == 0 || worksheetNameIndex == worksheetName.Length )
                                    continue;

                                this._cachedElementName = null;
                                break;
                            }

                            // If the worksheet name is too large for the worksheet name in the cache, it is not valid.
                            if ( worksheetNameIndex >= worksheetName.Length )
                            {
                                // If the current character is the bang, we found a worksheet name and we know the exact name, since 
                                // we checked it a little ago, so we are done.
                                if ( cachedNameChar == '!' )
                                    break;

                                this._cachedElementName = null;
                                break;
                            }

                            if ( cachedNameChar != worksheetName[worksheetNameIndex++] )
                            {
                                this._cachedElementName = null;
                                break;
                            }
                        }

                        // If the cached element is still valid, return it.
                        if ( this._cachedElementName != null )
                            return this._cachedElementName;
                    }
                }

                // We always include the worksheet name to always create fully qualified cell addresses.
                this._cachedElementName = _rowReadOnly.GetCellAddressString(_columnIndexReadOnly, CellReferenceMode.A1, true, false, false);

                // The rebuilt string is cached for the next call, even when the fast path cleared
                // it.
                return this._cachedElementName;
            }
        }
        #endregion // ElementName

        #region Formula
        public sealed override SingleTargetFormula Formula
        {
            get { return _formula; }
        }
        #endregion // Formula

        #region GetRegionGroup
        public sealed override IList<WorksheetRegion> GetRegionGroup()
        {
            // A single-cell region from the worksheet's cached region lookup, whose first and last
            // row and column are equal.
            return new WorksheetRegion[] { _rowReadOnly.Worksheet.GetCachedRegion(_rowReadOnly.Index, _columnIndexReadOnly, _rowReadOnly.Index, _columnIndexReadOnly) };
        }
        #endregion // GetRegionGroup

        #region IntersectsWith
        public override bool IntersectsWith(Worksheet targetWorksheet, WorksheetRegionAddress targetRegionAddress)
        {
            // A cell on another worksheet never intersects, even if the address matches.
            if (this._rowReadOnly.Worksheet != targetWorksheet)
                return false;

            return targetRegionAddress.Contains(this._rowReadOnly.Index, this._columnIndexReadOnly);
        }
        #endregion // IntersectsWith

        #region Predecessors
        public override IExcelCalcReferenceCollectionEx Predecessors
        {
            // With a formula, the formula itself serves as the predecessor collection; otherwise
            // the base class's collection is used.
            get { return _formula ?? base.Predecessors; }
        }
        #endregion // Predecessors

        #region Row
        public sealed override WorksheetRow Row
        {
            get { return _rowReadOnly; }
        }
        #endregion // Row

        #region SetFormula
        protected sealed override void SetFormula(SingleTargetFormula formula)
        {
            _formula = formula;
        }
        #endregion // SetFormula

        #region SetValue
        protected sealed override void SetValue(ExcelCalcValue value)
        {
            // Without a formula the write is dropped, so a constant cell keeps its stored value.
            if (_formula == null)
                return;

            object val = value.GetResolvedValue();
            // A null result is stored as the double 0. A HyperlinkResult that came out of
            // resolution, rather than being the raw value, is stored as its string form.
            if (Utilities.IsNullResolved(val))
                val = 0d;
            else if (val is HyperlinkResult && !(value.Value is HyperlinkResult))
            {
                // We need to perform a ToString since the HyperlinkResult.Id is just the original string value and
                // doesn't make a good cell value.
                //
                val = val.ToString();
            }

            _formula.CalculatedValue = new ExcelCalcValue(val);
        }
        #endregion // SetValue

        #region ValueInternal
        protected override ExcelCalcValue ValueInternal
        {
            get
            {
                WorksheetRow row = _rowReadOnly;
                // A row whose worksheet has no workbook evaluates to the #REF! value.
                if (row.Worksheet.Workbook == null)
                {
                    return ExcelReferenceError.Instance.Value;
                }

                // A formula's calculated value takes precedence over the stored cell value.
                if (_formula != null)
                    return _formula.CalculatedValue;

                object value = row.GetCellValueInternal(_columnIndexReadOnly);

                return CalcUtilities.CreateExcelCalcValue(value);
            }
        }
        #endregion // ValueInternal

        #region Workbook
        public sealed override Workbook Workbook
        {
            get {return _rowReadOnly.Worksheet.Workbook; }
        }

        #endregion // Workbook

        #endregion // Base Overrides

        #region Public Methods

        #region GetRelativeAddressesInArrayFormula
        public void GetRelativeAddressesInArrayFormula(out int relativeColumn, out int relativeRow)
        {
            // Offsets are zero unless this cell lies inside an array formula. For example, a cell
            // at row 7, column 3 in an array whose range starts at row 5, column 2 gives
            // relativeRow 2 and relativeColumn 1; note that the column comes first in the
            // parameter order.
            ArrayInteriorFormula arrayFormula = this.Formula as ArrayInteriorFormula;
            if (arrayFormula == null)
            {
                relativeRow = 0;
                relativeColumn = 0;
                return;
            }

            WorksheetRegion region = arrayFormula.ArrayFormula.CellRange;
            relativeRow = _rowReadOnly.Index - region.FirstRow;
            relativeColumn = _columnIndexReadOnly - region.FirstColumn;
        }
        #endregion // GetRelativeAddressesInArrayFormula
        #endregion // Public Methods

        #region Protected Methods

        #region Initialize
        protected void Initialize(WorksheetRow row, short columnIndex)
        {
            // The cached name must be cleared so ElementName rebuilds it for the new cell; the
            // formula field is left as it is.
            _cachedElementName = null;
            _rowReadOnly = row;
            _columnIndexReadOnly = columnIndex;
        }
        #endregion // Initialize

        #endregion // Protected Methods

        #region Internal Properties

        #region HasArrayFormula
        internal bool HasArrayFormula
        {
            // False when there is no formula, even if the cell is inside an array range.
            get {return _formula != null && _formula.IsArrayInteriorFormula; }
        }
        #endregion // HasArrayFormula

        #endregion // Internal Properties

        #region Public Properties
        public bool IsColumnHidden
        {
            get { return _rowReadOnly.Worksheet.IsColumnHidden(_columnIndexReadOnly); }
        }

        public bool IsHidden
        {
            get
            {
                // True when either the row or the column is hidden.
                return _rowReadOnly.Hidden || _rowReadOnly.Worksheet.IsColumnHidden(_columnIndexReadOnly);
            }
        }

        public bool IsRowHidden
        {
            get { return _rowReadOnly.Hidden; }
        }
        #endregion // Public Properties
    }
}
