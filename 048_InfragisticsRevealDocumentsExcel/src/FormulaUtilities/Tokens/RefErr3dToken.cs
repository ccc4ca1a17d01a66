using System;
using System.Diagnostics;
using Infragistics.Reveal.Documents.Excel.Serialization;

namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens
{
    /// <summary>
    /// Represents a 3-D error reference.
    /// </summary>
    /// <seealso cref="RefErr3dToken.Token"/>
    internal class RefErr3dToken : Ref3DToken
    {
        /// <summary>
        /// Initializes a new reference error token.
        /// </summary>
        public RefErr3dToken(TokenClass tokenClass)
            : base(tokenClass)
        {
        }

        /// <summary>
        /// Creates a new reference error token with the specified worksheet.
        /// </summary>
        /// <param name="worksheet">The worksheet.</param>
        public RefErr3dToken(WorksheetReference worksheet)
            : base(worksheet, new CellAddress(0, false, 0, false))
        {
        }

        /// <summary>
        /// Creates a new reference error token.
        /// </summary>
        /// <param name="worksheet">The worksheet.</param>
        /// <param name="cellAddress">The cell address.</param>
        /// <param name="tokenClass">The token class.</param>
        public RefErr3dToken(WorksheetReference worksheet, CellAddress cellAddress, TokenClass tokenClass)
            : base(worksheet,cellAddress, tokenClass)
        {
        }

        public override void Accept(FormulaTokenVisitor visitor)
        {
            visitor.VisitRefErr3DToken(this);
        }

        public override TResult Accept<TResult>(FormulaTokenVisitor<TResult> visitor)
        {
            return visitor.VisitRefErr3DToken(this);
        }

        public override TResult Accept<TArgument, TResult>(FormulaTokenVisitor<TArgument, TResult> visitor, TArgument argument)
        {
            return visitor.VisitRefErr3DToken(this, argument);
        }

        /// <summary>
        /// Relative parts of the stored address are positions, not offsets from the formula's cell.
        /// </summary>
        public override bool AreRelativeAddressesOffsets => false;

        /// <summary>
        /// The reference is invalid, so evaluation ignores the context and the stored sheet and
        /// address and always yields the invalid-reference error.
        /// </summary>
        public override object GetCalcValue(FormulaContext context)
        {
            return ErrorValue.InvalidCellReference.ToCalcErrorValue();
        }


        public override bool IsReferenceError => true;

        public override Token Token
        {
            get
            {
                // The byte code differs per token class: reference, value or array.
                switch (TokenClass)
                {
                    case TokenClass.Reference:
                        return FormulaUtilities.Tokens.Token.RefErr3dR;

                    case TokenClass.Value:
                        return FormulaUtilities.Tokens.Token.RefErr3dV;

                    case TokenClass.Array:
                        return FormulaUtilities.Tokens.Token.RefErr3dA;
                }
                // An unexpected class fails only in debug builds; release builds fall back to the
                // value-class two-dimensional error code, not a 3-D one.
                Debug.Fail("Unexpected token class.");
                return FormulaUtilities.Tokens.Token.RefErrV;
            }
        }

        /// <summary>
        /// Renders the sheet prefix followed by the reference error, never the stored address.
        /// </summary>
        public override string ToString(FormulaContext context, GetFormulaStringInfo getFormulaStringInfo)
        {
            string refName = this.WorksheetReference.GetReferenceName(getFormulaStringInfo, false);

            // A sheet part that already renders as #REF! is not repeated.
            if (refName == "#REF!")
                return refName;

            return refName + "#REF!";
        }
    }
}
