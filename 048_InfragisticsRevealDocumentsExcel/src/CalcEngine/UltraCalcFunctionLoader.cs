/*
 * Defines a small result type pairing a hyperlink target with display text, and three two-argument
 * reference operators, xlintersect, xlrange and xlunion, which the function factory registers in
 * its constructor. Each operator pops two values and returns an error value unchanged. Otherwise
 * it requires both values to be references that convert to RegionGroupCalcReference on the same
 * non-null worksheet, giving a Value error if not. It then hands the pair to
 * RegionGroupCalcReference.Intersect, Range or Union. Their metadata marks both parameters and the
 * result as reference class and never dereferences parameters, so regions reach Evaluate as
 * references.
 */
using System;
using System.Linq;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities.CalcEngine;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens;

namespace Infragistics.Reveal.Documents.Excel.CalcEngine
{
    /// <summary>
    /// Pairs a link target with display text. ToString returns the display text, which is null if
    /// the constructor received null.
    /// </summary>
    internal class HyperlinkResult
    {
        #region Member Variables

        public readonly string FriendlyName;
        public readonly string LinkLocation;

        #endregion // Member Variables

        #region Constructor

        public HyperlinkResult(string linkLocation, string friendlyName)
        {
            FriendlyName = friendlyName;
            this.LinkLocation = linkLocation;
        }

        #endregion // Constructor

        #region Base Class Overrides

        public override string ToString()
        {
            return this.FriendlyName;
        }

        #endregion // Base Class Overrides
    }

    /// <summary>
    /// Some functions in Excel do not have a text equivalent. Those functions are put into CalcEngine so they can be present in the Calc Chain
    /// even though they do not have any text name in Excel.
    /// </summary>
    /// <remarks>
    /// <para class="note"><b>Note:</b> for internal use only.</para>
    /// </remarks>
    internal class UltraCalcFunctionXLIntersect : BuiltInFunctionBase
    {
        /// <summary>
        /// The name is lowercase, matching the key UltraCalcFunctionFactory.Add derives from Name,
        /// although the factory's comparer ignores case anyway.
        /// </summary>
        public const string FunctionName = "xlintersect";

        #region Protected Methods

        /// <summary>
        /// For internal use only
        /// </summary>
        protected override ExcelCalcValue Evaluate(ExcelCalcNumberStack numberStack, int argumentCount)
        {
            // Each argument is popped and checked in turn. An error is returned as the same value
            // rather than wrapped in a new ExcelCalcValue as the comparison operators do.
            ExcelCalcValue arg1 = numberStack.Pop();
            if (arg1.IsError)
                return arg1;

            ExcelCalcValue arg2 = numberStack.Pop();
            if (arg2.IsError)
                return arg2;

            // Both arguments must still be references, which WillParameterBeDereferenced returning
            // false allows; plain values give a Value error.
            if (!arg1.IsReference || !arg2.IsReference)
                return new ExcelCalcValue(new ExcelCalcErrorValue(ExcelCalcErrorCode.Value));

            RegionGroupCalcReference ref1 = RegionGroupCalcReference.FromReference(arg1.ToReference());
            RegionGroupCalcReference ref2 = RegionGroupCalcReference.FromReference(arg2.ToReference());
            // A failed conversion, a missing worksheet on the first reference, or references on
            // different worksheets all give the same Value error.
            if (ref1 == null || ref2 == null || ref1.Worksheet == null || ref1.Worksheet != ref2.Worksheet)
                return new ExcelCalcValue(new ExcelCalcErrorValue(ExcelCalcErrorCode.Value));

            IExcelCalcReference intersection = RegionGroupCalcReference.Intersect(ref1, ref2);
            // A null result from Intersect maps to the Null error rather than the Value error.
            if (intersection == null)
                return new ExcelCalcValue(new ExcelCalcErrorValue(ExcelCalcErrorCode.Null));

            return new ExcelCalcValue(intersection);
        }

        #endregion // Protected Methods

        #region Public Properties

        public override string Name
        {
            get { return UltraCalcFunctionXLIntersect.FunctionName; }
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

        #region Internal Methods

        /// <summary>
        /// Both parameters ask for the Reference token class, and other indexes defer to the base
        /// default.
        /// </summary>
        internal override TokenClass GetExpectedParameterClass(int index)
        {
            if (index == 0 || index == 1)
                return TokenClass.Reference;

            return base.GetExpectedParameterClass(index);
        }

        #endregion // Internal Methods

        #region Internal Properties

        /// <summary>
        /// Declares the result as reference class, matching the reference value Evaluate returns on
        /// success.
        /// </summary>
        internal override TokenClass ReturnTokenClass
        {
            get { return TokenClass.Reference; }
        }

        /// <summary>
        /// Returning false for every index keeps both arguments as references.
        /// </summary>
        internal override bool WillParameterBeDereferenced(int parameterIndex)
        {
            return false;
        }

        #endregion // Internal Properties
    }

    /// <summary>
    /// Some functions in Excel do not have a text equivalent. Those functions are put into CalcEngine so they can be present in the Calc Chain
    /// even though they do not have any text name in Excel.
    /// </summary>
    /// <remarks>
    /// <para class="note"><b>Note:</b> for internal use only.</para>
    /// </remarks>
    internal class UltraCalcFunctionXLRange : BuiltInFunctionBase
    {
        /// <summary>
        /// This uses the same lowercase naming as xlintersect, and the factory registers it in its
        /// constructor next to that operator.
        /// </summary>
        public const string FunctionName = "xlrange";

