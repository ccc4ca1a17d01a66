/*
 * Evaluates the > operator. It has the same pop order and error order as >=, but returns true only
 * when CompareTo of left against right is strictly positive. Its metadata declares exactly two
 * value-class operands, a value result and operator status.
 */
using Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens;

namespace Infragistics.Reveal.Documents.Excel.CalcEngine
{
    internal class UltraCalcFunctionGT : BuiltInFunctionBase
    {
        #region Protected Methods

        protected override ExcelCalcValue Evaluate(ExcelCalcNumberStack numberStack, int argumentCount)
        {
            // Popped first, val1 is the right operand and val2 the left.
            ExcelCalcValue val1 = numberStack.Pop();
            ExcelCalcValue val2 = numberStack.Pop();

            if (val2.IsError)
                return new ExcelCalcValue(val2.ToErrorValue());

            if (val1.IsError)
                return new ExcelCalcValue(val1.ToErrorValue());

            // Equal operands compare as zero and give false, the only behavioral difference from
            // >=.
            return new ExcelCalcValue(ExcelCalcValue.CompareTo(val2, val1) > 0);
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
            // Both operands ask for the Value token class, and other indexes use the base default.
            if (index == 0 || index == 1)
                return TokenClass.Value;

            return base.GetExpectedParameterClass(index);
        }

        #endregion // Internal Methods

        #region Public Properties

        public override string Name
        {
            get { return ">"; }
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

        internal override TokenClass ReturnTokenClass
        {
            get { return TokenClass.Value; }
        }     

        internal override bool IsOperator
        {
            get { return true; }
        }
        #endregion
    }
}
