/*
 * Holds the values of a chart series either as a fixed array of scalars or as a formula bound to a
 * sheet, and turns either form into an object array on demand. A formula is parsed, bound to a
 * temporary target cell on the sheet, and evaluated again on every GetValues call through
 * GetCellValues, which flattens the referenced cells and maps each one to a number or to text
 * depending on ValuesType. When cells are inserted or deleted, OnShift works out which data point
 * positions were touched, lets the formula adjust itself, and hands the old formula text to a
 * callback; UndoShift puts such a text back. Derived classes hook in through ValuesType and
 * OnFormulaChanged.
 */
using Infragistics.Reveal.Documents.Excel.CalcEngine;
using Infragistics.Reveal.Documents.Excel.ConditionalFormatting;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities.CalcEngine;
using Infragistics.Reveal.Documents.Excel.Serialization;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Infragistics.Reveal.Documents.Excel.Charts
{
    public abstract class SeriesValuesBase
    {
        /// <summary>
        /// Passed by GetValues to GetCellValues, which forwards it to GetArguments so hidden cells
        /// are skipped when the referenced range is flattened.
        /// </summary>
        internal const bool SkipHiddenCells = true;

        #region Member Variables

        /// <summary>
        /// Literal values, set only through SetValuesArray; GetValues ignores them whenever both
        /// _sheet and _formula are present.
        /// </summary>
        internal object[] _values;
		internal Sheet _sheet;
        /// <summary>
        /// Null for a literal series; when set, it is the source of the values and is evaluated
        /// again on each read rather than cached.
        /// </summary>
        internal SingleTargetFormula _formula;
        internal string _originalString;
        
        #endregion // Member Variables

        /// <summary>
		/// Initialzes a new instance of the SeriesValuesBase class.  It is not valid to call this constructor - it is only meant for use in derived classes.
		/// </summary>
		/// <param name="values">Supplies the values for the series.</param>
		public SeriesValuesBase(System.Collections.IEnumerable values)
		{
			// A null sequence is rejected here before SetValuesArray tries to enumerate it.
			Utilities.VerifyNotNull( values, "values" );
            this.SetValuesArray(values);
		}

		/// <summary>
		/// Initializes a new instance of the SeriesValuesBase class.
		/// </summary>
		/// <param name="sheet">The sheet that will contain the cells being referred to.</param>
		/// <param name="formula">The formula that contains the range of cells to use. For example "=Sheet2!$B$2:$E$15"</param>
        /// <param name="cellReferenceMode">Indicates how the cell references in <paramref name="formula"/> are to be interpreted.  The default is <see cref="CellReferenceMode.A1"/>.</param>

        protected SeriesValuesBase(Sheet sheet, string formula, CellReferenceMode? cellReferenceMode = null)
        {
            Utilities.VerifyNotNull(sheet, "sheet");
            Utilities.VerifyNotNull(formula, "sourceRange");

            // _sheet has to be assigned before SetFormula, because parsing and target binding both
            // read _sheet.Workbook.
            _sheet = sheet;

            this.SetFormula(formula, cellReferenceMode);
        }

        /// <summary>
        /// Load path: takes an already parsed formula, which may be null, plus any stored values. A
        /// null or empty array leaves _values null instead of going through SetValuesArray, which
        /// would throw on an empty sequence.
        /// </summary>
        internal SeriesValuesBase(Sheet sheet, SingleTargetFormula formula, object[] values, bool dummy)
        {
            Utilities.VerifyNotNull(sheet, "sheet");

            _sheet = sheet;
            this._formula = formula;
            // Binds the formula to a temporary target cell; this runs even when formula is null,
            // in which case the helper does nothing.
            this.SetFormulaTargetReference();

            if (values != null && values.Length > 0)
            {
                this.SetValuesArray(values);
            }
        }
        /// <summary>
        /// Numeric by default, so GetValues converts cells with GetNumericValue unless a derived
        /// class reports String.
        /// </summary>
        internal virtual SeriesValuesType ValuesType
        {
            get
            {
                return SeriesValuesType.Numeric;
            }
        }
		/// <summary>
		/// Returns the values being referred to.
		/// </summary>
		public virtual object[] GetValues()
		{            
            // Formula path: needs both a sheet and a formula. Every call evaluates the formula
            // again, so the result follows the current cell contents.
            if (_sheet != null && _formula != null)
            {
                SeriesValuesType valuesType = this.ValuesType;

                Func<IList<ExcelCalcValue>, object[]> selector;
                // The selector only decides how each flattened cell value becomes an element: text
                // through GetStringValue, or a number or null through GetNumericValue.
                if (valuesType == SeriesValuesType.String)
                {
                    selector = (IList<ExcelCalcValue> args) =>
                    {
                        object[] _values = new object[args.Count];

                        for (int i = 0; i < _values.Length; i++)
                        {
                            ExcelCalcValue ev = args[i];
                            _values[i] = GetStringValue(ev);
                        }

                        return _values;
                    };
                }
                else
                {                  
                    selector =
                        (IList<ExcelCalcValue> args) =>
                        {
                            object[] _values = new object[args.Count];

                            for (int i = 0; i < _values.Length; i++)
                            {
                                ExcelCalcValue ev = args[i];
                                _values[i] = GetNumericValue(ev);
                            }

                            return _values;
                        };
                }

                object[] actualValues =
                    GetCellValues(
                        _formula,
                        _sheet,
                        SkipHiddenCells,
                        selector);

                return actualValues;
            }
            else
            {
                // Literal path returns a copy, so a caller that edits the returned array does not
                // change _values. A series with no literal values returns null, not an empty
                // array.
                if (_values != null && _values.Length > 0)
                {
                    object[] __values = new object[_values.Length];

                    _values.CopyTo(__values, 0);

                    return __values;
                }
                else
                    return null;
            }            
		}

        internal virtual void OnFormulaChanged()
        {
        }

        #region GetCellValues
        /// <summary>
        /// Evaluates the formula as an array (scalar: false), flattens the result into a list of
        /// cell values and lets getValues turn that list into the returned array. An evaluation
        /// that yields any error gives an empty array rather than null.
        /// </summary>
        internal static T[] GetCellValues<T>(SingleTargetFormula formula, Sheet sheet, bool skipHiddenCells, Func<System.Collections.Generic.IList<ExcelCalcValue>, T[]> getValues)
        {
            // The formula is evaluated as if it lived in cell (0, 0) of the sheet.
            TempCellCalcReference refHost = new FormulaUtilities.CalcEngine.TempCellCalcReference(temp: false, sheet: sheet, address: new WorksheetCellAddress(row: 0, col: 0));

            ExcelCalcValue vRaw = formula.EvaluateHelper(workbook: sheet.Workbook, hostReference: refHost, scalar: false);
            if (vRaw.IsError)
                return new T[0];

            List<ExcelCalcValue> refedCells = CalcFunctionUtilities.GetValueList(10);
            // getInnerText is requested and hidden cells are skipped or kept according to
            // skipHiddenCells.
            ExcelCalcFunction.GetArguments(refedCells, vRaw, scalar: false, skipHiddenCells: skipHiddenCells, getInnerText: true);

            T[] values = getValues((IList<ExcelCalcValue>)refedCells);

            // The list goes to CacheValueList only after getValues has built its own array, so
            // nothing in the returned values refers to the list.
            CalcFunctionUtilities.CacheValueList(refedCells);

            return values;
        }

        #endregion // GetCellValues

        #region GetNumericValue
        /// <summary>
        /// Maps one cell value to a chart number. A reference is followed to its value and mapped
        /// again; empty gives null; the #N/A error gives null while any other error gives 0; text
        /// gives 0; true and false give 1 and 0; anything else gives its double, or null when it
        /// cannot be converted. For example a column holding 5, "abc", TRUE, #N/A yields 5.0, 0, 1,
        /// null.
        /// </summary>
        internal static object GetNumericValue(ExcelCalcValue v)
        {
            if (v.IsReference)
            {
                IExcelCalcReference rvr = v.ToReference();
                return GetNumericValue(rvr.Value);
            }
            else if (v.IsNull)
            {
                return null;
            }
            else if (v.IsError)
            {
                ExcelCalcErrorValue error = v.ToErrorValue();
                if (error.Code == ExcelCalcErrorCode.NA)
                    return null;
                else
                    return 0;
            }
            else if (v.IsString)
            {
                return 0;
            }
            else if (v.IsBoolean)
            {
                return (v.ToBoolean() ? 1 : 0);
            }
            else
            {
                double d;
                if (v.ToDouble(out d))
                    return d;
            }

            return null;
        }
        #endregion // GetNumericValue  

        #region GetStringValue
        /// <summary>
        /// A reference to a cell whose row exists yields the cell's displayed text, formatted
        /// without regard to column width. In every other case an empty value gives an empty string
        /// and anything else gives its ToString().
        /// </summary>
        internal static string GetStringValue(ExcelCalcValue v)
        {
            if ( v.IsReference )
            {
                IExcelCalcReference rvr = v.ToReference();

                if ( rvr is CellCalcReferenceBase )
                {
                    CellCalcReferenceBase rvrCell = (CellCalcReferenceBase)rvr;
                    WorksheetRow row = rvrCell.Row;

                    if ( row != null )
                        return row.GetCellText( rvrCell.ColumnIndex, TextFormatMode.IgnoreCellWidth );
                }
            }

            if ( v.IsNull )
            {
                return string.Empty;
            }
            return v.ToString();
        }
        #endregion // GetStringValue             
        /// <summary>
        /// False when the values are literal, since there is no formula that could reference the
        /// region.
        /// </summary>
        internal bool IsReferencingAnythingInRegionImpl(Worksheet ws, WorksheetRegionAddress region)
        {
            return this._formula != null && this._formula.IsReferencingAnythingInRegion(ws.Workbook, ws, region);
        }

        /// <summary>
        /// Reacts to cells being inserted or deleted on a worksheet. For property id 31 it also
        /// works out which data point positions the shift removes or adds, as (isDelete, from,
        /// count) tuples counted across all referenced regions. It then lets the formula shift its
        /// references; only if the formula changed are the data points updated, OnFormulaChanged
        /// called and the old formula text passed to callback. Literal series return at once.
        /// </summary>
        internal void OnShift(Series owner, int propID, Action<IChartObject, object> callback, CellShiftOperation shiftOperation, ICellShiftOperationOverride operationOverride)
        {
            if (_formula == null || _sheet == null)
                return;

            // A negative ShiftAmount marks a deletion and a positive one an insertion.
            bool isDelete = shiftOperation.ShiftAmount < 0;


            List<Tuple<bool, int, int>> changes = null;
            int affectedCount = 0;
            // For any other property id, changes stays null, so the formula is still shifted but
            // the data points are not told about individual positions.
            if (propID == 31)
            {
                System.Nullable<WorksheetRegionAddress> ic_regionAddress = null;
                System.Nullable<WorksheetRegionAddress> i_regionAddress = null;
                if (isDelete)
                {
                    if (shiftOperation.DeletedRegionAddress != null
                        && _formula.IsReferencingAnythingInRegion(this._sheet.Workbook, shiftOperation.Worksheet, shiftOperation.DeletedRegionAddress.Value))
                        ic_regionAddress = shiftOperation.DeletedRegionAddress;
                }

                // An inserted region is only looked at when no deleted region was referenced.
                if (ic_regionAddress == null
                    && shiftOperation.InsertedRegionAddress != null 
                    && _formula.IsReferencingAnythingInRegion(this._sheet.Workbook, shiftOperation.Worksheet, shiftOperation.InsertedRegionAddress.Value))
                    i_regionAddress = shiftOperation.InsertedRegionAddress;

                if (ic_regionAddress != null || i_regionAddress != null)
                {
                    var rgnAddrSub = this._formula.GetAllReferencedRegions(this._sheet.Workbook, shiftOperation.Worksheet);
                    if (rgnAddrSub.Length > 0)
                        changes = new List<Tuple<bool, int, int>>();

                    int currentIndex = 0;

                    // currentIndex is the position of the region's first data point within the
                    // whole series, since the formula may reference several regions one after
                    // another.
                    foreach (WorksheetRegionAddress rgnAddr in rgnAddrSub)
                    {
                        // A single-column region lays its points down the rows; any wider region
                        // is indexed along its columns.
                        bool isVerticalLayout = rgnAddr.Width == 1;

                        var firstIndex = isVerticalLayout ? rgnAddr.FirstRowIndex : rgnAddr.FirstColumnIndex;
                        var lastIndex  = isVerticalLayout ?  rgnAddr.LastRowIndex : rgnAddr.LastColumnIndex;

                        if (isDelete)
                        {
                            var deletedIntersection = ic_regionAddress != null ? WorksheetRegionAddress.Intersection(rgnAddr, ic_regionAddress.Value) : null;
                            if (deletedIntersection != null)
                            {

                                // Example: referenced rows 1 to 9 in one column, deleted rows 3 to
                                // 4, currentIndex 0: the intersection gives from = 0 + (3 - 1) = 2
                                // and count = 2, that is (true, 2, 2).
                                changes.Add(CalculateChangeRange(isDelete: true, currentIndex: currentIndex, rgnAddr: rgnAddr, IsVertical: isVerticalLayout, deletedIntersection: deletedIntersection));
                            }
                        }
                        else
                        {
                            int insertIndexInCurrentRgnAdrr =
                                    isVerticalLayout ? i_regionAddress.Value.FirstRowIndex : i_regionAddress.Value.FirstColumnIndex;

                            var insertedIntersection = i_regionAddress != null ? WorksheetRegionAddress.Intersection(rgnAddr, i_regionAddress.Value) : null;
                            if (insertedIntersection != null)
                            {
                                // Only an insertion at or after the region's first index is
                                // reported. The intersection is trimmed to ShiftAmount rows or
                                // columns, so inserting 3 rows at row 5 into rows 1 to 9 gives
                                // (false, 4, 3).
                                if (insertIndexInCurrentRgnAdrr >= firstIndex)
                                {
                                    //  It shifts down by the size of the inserted
                                    if (isVerticalLayout)
                                    {
                                        insertedIntersection = insertedIntersection.Value.WithLastRowIndex(insertedIntersection.Value.FirstRowIndex + shiftOperation.ShiftAmount - 1);
                                    }
                                    else
                                    {
                                        insertedIntersection = insertedIntersection.Value.WithLastColumnIndex((short)(insertedIntersection.Value.FirstColumnIndex + shiftOperation.ShiftAmount - 1));
                                    }
                                    changes.Add( CalculateChangeRange(isDelete: false, currentIndex: currentIndex, rgnAddr: rgnAddr, IsVertical: isVerticalLayout, deletedIntersection: insertedIntersection) );
                                }
                            }

                        }

                        // Example: with B2:B5 then D2:D3 referenced, the second region's points
                        // start at position 4.
                        currentIndex = currentIndex + (isVerticalLayout ? rgnAddr.Height : rgnAddr.Width);
                    }  // end foreach

                    // Total number of data points across all referenced regions before the shift.
                    affectedCount = currentIndex;
                }
            }

            // Text of the formula before the shift, kept for the callback so the change can be
            // reversed through UndoShift.
            string previousFormulaStr = _formula.ToString(CellReferenceMode.A1, _sheet.Workbook.CultureResolved);

            // Data points, OnFormulaChanged and the callback are only touched when OnCellsShifted
            // reports that the formula changed.
            if (_formula.OnCellsShifted(this._sheet, shiftOperation, ReferenceShiftType.MaintainReference))
            {
                if (changes != null && changes.Count >= 0)
                    owner.DataPointCollection.OnSeriesShift(affectedCount, changes, callback);

                this.OnFormulaChanged();
                callback(owner, Tuple.Create(propID, previousFormulaStr));
            }

        }

        /// <summary>
        /// Converts an intersection into a (isDelete, from, count) tuple: from is currentIndex plus
        /// the intersection's offset from the region start along the layout direction, and count is
        /// its height for vertical layout or its width otherwise.
        /// </summary>
        static private Tuple<bool, int, int> CalculateChangeRange(bool isDelete, int currentIndex, WorksheetRegionAddress rgnAddr, bool IsVertical, WorksheetRegionAddress? deletedIntersection)
        {
            int from = currentIndex + (IsVertical ? deletedIntersection.Value.FirstRowIndex - rgnAddr.FirstRowIndex : deletedIntersection.Value.FirstColumnIndex - rgnAddr.FirstColumnIndex);
            int count = IsVertical ? deletedIntersection.Value.Height : deletedIntersection.Value.Width;

            return Tuple.Create(isDelete, from, count);

        }

        /// <summary>
        /// Replaces the formula with an A1 text such as the one OnShift handed to its callback, and
        /// returns the replaced text in the same (propID, formula) shape.
        /// </summary>
        internal object UndoShift(int propID, string formula)
        {
            string curFormula = _formula.ToString(CellReferenceMode.A1, _sheet.Workbook.CultureResolved);
            this.SetFormula(formula, CellReferenceMode.A1);
            this.OnFormulaChanged();

            return Tuple.Create(propID, curFormula);
        }

        //  Shared by this and subclass Constructors = Refactored
        private void SetFormula(string formula, CellReferenceMode? cellReferenceMode)
        {
            // A missing leading '=' is added before parsing, so "Sheet2!$B$2:$E$15" and
            // "=Sheet2!$B$2:$E$15" are read the same way.
            if (!string.IsNullOrEmpty(formula) && formula[0] != '=')
                formula = "=" + formula;

            // Parsed as a two-dimensional single target formula relative to row 0, column 0 of the
            // sheet's workbook.
            this._formula = ConditionBase.ParseSingleTargetFormula(
                formula,
                _sheet.Workbook,
                cellReferenceMode,
                FormulaType.TwoDimensional,
                0, 0,
                null);
            SetFormulaTargetReference();
        }
        /// <summary>
        /// Gives the formula a temporary, non-static target cell at (0, 0) on the sheet; every
        /// formula assignment in SeriesValuesBase goes through here.
        /// </summary>
        private void SetFormulaTargetReference()
        {
            if (_formula != null)
            {
                //Temp cell target reference 
                var targetRef = new FormulaUtilities.CalcEngine.TempCellCalcReference(temp: true, sheet: this._sheet, address: new WorksheetCellAddress(0, 0));

                this._formula.SetTargetReference(
                    targetRef,
                    this._sheet.Workbook,
                    isStatic: false);
            }
        }
        /// <summary>
        /// Copies the sequence into _values, accepting only elements that are strings, null or
        /// IConvertible. For example [1, "a", null] is stored as is, while [1, new int[] { 2 }]
        /// throws ArgumentException because an array is not IConvertible. An empty sequence also
        /// throws, because the flag starts true and no element clears it.
        /// </summary>
        private void SetValuesArray(System.Collections.IEnumerable values)
        {
            var lst = new List<object>();

            //Treat string, short, int, decimal, float, and double, etc. all as input scalar inputs
            foreach (var item in values)
            {
                lst.Add(item);
            }

            bool treatAsArray = true;
            for (int i = 0; i < lst.Count; i++)
            {
                object v = lst[i];
                if (v is string || v == null || v is IConvertible)
                {
                    treatAsArray = false;
                }
                else
                {
                    treatAsArray = true;
                    break;
                }
            }

            if (treatAsArray)
            {
                throw new ArgumentException(Utilities.GetString("LE_ArgumentException_InvalidSeriesValues"));
            }

            this._values = lst.ToArray();
        }
    }
}