        #region Protected Methods

        /// <summary>
        /// For internal use only
        /// </summary>
        protected override ExcelCalcValue Evaluate(ExcelCalcNumberStack numberStack, int argumentCount)
        {
            // Same pop and error order as xlintersect: the first popped argument is checked before
            // the second is popped.
            ExcelCalcValue arg1 = numberStack.Pop();
            if (arg1.IsError)
                return arg1;

            ExcelCalcValue arg2 = numberStack.Pop();
            if (arg2.IsError)
                return arg2;

            if (!arg1.IsReference || !arg2.IsReference)
                return new ExcelCalcValue(new ExcelCalcErrorValue(ExcelCalcErrorCode.Value));

            RegionGroupCalcReference ref1 = RegionGroupCalcReference.FromReference(arg1.ToReference());
            RegionGroupCalcReference ref2 = RegionGroupCalcReference.FromReference(arg2.ToReference());
            // This uses the same Value error checks as xlintersect, and there is no separate Null
            // error case for a range.
            if (ref1 == null || ref2 == null || ref1.Worksheet == null || ref1.Worksheet != ref2.Worksheet)
                return new ExcelCalcValue(new ExcelCalcErrorValue(ExcelCalcErrorCode.Value));

            // Range receives ref1, the first popped argument, as its first parameter, and its
            // result is wrapped directly as the return value.
            return new ExcelCalcValue(RegionGroupCalcReference.Range(ref1, ref2));
        }

        #endregion // Protected Methods

        #region Public Properties

        public override string Name
        {
            get { return UltraCalcFunctionXLRange.FunctionName; }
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

        #region Internal Methods

        internal override TokenClass GetExpectedParameterClass(int index)
        {
            if (index == 0 || index == 1)
                return TokenClass.Reference;

            return base.GetExpectedParameterClass(index);
        }

        #endregion // Internal Methods

        #region Internal Properties

        /// <summary>
        /// The result is reference class, like the other two reference operators.
        /// </summary>
        internal override TokenClass ReturnTokenClass
        {
            get { return TokenClass.Reference; }
        }

        /// <summary>
        /// Parameters are never dereferenced, so both region arguments arrive as references.
        /// </summary>
        internal override bool WillParameterBeDereferenced(int parameterIndex)
        {
            return false;
        }

        #endregion // Internal Properties
    }

    /// <summary>
    /// Some functions in Excel do not have a text equivalent. Those functions are put into CalcEngine so they can be present in the Calc Chain
    /// even though they do not have any text name in Excel.
    /// </summary>
    /// <remarks>
    /// <para class="note"><b>Note:</b> for internal use only.</para>
    /// </remarks>
    internal class UltraCalcFunctionXLUnion : BuiltInFunctionBase
    {
        /// <summary>
        /// Also lowercase and registered by the factory constructor; replacing it by name would go
        /// through Add with the same key.
        /// </summary>
        public const string FunctionName = "xlunion";

        #region Protected Methods

        /// <summary>
        /// For internal use only
        /// </summary>
        protected override ExcelCalcValue Evaluate(ExcelCalcNumberStack numberStack, int argumentCount)
        {
            // The first popped argument is checked for an error before the second is popped, as in
            // the other two operators.
            ExcelCalcValue arg1 = numberStack.Pop();
            if (arg1.IsError)
                return arg1;

            ExcelCalcValue arg2 = numberStack.Pop();
            if (arg2.IsError)
                return arg2;

            if (!arg1.IsReference || !arg2.IsReference)
                return new ExcelCalcValue(new ExcelCalcErrorValue(ExcelCalcErrorCode.Value));

            RegionGroupCalcReference ref1 = RegionGroupCalcReference.FromReference(arg1.ToReference());
            RegionGroupCalcReference ref2 = RegionGroupCalcReference.FromReference(arg2.ToReference());
            // Same Value error checks as the other two; like Range, Union has no Null error case.
            if (ref1 == null || ref2 == null || ref1.Worksheet == null || ref1.Worksheet != ref2.Worksheet)
                return new ExcelCalcValue(new ExcelCalcErrorValue(ExcelCalcErrorCode.Value));

            // Union receives the arguments in pop order, and its result is returned as a reference
            // value.
            return new ExcelCalcValue(RegionGroupCalcReference.Union(ref1, ref2));
        }

        #endregion // Protected Methods

        #region Public Properties

        public override string Name
        {
            get { return UltraCalcFunctionXLUnion.FunctionName; }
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

        #region Internal Methods

        internal override TokenClass GetExpectedParameterClass(int index)
        {
            if (index == 0 || index == 1)
                return TokenClass.Reference;

            return base.GetExpectedParameterClass(index);
        }

        #endregion // Internal Methods

        #region Internal Properties

        internal override TokenClass ReturnTokenClass
        {
            get { return TokenClass.Reference; }
        }

        /// <summary>
        /// As with the other two, no parameter is dereferenced, so both arguments keep their
        /// reference form.
        /// </summary>
        internal override bool WillParameterBeDereferenced(int parameterIndex)
        {
            return false;
        }

        #endregion // Internal Properties
    }
}
