/*
 * Evaluates the binary ^ operator. It pops the exponent and the base, returns the base's error
 * before the exponent's, converts both to double (a failed conversion is a Value error), then
 * returns Math.Pow's result or an error value. The metadata members declare exactly two
 * value-class operands and a value result, and mark the entry as an operator named "^".
 */
using System;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens;

namespace Infragistics.Reveal.Documents.Excel.CalcEngine
{
    internal class UltraCalcFunctionExpon : BuiltInFunctionBase
    {
        #region Protected Methods

        protected override ExcelCalcValue Evaluate(ExcelCalcNumberStack numberStack, int argumentCount)
        {
            // The exponent was pushed last, so it sits on top of the stack and is popped before
            // the base.
            ExcelCalcValue exponent = numberStack.Pop();
            ExcelCalcValue toRaise = numberStack.Pop();

            if (toRaise.IsError)
                return new ExcelCalcValue(toRaise.ToErrorValue());

            if (exponent.IsError)
                return new ExcelCalcValue(exponent.ToErrorValue());

            double raiseTo;
            double expTo;

            // The exponent is converted first; if that fails, the base is not converted at all,
            // and either failure gives the same Value error.
            if (!exponent.ToDouble(out expTo) || !toRaise.ToDouble(out raiseTo))
                return new ExcelCalcValue(new ExcelCalcErrorValue(ExcelCalcErrorCode.Value));

            // Zero raised to a negative power is a division by zero, and a result that is not a
            // number, such as (-8)^(1/3), is a Num error.
            if (raiseTo == 0 && expTo < 0)
                return new ExcelCalcValue(new ExcelCalcErrorValue(ExcelCalcErrorCode.Div));

            double result = Math.Pow(raiseTo, expTo);
            if (double.IsNaN(result))
                return new ExcelCalcValue(new ExcelCalcErrorValue(ExcelCalcErrorCode.Num));

            return new ExcelCalcValue(result);
        }

        protected internal override bool DoesParameterAllowIntermediateResultArray(int parameterIndex, bool isCreatedFromRegionReference)
        {
            // Since this is an operator, it returns an array, so allow this.
            return true;
        }

        #endregion // Protected Methods

        #region Internal Methods

        internal override TokenClass GetExpectedParameterClass(int index)
        {
            // Both operands ask for the Value token class; any other index defers to the base
            // class default.
            if (index == 0 || index == 1)
                return TokenClass.Value;

            return base.GetExpectedParameterClass(index);
        }

        #endregion // Internal Methods

        #region Public Properties

        public override string Name
        {
            get { return "^"; }
        }

        public override int MinArgs
        {
            get { return 2; }
        }

        public override int MaxArgs
        {
            get { return 2; }
        }

        #endregion // Public Properties

        #region Internal Properties

        /// <summary>
        /// Reports this entry as an operator; the factory creates it in its operator array at index
        /// 11 rather than registering it by name.
        /// </summary>
        internal override bool IsOperator
        {
            get
            {
                return true;
            }
        }

        internal override TokenClass ReturnTokenClass
        {
            get
            {
                return TokenClass.Value;
            }
        }
        #endregion
    }
}
