/*
 * Represents a string constant in a formula, and its token class is always Value. It evaluates to
 * its stored text and matches another string token only by exact text. It writes itself as a
 * quoted formula literal.
 */
using System;

namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens
{
    internal class StrToken : OperandToken
    {
        private string value;

        public StrToken() : base(TokenClass.Value) { }

        public StrToken(string value) : this()
        {
            this.value = value;
        }

        public override void Accept(FormulaTokenVisitor visitor)
        {
            visitor.VisitStrToken(this);
        }

        public override TResult Accept<TResult>(FormulaTokenVisitor<TResult> visitor)
        {
            return visitor.VisitStrToken(this);
        }

        public override TResult Accept<TArgument, TResult>(FormulaTokenVisitor<TArgument, TResult> visitor, TArgument argument)
        {
            return visitor.VisitStrToken(this, argument);
        }

        public override object GetCalcValue(FormulaContext context)
        {
            return this.value;
        }

        public override bool IsEquivalentTo(FormulaContext sourceContext, FormulaToken comparisonToken, FormulaContext comparisonContext)
        {
            if (base.IsEquivalentTo(sourceContext, comparisonToken, comparisonContext) == false)
                return false;

            // The cast assumes the base comparison has passed. The text is compared with string
            // equality, so case matters.
            StrToken typedComparison = (StrToken)comparisonToken;
            return this.value == typedComparison.value;
        }

        public override Token Token { get { return Token.Str; } }

        public override string ToString(FormulaContext context, Serialization.GetFormulaStringInfo getFormulaStringInfo) // OVERRIDE
        {
            // Embedded quotes are doubled for formula syntax, so the text say "hi" is written as
            // "say ""hi""".
            return "\"" + this.value.Replace("\"", "\"\"") + "\"";
        }

        public string Value
        {
            get { return this.value; }
            set { this.value = value; }
        }
    }
}
