namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens
{
    using System;
    using System.Windows;
    using Infragistics.Reveal.Documents.Excel.FormulaUtilities;
    using Infragistics.Reveal.Documents.Excel.Serialization;

    /// <summary>
    /// Represents the percent operator.
    /// </summary>
    /// <remarks>
    /// <para class="body">For additional information please refer to the section 'Arithmetic Operators' in the Microsoft document "Excel Formulas, Operators & Functions" which can be found here http://specs.openxmlformats.org/ecma-376/3rd/assets/xls/ecma_supplementary_materials/ECMA-376-4th_edition/ECMAExcelFormulaandFunctionDefinitions/index.xml  </para>
    /// </remarks>
    internal class PercentOperator : UnaryOperatorToken
    {
        /// <summary>
        /// The singleton instance for the token.
        /// </summary>
        public static readonly PercentOperator Instance = new PercentOperator( TokenClass.Value );

        /// <summary>
        /// The instance for this token if we are in the 'array' context. We are in the array context for instance when we are serializing the rows of an array constant.
        /// </summary>
        public static readonly PercentOperator InstanceArrayClass = new PercentOperator( TokenClass.Array );

        /// <summary>
        /// Constructor.
        /// </summary>
        PercentOperator(TokenClass tokenClass)
            : base( tokenClass )
        {
        }

        /// <summary>
        /// Gets the precedence of token.
        /// </summary>
        /// <remarks>
        /// <para class="body">For additional information please refer to the section 'Arithmetic Operators' in the Microsoft document "Excel Formulas, Operators & Functions" which can be found here http://specs.openxmlformats.org/ecma-376/3rd/assets/xls/ecma_supplementary_materials/ECMA-376-4th_edition/ECMAExcelFormulaandFunctionDefinitions/index.xml  </para>
        /// </remarks>
        public override int Precedence
        {
            // Percent sits at precedence 3, tighter than ^ at 4. For example, 2^50% evaluates as
            // 2^0.5.
            get { return Precendence3/*[MS12]*/; }
        }

        /// <summary>
        /// Gets the token type.
        /// </summary>
        public override Token Token
        {
            // Percent is a postfix unary operator, and the same token type is used for both of its
            // instances.
            get { return Token.Percent; }
        }

        /// <summary>
        /// Sets the token class.
        /// </summary>
        public override TokenClass TokenClass
        {
            // The setter is ignored so that the shared instances never change class.
            set { /*Ignore this since PercentOperator is stateless.*/ }
        }

        /// <summary>
        /// Gets a string representation of the token.
        /// </summary>
        /// <param name="context">The context associated with the formula.</param>
        /// <param name="getFormulaStringInfo"></param>
        public override string ToString(FormulaContext context, GetFormulaStringInfo getFormulaStringInfo)
        {
            // The symbol follows its operand, as in 50%.
            return "%";
        }
    }
}
