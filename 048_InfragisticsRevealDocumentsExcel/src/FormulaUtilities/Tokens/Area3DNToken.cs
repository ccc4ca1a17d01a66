/*
 * Represents an area reference that carries a worksheet reference and whose relative parts count
 * as offsets. GetCalcValue needs a valid owning cell address. It turns the range into an absolute
 * region against the formula context and hands that region to the worksheet reference to get the
 * calc-engine reference. The token code comes from the current class, and ToString puts the sheet
 * name in front of the area text produced by the base class.
 */
namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens
{
    internal class Area3DNToken : AreaNToken
    {
        #region Member Variables

        /// <summary>
        /// Set by the constructors or the WorksheetReference setter. GetCalcValue, ToString and
        /// CreateEquivalentRefErrorToken all read it.
        /// </summary>
        private Serialization.WorksheetReference worksheetReference;

        #endregion // Member Variables

        #region Constructor
        public Area3DNToken(Serialization.WorksheetReference worksheetReference, CellAddressRange range) : base(range)
        {
            this.worksheetReference = worksheetReference;
        }

        /// <summary>
        /// The class given here decides which 3-D area code the Token property reports.
        /// </summary>
        public Area3DNToken(Serialization.WorksheetReference worksheetReference, CellAddressRange range, TokenClass tokenClass) : base(range, tokenClass)
        {
            this.worksheetReference = worksheetReference;
        }

        #endregion // Constructor

        #region Accept

        #region base overrides

        public override void Accept(FormulaTokenVisitor visitor) { visitor.VisitArea3DNToken(this); }

        public override TResult Accept<TResult>(FormulaTokenVisitor<TResult> visitor) { return visitor.VisitArea3DNToken(this); }

        public override TResult Accept<TArgument, TResult>(FormulaTokenVisitor<TArgument, TResult> visitor, TArgument argument) { return visitor.VisitArea3DNToken(this, argument); }

        #endregion  // base overrides

        #endregion // Accept

        #region Base Class Overrides

        #region AreRelativeAddressesOffsets

        /// <summary>
        /// This is passed to ToAbsoluteAddress in GetCalcValue. Area3DToken passes false at the
        /// same point.
        /// </summary>
        public override bool AreRelativeAddressesOffsets { get { return true; } }

        #endregion

        #region CreateEquivalentRefErrorToken

        /// <summary>
        /// The error token keeps the same sheet, range and current class, so swapping it in does
        /// not change the reference's class.
        /// </summary>
        public override CellReferenceToken CreateEquivalentRefErrorToken()
        {
            return new AreaErr3DToken(this.worksheetReference, this.CellAddressRange, TokenClass);
        }

        #endregion // CreateEquivalentRefErrorToken

        #region GetCalcValue

        public override object GetCalcValue(FormulaContext context)
        {
            // With no valid owning cell this returns null rather than the reference error.
            // Area3DToken does not make this check.
            if (!context.OwningCellAddress.IsValid)
                return null;

            WorksheetRegionAddress referenceValue = this.CellAddressRange.ToAbsoluteAddress(context, AreRelativeAddressesOffsets, true);
            // An absolute region that cannot be resolved gives the calc engine's shared
            // reference-error instance instead of a sheet lookup.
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
                // The range carries a sheet, so it is written with the 3-D area codes of its class,
                // not the sheetless AreaN codes; any other class is written as the value form.
                switch (TokenClass)
                {
                    // For example, a token built with TokenClass.Array reports Area3DA, and one
                    // built with Reference reports Area3DR.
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

            // No separator is added here, so the text between the sheet name and the area must
            // come from GetReferenceName or the base ToString.
            return refName + base.ToString(context, getFormulaStringInfo);
        }

        #endregion // ToString

        #region WorksheetReference
        public override Serialization.WorksheetReference WorksheetReference
        {
            get { return this.worksheetReference; }
            // Replacing the sheet here changes later evaluation, string output and any error token
            // created afterward.
            set { this.worksheetReference = value; }
        }
        #endregion  // WorksheetReference

        #endregion // Base Class Overrides
    }
}
