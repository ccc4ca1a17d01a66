/*
 * Represents a cell reference that has become invalid. It writes itself as #REF! and evaluates to
 * the invalid-reference error whatever the context. Its token code follows its token class, and
 * visitors reach it through VisitRefErrToken.
 */
namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens
{
    internal class RefErrToken : CellReferenceToken
    {
        public RefErrToken(TokenClass tokenClass)
            : base(tokenClass) { }

        public override void Accept(FormulaTokenVisitor visitor)
        {
            visitor.VisitRefErrToken(this);
        }

        public override TResult Accept<TResult>(FormulaTokenVisitor<TResult> visitor)
        {
            return visitor.VisitRefErrToken(this);
        }

        public override TResult Accept<TArgument, TResult>(FormulaTokenVisitor<TArgument, TResult> visitor, TArgument argument)
        {
            return visitor.VisitRefErrToken(this, argument);
        }

        public override bool AreRelativeAddressesOffsets
        {
            get { return false; } // OVERRIDE
        }

        /// <summary>
        /// This token is already the error form, so it returns itself instead of building a new
        /// token.
        /// </summary>
        public override CellReferenceToken CreateEquivalentRefErrorToken()
        {
            return this; // OVERRIDE
        }

        /// <summary>
        /// Ignores the context, so every evaluation gives the same invalid-reference error.
        /// </summary>
        public override object GetCalcValue(FormulaContext context)
        {
            return ErrorValue.InvalidCellReference.ToCalcErrorValue();
        }

        /// <summary>
        /// Reports true so that code holding a CellReferenceToken can detect the error form.
        /// </summary>
        public override bool IsReferenceError
        {
            get { return true; }
        }

        public override Token Token
        {
            get
            {
                // Reference, Value and Array classes each pick their own code, and any other class
                // falls back to the value code.
                switch (TokenClass)
                {
                    case TokenClass.Reference: return Token.RefErrR; // OVERRIDE
                    case TokenClass.Value: return Token.RefErrV; // OVERRIDE
                    case TokenClass.Array: return Token.RefErrA; // OVERRIDE
                }

                return Token.RefErrV;
            }
        }

        public override string ToString(FormulaContext context, Serialization.GetFormulaStringInfo getFormulaStringInfo) // OVERRIDE
        {
            return "#REF!";
        }
    }
}
