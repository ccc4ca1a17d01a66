/*
 * Represents a single-cell reference tied to a worksheet, with its relative parts stored as
 * positions rather than offsets. Evaluation converts the address to absolute form and passes it to
 * the worksheet reference. Text output joins the sheet name to the base class's cell text, or
 * gives #REF! alone when the sheet cannot be named.
 */
using System;
using Infragistics.Reveal.Documents.Excel.Serialization;

namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens
{
    internal class Ref3DToken : RefToken
    {
        private WorksheetReference worksheetReference;

        /// <summary>
        /// Leaves the sheet unset, so WorksheetReference must be assigned before GetCalcValue or
        /// ToString dereference it.
        /// </summary>
        public Ref3DToken(TokenClass tokenClass)
            : base(tokenClass) { }

        public Ref3DToken(WorksheetReference worksheetReference, CellAddress cellAddress)
            : base(cellAddress)
        {
            this.worksheetReference = worksheetReference;
        }

        public Ref3DToken(WorksheetReference worksheetReference, CellAddress cellAddress, TokenClass tokenClass)
            : base(cellAddress, tokenClass)
        {
            this.worksheetReference = worksheetReference;
        }

        public override void Accept(FormulaTokenVisitor visitor)
        {
            visitor.VisitRef3DToken(this);
        }

        public override TResult Accept<TResult>(FormulaTokenVisitor<TResult> visitor)
        {
            return visitor.VisitRef3DToken(this);
        }

        public override TResult Accept<TArgument, TResult>(FormulaTokenVisitor<TArgument, TResult> visitor, TArgument argument)
        {
            return visitor.VisitRef3DToken(this, argument);
        }

        /// <summary>
        /// False tells ToAbsoluteAddress that relative parts are positions. It does not treat them
        /// as offsets from the owning cell, as Ref3DNToken does.
        /// </summary>
        public override bool AreRelativeAddressesOffsets
        {
            get { return false; } // OVERRIDE
        }

        /// <summary>
        /// Carries over the sheet, address and class, so the error token keeps the same sheet and
        /// token class.
        /// </summary>
        public override CellReferenceToken CreateEquivalentRefErrorToken()
        {
            return new RefErr3dToken(worksheetReference, this.CellAddress, this.TokenClass); // OVERRIDE
        }

        /// <summary>
        /// Unlike Ref3DNToken, this does not check the owning cell address before converting.
        /// </summary>
        public override object GetCalcValue(FormulaContext context)
        {
            WorksheetCellAddress absoluteAddress = this.CellAddress.ToAbsoluteAddress(context, this.AreRelativeAddressesOffsets, true);
            
            // An address that cannot be made valid gives the calc engine's reference error rather
            // than a value.
            if (absoluteAddress.IsValid == false)
                return CalcEngine.ExcelReferenceError.Instance;

            return this.worksheetReference.GetCalcReference(absoluteAddress);
        }

        public override Token Token
        {
            get
            {
                // Maps the token class to the matching 3-D reference code, and an unlisted class
                // falls back to the value code.
                switch (TokenClass)
                {
                    case TokenClass.Reference: return Token.Ref3dR; // OVERRIDE
                    case TokenClass.Value: return Token.Ref3dV; // OVERRIDE
                    case TokenClass.Array: return Token.Ref3dA; // OVERRIDE
                }

                return Token.Ref3dV;
            }
        }

        public override string ToString(FormulaContext context, GetFormulaStringInfo getFormulaStringInfo) // OVERRIDE
        {
            // A #REF! name stands for the whole reference; any other name is followed directly by
            // the cell text.
            string refName = this.worksheetReference.GetReferenceName(getFormulaStringInfo, false);

            if (refName == "#REF!")
                return refName;

            return refName + base.ToString(context, getFormulaStringInfo);
        }

        /// <summary>
        /// The setter lets the sheet be changed while the cell address stays the same.
        /// </summary>
        public override WorksheetReference WorksheetReference
        {
            get { return this.worksheetReference; }
            set { this.worksheetReference = value; }
        }
    }
}
