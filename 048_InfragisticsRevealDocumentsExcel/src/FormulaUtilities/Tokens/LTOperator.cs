namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens
{
    using System;
    using System.Windows;
    using Infragistics.Reveal.Documents.Excel.FormulaUtilities;
    using Infragistics.Reveal.Documents.Excel.Serialization;

    /// <summary>
    /// Represents the less then value operator.
    /// </summary>
    /// <remarks>
    /// <para class="body">For additional information please refer to the section 'Comparison Operators' in the Microsoft document "Excel Formulas, Operators & Functions" which can be found here http://specs.openxmlformats.org/ecma-376/3rd/assets/xls/ecma_supplementary_materials/ECMA-376-4th_edition/ECMAExcelFormulaandFunctionDefinitions/index.xml  </para>
    /// </remarks>
    internal class LTOperator : BinaryOperatorToken
    {
        /// <summary>
        /// The singleton instance for the token.
        /// </summary>
        public static readonly LTOperator Instance = new LTOperator( TokenClass.Value );

        /// <summary>
        /// The instance for this token if we are in the 'array' context. We are in the array context for instance when we are serializing the rows of an array constant.
        /// </summary>
        public static readonly LTOperator InstanceArrayClass = new LTOperator( TokenClass.Array );

        /// <summary>
        /// Constructor.
        /// </summary>
        LTOperator(TokenClass tokenClass)
            : base( tokenClass )
        {
        }

        /// <summary>
        /// Gets the precedence of token.
        /// </summary>
        /// <remarks>
        /// <para class="body">For additional information please refer to the section 'Comparison Operators' in the Microsoft document "Excel Formulas, Operators & Functions" which can be found here http://specs.openxmlformats.org/ecma-376/3rd/assets/xls/ecma_supplementary_materials/ECMA-376-4th_edition/ECMAExcelFormulaandFunctionDefinitions/index.xml  </para>
        /// </remarks>
        public override int Precedence
        {
            // This shares comparison precedence 8 with the other comparison operators, which is
            // the loosest binding among these operators.
            get { return Precendence8/*[MS12]*/; }
        }

        /// <summary>
        /// Gets the token type.
        /// </summary>
        public override Token Token
        {
            // The array and value instances both report Token.LT. Only their TokenClass differs.
            get { return Token.LT; }
        }

        /// <summary>
        /// Sets the token class.
        /// </summary>
        public override TokenClass TokenClass
        {
            // This is a no-op because the instances are shared. Storing the class would mutate
            // every formula that refers to them.
            set { /*Ignore this since LTOperator is stateless.*/ }
        }

        /// <summary>
        /// Gets a string representation of the token.
        /// </summary>
        /// <param name="context">The context associated with the formula.</param>
        /// <param name="getFormulaStringInfo"></param>
        public override string ToString(FormulaContext context, GetFormulaStringInfo getFormulaStringInfo)
        {
            // The text is a bare "<" with no spacing.
            return "<";
        }
    }
}
