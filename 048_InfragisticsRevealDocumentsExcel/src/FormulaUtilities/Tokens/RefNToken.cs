using System;
using System.Diagnostics;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities.Calculations;

namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens
{
    /// <summary>
    /// Represents a reference to a cell which contains a relative offsets from the current cell specified by the <see cref="CellAddress"/>.
    /// </summary>
    /// <seealso cref="RefNToken.Token"/>
    /// <seealso cref="RefToken"/>
    /// <seealso cref="RefRefToken"/>
    internal class RefNToken : RefToken
    {
        public RefNToken(TokenClass tokenClass) : base(tokenClass)
        {
        }

        /// <summary>
        /// The token class is left to whatever the base constructor assigns.
        /// </summary>
        public RefNToken(CellAddress cellAddress)
            : base(cellAddress)
        {
        }

        /// <summary>
        ///  Creates a new instance of <see cref="RefNToken"/> token with the specified paramters.
        /// </summary>
        /// <param name="cellAddress">The cell address.</param>
        /// <param name="tokenClass">The token class.</param>
        public RefNToken(CellAddress cellAddress, TokenClass tokenClass)
            : base(cellAddress, tokenClass)
        {
        }

        public override void Accept(FormulaTokenVisitor visitor)
        {
            visitor.VisitRefNToken(this);
        }

        public override TResult Accept<TResult>(FormulaTokenVisitor<TResult> visitor)
        {
            return visitor.VisitRefNToken(this);
        }

        public override TResult Accept<TArgument, TResult>(FormulaTokenVisitor<TArgument, TResult> visitor, TArgument argument)
        {
            return visitor.VisitRefNToken(this, argument);
        }

        /// <summary>
        /// Relative row and column parts hold offsets from the current cell rather than positions;
        /// for example, a relative row of -1 refers to the row just above the cell being evaluated.
        /// </summary>
        public override bool AreRelativeAddressesOffsets => true;

        public override Token Token
        {
            get
            {
                // The byte code differs per token class: reference, value or array.
                switch (TokenClass)
                {
                    case TokenClass.Reference:
                        return FormulaUtilities.Tokens.Token.RefNR;

                    case TokenClass.Value:
                        return FormulaUtilities.Tokens.Token.RefNV;

                    case TokenClass.Array:
                        return FormulaUtilities.Tokens.Token.RefNA;
                }
                // An unexpected class fails only in debug builds; release builds fall back to the
                // value-class code.
                Debug.Fail("Unexpected token class.");
                return FormulaUtilities.Tokens.Token.RefNV;
            }
        }
    }
}
