using System;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.Excel.CalcEngine;
using Infragistics.Reveal.Documents.Excel.ConditionalFormatting;
using Infragistics.Reveal.Documents.Core;

namespace Infragistics.Reveal.Documents.Excel
{
    namespace Charts
    {
        /// <summary>
        /// A class that holds the series name.
        /// </summary>
        /// <remarks>
        /// A new <see cref="SeriesName"/> instance can be created from a hard coded string or from a formula referencing another cell(s) of the worksheet:
        /// <code language="cs">
        /// <![CDATA[
        /// Series s = new Series();
        /// // create series name from a hard coded string
        /// s.Name = "Sales";
        /// // or create series name from its formula
        /// s.Name = new SeriesName(worksheet, "=B1");
        /// ]]>
        /// </code>
        /// </remarks>
        public class SeriesName
        {
            /// <summary>
            /// Set only by the fixed-text constructor; the formula constructors leave it null and
            /// set _sheet and _formula instead.
            /// </summary>
            internal readonly string _name;
            private readonly Sheet _sheet;
            internal SingleTargetFormula _formula;
            internal string _originalValue;

            /// <summary>
            /// Initializes a new instance of the <see cref="SeriesName"/> class from a hard coded string.
            /// </summary>
            /// <param name="name">The series name.</param>
            public SeriesName(string name)
            {
                _name = name;
            }

            /// <summary>
            /// Initializes a new instance of the <see cref="SeriesName"/> class from a formula referring a cell(s) of the worksheet.
            /// </summary>
            /// <param name="sheet">The worksheet.</param>
            /// <param name="formula">The series name formula.</param>
            /// <param name="cellReferenceMode">Cell reference mode of the <paramref name="formula"/> string (default: Excel's active mode A1/R1C1).</param>
            public SeriesName(Sheet sheet, string formula, CellReferenceMode? cellReferenceMode = null)
            {
                Utilities.VerifyNotNull(sheet, "sheet");
                Utilities.VerifyNotNull(formula, "formula");

                _sheet = sheet;

                SetFormula(formula, cellReferenceMode);
            }

            private SeriesName(Sheet sheet, SingleTargetFormula formula)
            {
                _sheet = sheet;
                _formula = formula;

                // even if not relevant for the current cell deserialized here we need to set the target reference because later the workbook
                // might be saved and Excel expects the target to be serialized
                _formula.SetTargetReference(new FormulaUtilities.CalcEngine.TempCellCalcReference(true, _sheet, new WorksheetCellAddress(0, 0)), _sheet.Workbook, false);
            }

            /// <inheritdoc />
            public override string ToString()
            {
                if (_formula != null && _sheet != null)
                {
                    var names = GetNames();

                    string result = "";
                    // Joins the non-empty cell texts with single spaces, e.g. "North", "" and
                    // "Sales" give "North Sales". If every cell is empty, the result is "".
                    for (var index = 0; index < names.Length; index++)
                    {
                        var name = names[index];

                        if (string.IsNullOrEmpty(name))
                            continue;

                        if (result.Length > 0)
                            result += " ";

                        result += name;
                    }

                    return result;
                }
                else if (!string.IsNullOrEmpty(_name))
                    return _name;
                else
                    return _originalValue;
            }

            internal static SeriesName DeSerialize(Sheet sheet, SingleTargetFormula formula, string serializedValue)
            {
                Utilities.VerifyNotNull(sheet, "sheet");

                if (formula == null)
                {
                    // A missing formula with empty text means the series has no name, so null is
                    // returned instead of an empty name.
                    if (string.IsNullOrEmpty(serializedValue))
                        return null;
                    return new SeriesName(serializedValue);
                }

                SeriesName result = new SeriesName(sheet, formula);

                result._originalValue = serializedValue;

                return result;
            }

            /// <summary>
            /// For fixed text this falls back to ToString, which calls back here only when both
            /// _sheet and _formula are set, so the two never recurse.
            /// </summary>
            internal string[] GetNames()
            {
                if (_sheet != null && _formula != null)
                {
                    return SeriesValuesBase.GetCellValues(_formula, _sheet, false,
                        (IList<ExcelCalcValue> args) =>
                        {
                            var result = new string[args.Count];
                            for (var i = 0; i < result.Length; i++)
                                result[i] = SeriesValuesBase.GetStringValue(args[i]);
                            return result;
                        } );
                }
                else
                    return new[] { ToString() };
            }

            internal bool IsReferencingAnythingInRegionImpl(Worksheet ws, WorksheetRegionAddress region)
            {
                // A fixed-text name references no cells, so it never overlaps a region.
                return _formula != null && _formula.IsReferencingAnythingInRegion(ws.Workbook, ws, region);
            }

            internal void OnShift(Series owner, int propID, Action<IChartObject, object> callback, CellShiftOperation shiftOperation, ICellShiftOperationOverride operationOverride)
            {
                if (_formula == null || _sheet == null)
                    return;

                // The text is captured before OnCellsShifted, which changes the formula in place.
                // A1 mode is used because UndoShift parses it back as A1.
                var oldFormula = _formula.ToString(CellReferenceMode.A1, _sheet.Workbook.CultureResolved);
                // The callback is made only when the shift changed the formula. It receives the
                // (propID, old formula) pair that UndoShift later gets.
                if (_formula.OnCellsShifted(_sheet, shiftOperation, ReferenceShiftType.MaintainReference))
                    callback(owner, Tuple.Create(propID, oldFormula));
            }

            /// <summary>
            /// Only valid for a formula-based name. The returned pair holds the current text, so
            /// the undo can itself be reversed.
            /// </summary>
            internal object UndoShift(int propID, string formula)
            {
                var oldValue = _formula.ToString(CellReferenceMode.A1, _sheet.Workbook.CultureResolved);
                SetFormula(formula, CellReferenceMode.A1);
                return Tuple.Create(propID, oldValue);
            }

            private void SetFormula(string formula, CellReferenceMode? cellReferenceMode)
            {
                // Adds a leading "=", so "B1" and "=B1" parse the same. An empty string is left as
                // it is.
                if (formula != null && formula.Length > 0 && formula[0] != '=')
                    formula = "=" + formula;

                _formula = ConditionBase.ParseSingleTargetFormula(formula, _sheet.Workbook, cellReferenceMode, FormulaType.SheetFormula, 0, 0, null);
                _formula.SetTargetReference(new FormulaUtilities.CalcEngine.TempCellCalcReference(true, _sheet, new WorksheetCellAddress(0, 0)), _sheet.Workbook, false);
            }
        }
    }
}
