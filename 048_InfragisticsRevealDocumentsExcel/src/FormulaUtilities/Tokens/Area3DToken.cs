/*
 * Represents an area reference that carries a worksheet reference and whose relative parts are not
 * treated as offsets. GetCalcValue turns the range into an absolute region using the formula
 * context. An invalid region gives the reference error, and a valid one is passed to the worksheet
 * reference to get a calc-engine reference. The token code follows the current class, and ToString
 * puts the sheet name in front of the base area text.
 */
namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens
{
    internal class Area3DToken : AreaToken
    {
        #region Member Variables

        /// <summary>
        /// Read by GetCalcValue, ToString and CreateEquivalentRefErrorToken, so it must be set
        /// before they are called.
        /// </summary>
        private Serialization.WorksheetReference worksheetReference;

        #endregion // Member Variables

        #region Constructor

        /// <summary>
        /// This constructor leaves the sheet reference null and passes only the class to the base.
        /// The WorksheetReference setter has to supply the sheet before evaluation or string
        /// output.
        /// </summary>
        public Area3DToken(TokenClass tokenClass) : base(tokenClass) { }

        public Area3DToken(Serialization.WorksheetReference worksheetReference, CellAddressRange range) : base(range)
        {
            this.worksheetReference = worksheetReference;
        }

        public Area3DToken(Serialization.WorksheetReference worksheetReference, CellAddressRange range, TokenClass tokenClass) : base(range, tokenClass)
        {
            this.worksheetReference = worksheetReference;
        }

        #endregion // Constructor

        #region Accept

        #region base overrides

        public override void Accept(FormulaTokenVisitor visitor) { visitor.VisitArea3DToken(this); }

        public override TResult Accept<TResult>(FormulaTokenVisitor<TResult> visitor) { return visitor.VisitArea3DToken(this); }

        public override TResult Accept<TArgument, TResult>(FormulaTokenVisitor<TArgument, TResult> visitor, TArgument argument) { return visitor.VisitArea3DToken(this, argument); }

        #endregion  // base overrides

        #endregion // Accept

        #region Base Class Overrides

        #region AreRelativeAddressesOffsets

        /// <summary>
        /// False is passed to ToAbsoluteAddress below. Area3DNToken returns true here.
        /// </summary>
        public override bool AreRelativeAddressesOffsets { get { return false; } }

        #endregion

        #region CreateEquivalentRefErrorToken

        public override CellReferenceToken CreateEquivalentRefErrorToken()
        {
            // The sheet, range and class are carried over, so the error token takes this token's
            // place with the same class.
            return new AreaErr3DToken(this.worksheetReference, this.CellAddressRange, TokenClass);
        }

        #endregion // CreateEquivalentRefErrorToken

        #region GetCalcValue

        public override object GetCalcValue(FormulaContext context)
        {
            // There is no owning-cell check here, unlike Area3DNToken. The range is resolved
            // straight away.
            WorksheetRegionAddress referenceValue = this.CellAddressRange.ToAbsoluteAddress(context, AreRelativeAddressesOffsets, true);
            if (!referenceValue.IsValid)
                return CalcEngine.ExcelReferenceError.Instance;

            return this.worksheetReference.GetCalcReference(referenceValue);
        }

        #endregion // GetCalcValue

        #region Token

        public override Token Token
        {
            get
            {
                // The class picks among the three 3-D area codes. Any other class value falls back
                // to the value-class code.
                switch (TokenClass)
                {
                    case TokenClass.Reference:
                        return Token.Area3DR;
                    case TokenClass.Value:
                        return Token.Area3DV;
                    case TokenClass.Array:
                        return Token.Area3DA;
                    default:
                        return Token.Area3DV;
                }
            }
        }

        #endregion  // Token

        #region ToString

        public override string ToString(FormulaContext context, Serialization.GetFormulaStringInfo getFormulaStringInfo)
        {
            string refName = this.worksheetReference.GetReferenceName(getFormulaStringInfo, false);

            // If this is a ref error, then just return that as the string and skip other string portions
            if (refName == "#REF!")
                return refName;

            // Concatenated with no separator of its own, so GetReferenceName or the base ToString
            // must provide any separator.
            return refName + base.ToString(context, getFormulaStringInfo);
        }

        #endregion // ToString

        #region WorksheetReference
        public override Serialization.WorksheetReference WorksheetReference
        {
            get { return worksheetReference; }
            set { worksheetReference = value; }
        }
        #endregion  // WorksheetReference

        #endregion // Base Class Overrides
    }
}
