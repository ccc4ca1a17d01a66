namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens
{
    using Infragistics.Reveal.Documents.Excel.FormulaUtilities;
    using Infragistics.Reveal.Documents.Excel.Serialization;

    /// <summary>
    /// Represents the intersection operator.
    /// </summary>
    /// <remarks>
    /// <para class="body">For additional information please refer to the section 'Reference/Union/Intersection Operators' in the Microsoft document "Excel Formulas, Operators & Functions" which can be found here http://specs.openxmlformats.org/ecma-376/3rd/assets/xls/ecma_supplementary_materials/ECMA-376-4th_edition/ECMAExcelFormulaandFunctionDefinitions/index.xml  </para>
    /// </remarks>
    internal class IsectOperator : BinaryOperatorToken
    {
        /// <summary>
        /// The singleton instance for the token.
        /// </summary>
        public static readonly IsectOperator Instance = new IsectOperator();

        /// <summary>
        /// Constructor.
        /// </summary>
        IsectOperator()
            : base( TokenClass.Reference )
        {
        }

        /// <summary>
        /// Gets an indication of if the operator expects reference operands.
        /// </summary>
        public override bool IsReferenceOperator
        {
            // Returning true tells callers that both operands of the intersection must be
            // references, not values.
            get { return true; }
        }

        /// <summary>
        /// Gets the precedence of token.
        /// </summary>
        /// <remarks>
        /// <para class="body">For additional information please refer to the section 'Reference/Union/Intersection Operators' in the Microsoft document "Excel Formulas, Operators & Functions" which can be found here http://specs.openxmlformats.org/ecma-376/3rd/assets/xls/ecma_supplementary_materials/ECMA-376-4th_edition/ECMAExcelFormulaandFunctionDefinitions/index.xml  </para>
        /// </remarks>
        public override int Precedence
        {
            // Reference operators have the lowest precedence number, 1, so they bind tightest. For
            // example, A1:B2 C1:C3+1 intersects the two ranges before adding.
            get { return Precendence1/*[MS12]*//*[O2007]*/; }
        }

        /// <summary>
        /// Gets the token type.
        /// </summary>
        public override Token Token
        {
            // Only one instance exists, and it is created with the Reference class, so Token.Isect
            // never carries a value or array variant here.
            get { return Token.Isect; }
        }

        /// <summary>
        /// Gets a string representation of the token.
        /// </summary>
        /// <param name="context">The context associated with the formula.</param>
        /// <param name="getFormulaStringInfo"></param>
        public override string ToString(FormulaContext context, GetFormulaStringInfo getFormulaStringInfo)
        {
            // The operator is written as a single space. A formula string that drops or collapses
            // spaces between references therefore loses the intersection.
            return " ";
        }
    }
}
