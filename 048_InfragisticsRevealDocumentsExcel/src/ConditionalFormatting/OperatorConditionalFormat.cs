/*
 * Compares each cell's value with one or two operand formulas using a chosen operator: Between and
 * NotBetween use two comparisons, and every other operator uses one. The first call to
 * MeetsCriteria looks up the comparison functions and evaluates the operands, and the results are
 * cached until DirtyCachedValues clears them. The operator and operand formulas are changed
 * through a static ChangeInfo table, whose setters are marked undoable and need FormatCells
 * permission. The SetOperand overloads turn numbers, strings and dates into formula text, parse
 * it, and assign it through the internal operand properties.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using Infragistics.Reveal.Documents.Excel.CalcEngine;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities.CalcEngine;

namespace Infragistics.Reveal.Documents.Excel.ConditionalFormatting
{
    /// <summary>
    /// Used to apply conditional formatting style to cells based upon a comparison test with respect to a value.
    /// </summary>   
    public sealed class OperatorConditionalFormat : ConditionalFormatBase
    {
        /// <summary>
        /// These IDs index _ChangeInfos, and NextID is the table's size. Operand1ID and Operand2ID
        /// must also equal the literal contexts 1 and 2 passed in ShiftFormulasImpl, because
        /// UndoFormulaShiftImpl maps those contexts back to operands.
        /// </summary>
        private const int OperatorID = 0;
        private const int Operand1ID = 1;
        private const int Operand2ID = 2;
        private const int NextID = 3;

        private FormatConditionOperator _operator;       
        private SingleTargetFormula _operandFormula1;
        private SingleTargetFormula _operandFormula2;

        /// <summary>
        /// A null value here means "not yet computed" and makes MeetsCriteria rebuild both
        /// functions and re-evaluate both operands.
        /// </summary>
        private Infragistics.Reveal.Documents.Excel.CalcEngine.ExcelCalcFunction _operatorFunction1;
        private Infragistics.Reveal.Documents.Excel.CalcEngine.ExcelCalcFunction _operatorFunction2;
        /// <summary>
        /// The evaluated operand values are reused for every later cell until the cache is cleared.
        /// </summary>
        private ExcelCalcValue _operandValue1;
        private ExcelCalcValue _operandValue2;


        private OperatorConditionalFormat()
        {
            
        }

        internal OperatorConditionalFormat( IList<WorksheetRegion> regions, FormatConditionOperator conditionOperator = FormatConditionOperator.Equal )
                : base(regions, FormatConditionType.CellValue)
        {
            _operator = conditionOperator;
        }

        internal override bool CanMatchOnBlanks
        {
            get { return true; }
        }

        internal override ConditionBase CreateInstance()
        {
            return new OperatorConditionalFormat();
        }

        /// <summary>
        /// The source must be an OperatorConditionalFormat, since it is read without a null check
        /// after the cast. Operand formulas are cloned and re-targeted, so the copy doesn't share
        /// formula objects, and the cached functions and values are left null to be built on first
        /// use.
        /// </summary>
        internal override void InitializeFrom( ConditionBase source, bool keepSourceFormatting )
        {
            base.InitializeFrom( source, keepSourceFormatting );

            OperatorConditionalFormat ocf = source as OperatorConditionalFormat;

            _operator = ocf._operator;

            if (ocf._operandFormula1 != null)
                _operandFormula1 = InitializeTargetReference( ocf._operandFormula1.Clone() as SingleTargetFormula );

            if (ocf._operandFormula2 != null)
                _operandFormula2 = InitializeTargetReference( ocf._operandFormula2.Clone() as SingleTargetFormula );
        }

        /// <summary>
        /// Reports each non-null operand formula together with this format's worksheet.
        /// </summary>
        internal override void IterateFormulas(Action<Worksheet, Formula> callback)
        {
            if (_operandFormula1 != null)
                callback(this.Worksheet, _operandFormula1);

            if (_operandFormula2 != null)
                callback(this.Worksheet, _operandFormula2);
        }

        /// <summary>
        /// Clearing _operatorFunction1 makes the next MeetsCriteria call run the operator switch
        /// again, which also resets both operand values.
        /// </summary>
        internal override void DirtyCachedValues()
        {
            base.DirtyCachedValues();

            _operatorFunction1 = null;
            _operatorFunction2 = null;            
            _operandValue1 = null;
            _operandValue2 = null;            
        }

        /// <summary>
        /// Example with Between 10 and 20: a cell of 15 passes 15 &gt;= 10, then 15 &lt;= 20, and
        /// matches, while 5 fails 5 &gt;= 10 and returns NoMatch at once. With NotBetween, 5
        /// matches at once on 5 &lt; 10, and 15 falls through to 15 &gt; 20 and doesn't match.
        /// </summary>
        internal override ConditionMatchResult MeetsCriteria( object cellValue, int rowIndex, int columnIndex, RefBase cellRef )
        {
            // With no first operand there is nothing to compare with, so no cell matches.
            if ( _operandFormula1 == null )
                return ConditionMatchResult.NoMatch;

            Infragistics.Reveal.Documents.Excel.CalcEngine.ExcelCalcNumberStack stack;
            ExcelCalcValue condition, result;

            if (_operatorFunction1 == null)
            {
                UltraCalcOperatorFunction op1;
                UltraCalcOperatorFunction? op2 = null;

                switch ( _operator )
                {
                    case FormatConditionOperator.Between:                        
                        op1                 = UltraCalcOperatorFunction.GreaterThanOrEqual;
                        op2                 = UltraCalcOperatorFunction.LessThanOrEqual;
                        break;

                    case FormatConditionOperator.NotBetween:                        
                        op1                 = UltraCalcOperatorFunction.LessThan;
                        op2                 = UltraCalcOperatorFunction.GreaterThan;
                        break;

                    case FormatConditionOperator.Equal:
                        op1                 = UltraCalcOperatorFunction.Equal;
                        break;

                    case FormatConditionOperator.NotEqual:
                        op1                 = UltraCalcOperatorFunction.NotEqual;
                        break;

                    case FormatConditionOperator.Greater:
                        op1                 = UltraCalcOperatorFunction.GreaterThan;
                        break;

                    case FormatConditionOperator.GreaterEqual:
                        op1                 = UltraCalcOperatorFunction.GreaterThanOrEqual;
                        break;

                    case FormatConditionOperator.Less:
                        op1                 = UltraCalcOperatorFunction.LessThan;
                        break;

                    case FormatConditionOperator.LessEqual:
                        op1                 = UltraCalcOperatorFunction.LessThanOrEqual;
                        break;

                    default:
                        // An operator not handled above returns NoMatch without caching anything,
                        // so the switch runs again on each call.
                        return ConditionMatchResult.NoMatch;
                }

                _operatorFunction1 = this.Workbook.CalcEngine.FunctionFactory.GetOperator( op1 );
                _operatorFunction2 = op2.HasValue ? this.Workbook.CalcEngine.FunctionFactory.GetOperator( op2.Value ) : null;

                // A newly chosen operator pair forces the operands to be evaluated again below.
                _operandValue1 = null;
                _operandValue2 = null;
            }

            // Operands are evaluated once, relative to the cellRef of the call that computes them,
            // and then reused for later cells.
            if ( _operandValue1 == null )
            {
                if ( _operatorFunction1 != null )
                {
                    _operandValue1 = _operandFormula1.EvaluateHelper( Workbook, cellRef, false );
                }

                if ( _operatorFunction2 != null )
                {
                    // Between and NotBetween can't be decided without a second operand, so this
                    // gives NoMatch.
                    if ( _operandFormula2 == null )
                        return ConditionMatchResult.NoMatch;

                    _operandValue2 = _operandFormula2.EvaluateHelper( Workbook, cellRef, false );
                }
            }

            // A missing or error operand value never matches.
            if ( _operandValue1 == null || _operandValue1.IsError )
                return ConditionMatchResult.NoMatch;

            // The cell value is pushed first, so it is the left operand: Greater tests cell >
            // operand, not the other way round.
            stack = new Infragistics.Reveal.Documents.Excel.CalcEngine.ExcelCalcNumberStack( cellRef, _operandFormula1 );
            condition = new ExcelCalcValue( cellValue );
            stack.Push( condition );
            stack.Push( _operandValue1 );
            // The operator function takes two arguments from the stack, and the result it leaves
            // is popped off next.
            _operatorFunction1.PerformEvaluationInternal( stack, 2 );
            result = stack.Pop();
            // A result that isn't a boolean, such as an error from comparing mismatched values,
            // falls through to NoMatch.
            if ( result.IsBoolean )
            {
                bool b1 = result.ToBoolean(),
                     containsOp2 = ( _operandFormula2 != null && _operandValue2 != null );

                if ( b1 )
                {
                    // For a single operator the first result decides. For NotBetween, a cell below
                    // the low bound already lies outside the range.
                    if ( !containsOp2 || _operator == FormatConditionOperator.NotBetween )
                    {
                        return ConditionMatchResult.Match;
                    }
                }
                else
                {
                    // For Between, a cell below the low bound can't be inside the range, so the
                    // second test is skipped.
                    if ( !containsOp2 || _operator == FormatConditionOperator.Between )
                    {
                        return ConditionMatchResult.NoMatch;
                    }
                }

                if ( !containsOp2 )
                {
                    // Should never get here because we've 
                    // already checked for this in a prior if statement
                    if ( !b1 )
                        return ConditionMatchResult.NoMatch;

                    return ConditionMatchResult.Match;
                }

                // Reached only for two operands when the first test didn't decide: Between then
                // checks cell <= high and NotBetween checks cell > high, and this result alone
                // decides.
                stack.Push( condition );
                stack.Push( _operandValue2 );
                _operatorFunction2.PerformEvaluationInternal( stack, 2 );
                ExcelCalcValue result2 = stack.Pop();
                if ( result2.IsBoolean && result2.ToBoolean() )
                {
                    return ConditionMatchResult.Match;
                }
            }

            return ConditionMatchResult.NoMatch;
        }


        /// <summary>
        /// After the format's target reference changes, both operand formulas are re-targeted to
        /// match.
        /// </summary>
        internal override void OnFormulaTargetReferenceChanged()
        {
            InitializeTargetReference( this.Operand1Internal );
            InitializeTargetReference( this.Operand2Internal );
        }


        internal override bool RequiresCellReference
        {
            get
            {
                // The operand formulas are evaluated relative to a cell, so a cell reference is
                // needed once the first operand exists.
                return _operandFormula1 != null;
            }
        }


        internal override void ShiftFormulasImpl(Action<ISupportFormulaShifts, object, string> callback, CellShiftOperation shiftOperation, ICellShiftOperationOverride operationOverride)
        {
            // The contexts 1 and 2 given here are the values that UndoFormulaShiftImpl receives
            // back to choose the operand.
            if ( _operandFormula1 != null )
                this.ShiftFormulaHelper( callback, 1, ref _operandFormula1, shiftOperation, operationOverride );

            if ( _operandFormula2 != null )
                this.ShiftFormulaHelper( callback, 2, ref _operandFormula2, shiftOperation, operationOverride );

            // Runs after the operands are shifted, so the base class can shift its own formulas as
            // well.
            base.ShiftFormulasImpl(callback, shiftOperation, operationOverride);
        }


        internal override string UndoFormulaShiftImpl( object context, string originalFormula )
        {
            // Contexts that aren't an int, or an int other than the two operand IDs, return null.
            if ( context is int )
            {
                int i = (int)context;
                if ( Operand1ID == i )
                {
                    return this.UndoFormulaShiftHelper( originalFormula, ref _operandFormula1 );
                }
                else if ( Operand2ID == i )
                {
                    return this.UndoFormulaShiftHelper( originalFormula, ref _operandFormula2 );
                }
            }

            return null;
        }

        #region Public Properties

        /// <summary>
        /// Indicates if the comparison test is =, &lt;&gt;, &gt;, &gt;=, &lt;, &lt;=, Between, NotBetween
        /// </summary>
        public FormatConditionOperator Operator
        {
            get
            {
                return _operator;
            }
            set
            {
                // An unchanged value is ignored, and a changed one goes through UpdateField in the
                // ChangeInfo table instead of being set on the field directly.
                if ( value != _operator )
                {
                    _ChangeInfos[ OperatorID ].UpdateField( this, ref _operator, value );
                }
            }
        }


        /// <summary>
        /// Formula objcet used for parsing first operand value
        /// </summary>
        public Formula Operand1
        {
            get
            {
                return _operandFormula1;
            }
        }

        internal SingleTargetFormula Operand1Internal
        {
            get
            {
                return _operandFormula1;
            }
            set
            {
                if ( value != _operandFormula1 )
                {
                    // A new formula that has no target reference gets one before it is stored.
                    if (value != null && value.TargetReference == null)
                        InitializeTargetReference(value);

                    _ChangeInfos[ Operand1ID ].UpdateField( this, ref _operandFormula1, value );
                }
            }
        }

        /// <summary>
        /// Formula object used for parsing second operand value
        /// </summary>
        public Formula Operand2
        {
            get
            {
                return _operandFormula2;
            }
        }

        internal SingleTargetFormula Operand2Internal
        {
            get
            {
                return _operandFormula2;
            }
            set
            {
                if ( value != _operandFormula2 )
                {
                    if (value != null && value.TargetReference == null)
                        InitializeTargetReference(value);

                    _ChangeInfos[ Operand2ID ].UpdateField( this, ref _operandFormula2, value );
                }
            }
        }

        #endregion Public Properties

        #region Change Info

        /// <summary>
        /// Built once for the type, with each entry stored at its ID's index.
        /// </summary>
        private static readonly ChangeInfo[] _ChangeInfos = CreateChangeInfos();

        private static ChangeInfo CreateChangeInfo<TValue>(string name, Func<OperatorConditionalFormat, TValue> getter, Action<OperatorConditionalFormat, TValue> setter,
                                                           Action<OperatorConditionalFormat, TValue> setterCore = null,
                                                           bool isUndoable = true,
                                                           WorksheetPermissions permissionsRequired = WorksheetPermissions.FormatCells)
        {
            // Every entry is recorded as a conditional-format change, and the defaults make it
            // undoable and require FormatCells permission.
            return new ChangeInfo<OperatorConditionalFormat, TValue>(name, ExcelChangeAction.ConditionalFormat, getter, setter, setterCore, isUndoable, permissionsRequired);
        }

        private static ChangeInfo[] CreateChangeInfos()
        {
            ChangeInfo[] ci = new ChangeInfo[NextID];

            // The lambdas go through the public and internal properties, so values applied through
            // the change table follow the same path as direct assignments.
            ChangeInfo.PopulateArray(ci, OperatorID, CreateChangeInfo("Operator", d => d.Operator, (d, v) => d.Operator = v));
            ChangeInfo.PopulateArray(ci, Operand1ID, CreateChangeInfo("Operand1Internal", d => d.Operand1Internal, (d, v) => d.Operand1Internal = v));
            ChangeInfo.PopulateArray(ci, Operand2ID, CreateChangeInfo("Operand2Internal", d => d.Operand2Internal, (d, v) => d.Operand2Internal = v));

            return ci;
        }

        #endregion Change Info
        #region Methods

        /// <summary>
        /// Turns the date into its Excel serial number, formats it in the workbook's culture, and
        /// passes the text through PrependEqualsSign. A date that can't be converted throws
        /// ArgumentOutOfRangeException.
        /// </summary>
        private static string DateTimeToExcelDateString( DateTime value, Workbook wb )
        {
            double? dblResult = ExcelCalcValue.DateTimeToExcelDate( wb, value );

            if ( dblResult == null )
                throw new ArgumentOutOfRangeException( nameof(value) );

            string strResult = dblResult.Value.ToString( GetCulture( wb ) );
            return FormulaConditionalFormat.PrependEqualsSign( strResult );
        }

        private static CultureInfo GetCulture( Workbook wb )
        {
            // With no workbook, numbers are formatted in Utilities.CurrentCulture instead of the
            // workbook's resolved culture.
            if ( wb == null )
                return Utilities.CurrentCulture;

            return wb.CultureResolved;
        }


        /// <summary>
        /// Set first condition of conditional format as a formula
        /// </summary>
        /// <param name="formula">formula to be used in condition</param>
        /// <param name="cellReferenceMode">For parsing rules on how the formula handles cell references. If value isn't passed then workbook is checked for the setting.</param>
        public void SetOperand1Formula( string formula, CellReferenceMode? cellReferenceMode = null )
        {
            // Assigning through Operand1Internal gives the parsed formula a target reference when
            // it lacks one and records the change in the ChangeInfo table.
            this.Operand1Internal = this.ParseSingleTargetFormula( formula, cellReferenceMode );
        }


        /// <summary>
        /// Set the second condition of conditional format as a formula
        /// </summary>
        /// <param name="formula">formula to be used in the second condition</param>
        /// <param name="cellReferenceMode">For parsing rules on how the formula handles cell references. If value isn't passed then workbook is checked for the setting.</param>
        public void SetOperand2Formula( string formula, CellReferenceMode? cellReferenceMode = null )
        {
            this.Operand2Internal = this.ParseSingleTargetFormula( formula, cellReferenceMode );
        }

        /// <summary>
        /// Set first value of conditional format
        /// </summary>
        /// <param name="value">condition value that determines match with cell</param>
        public void SetOperand1( double value )
        {
            // The number is written in the workbook's culture before being parsed, so 42.5 becomes
            // "42.5" under a culture that uses a point as the decimal separator.
            string strValue = value.ToString( GetCulture( this.Workbook ) );

            strValue = FormulaConditionalFormat.PrependEqualsSign( strValue );
            this.SetOperand1Formula( strValue );
        }

        /// <summary>
        /// Set first value of conditional format
        /// </summary>
        /// <param name="value">condition value that determines match with cell</param>
        public void SetOperand1( string value )
        {
            // The string is not converted by culture; it only passes through PrependEqualsSign
            // before parsing.
            string strValue = FormulaConditionalFormat.PrependEqualsSign( value );
            this.SetOperand1Formula( strValue );
        }

        /// <summary>
        /// Sets the first value using a date/time value.
        /// </summary>
        /// <param name="value"></param>
        public void SetOperand1( DateTime value )
        {
            string strValue = DateTimeToExcelDateString( value, this.Workbook );
            this.SetOperand1Formula( strValue );
        }

        /// <summary>
        /// Set second value of conditional format
        /// </summary>
        /// <param name="value">condition value that determines match with cell</param>
        public void SetOperand2( double value )
        {
            // Same conversion as SetOperand1(double), applied to the second operand.
            string strValue = value.ToString( GetCulture( this.Workbook ) );

            strValue = FormulaConditionalFormat.PrependEqualsSign( strValue );
            this.SetOperand2Formula( strValue );
        }

        /// <summary>
        /// Set second value of conditional format
        /// </summary>
        /// <param name="value">condition value that determines match with cell</param>
        public void SetOperand2( string value )
        {
            string strValue = FormulaConditionalFormat.PrependEqualsSign( value );
            this.SetOperand2Formula( strValue );
        }

        /// <summary>
        /// Sets the second value using a date/time value.
        /// </summary>
        /// <param name="value"></param>
        public void SetOperand2( DateTime value )
        {
            string strValue = DateTimeToExcelDateString( value, this.Workbook );
            this.SetOperand2Formula( strValue );
        }

        #endregion Methods

        internal override bool HasCrossSheetReference
        {
            get
            {
                // True when either operand formula refers to a sheet other than this format's
                // worksheet.
                return HasCrossSheetReferenceHelper(Operand1, this.Worksheet) ||
                        HasCrossSheetReferenceHelper(Operand2, this.Worksheet);
            }
        }
    }
}
