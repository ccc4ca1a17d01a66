/*
 * Represents a single-cell reference tied to a worksheet, whose relative row and column parts are
 * offsets from the cell that owns the formula. Evaluation resolves the address against that cell
 * and then asks the worksheet reference for the value. Text output puts the sheet name before the
 * base class's cell text. Visitors are dispatched to the VisitRef3DNToken overloads.
 */
using Infragistics.Reveal.Documents.Excel.Serialization;

namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens
{
    internal class Ref3DNToken : RefNToken
    {
        /// <summary>
        /// Holds the sheet part of the reference, since the base class holds only the cell address.
        /// It can be replaced through the WorksheetReference property.
        /// </summary>
        private WorksheetReference worksheetReference;

        public Ref3DNToken(WorksheetReference worksheetReference, CellAddress cellAddress)
            : base(cellAddress)
        {
            this.worksheetReference = worksheetReference;
        }

        public Ref3DNToken(WorksheetReference worksheetReference, CellAddress cellAddress, TokenClass tokenClass)
            : base(cellAddress, tokenClass)
        {
            this.worksheetReference = worksheetReference;
        }

        public override void Accept(FormulaTokenVisitor visitor)
        {
            visitor.VisitRef3DNToken(this);
        }

        public override TResult Accept<TResult>(FormulaTokenVisitor<TResult> visitor)
        {
            return visitor.VisitRef3DNToken(this);
        }

        public override TResult Accept<TArgument, TResult>(FormulaTokenVisitor<TArgument, TResult> visitor, TArgument argument)
        {
            return visitor.VisitRef3DNToken(this, argument);
        }

        /// <summary>
        /// True tells ToAbsoluteAddress to treat relative parts as offsets from the owning cell.
        /// They are not read as fixed positions, as they are in Ref3DToken.
        /// </summary>
        public override bool AreRelativeAddressesOffsets
        {
            get { return true; } // OVERRIDE
        }

        /// <summary>
        /// Carries over the sheet, address and token class, so the error form is written with the
        /// same sheet and class.
        /// </summary>
        public override CellReferenceToken CreateEquivalentRefErrorToken()
        {
            return new RefErr3dToken(worksheetReference, this.CellAddress, this.TokenClass); // OVERRIDE
        }

        public override object GetCalcValue(FormulaContext context)
        {
            // Offsets cannot be resolved without an owning cell, so here evaluation gives null
            // rather than an error value.
            if (context.OwningCellAddress.IsValid == false)
                return null;

            WorksheetCellAddress absoluteAddress = this.CellAddress.ToAbsoluteAddress(context, this.AreRelativeAddressesOffsets, true);
            
            // An address that cannot be resolved gives the calc engine's reference error instead
            // of a value.
            if (absoluteAddress.IsValid == false)
                return CalcEngine.ExcelReferenceError.Instance;

            return this.worksheetReference.GetCalcReference(absoluteAddress);
        }

        public override Token Token
        {
            get
            {
                // The token carries a sheet, so it is written with the 3-D reference codes of its
                // class, not the sheetless RefN codes; any other class falls back to the value form.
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
            // If the sheet cannot be named, it comes back as #REF! and the whole reference is
            // written as that alone, with no cell part. Otherwise the name is followed directly by
            // the base class's cell text.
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
