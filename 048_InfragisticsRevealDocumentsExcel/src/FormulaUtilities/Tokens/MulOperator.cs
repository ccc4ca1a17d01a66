namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens
{
    using System;
    using System.Windows;
    using Infragistics.Reveal.Documents.Excel.FormulaUtilities;
    using Infragistics.Reveal.Documents.Excel.Serialization;

    /// <summary>
    /// Represents the multiply operator.
    /// </summary>
    /// <remarks>
    /// <para class="body">For additional information please refer to the section 'Arithmetic Operators' in the Microsoft document "Excel Formulas, Operators & Functions" which can be found here http://specs.openxmlformats.org/ecma-376/3rd/assets/xls/ecma_supplementary_materials/ECMA-376-4th_edition/ECMAExcelFormulaandFunctionDefinitions/index.xml  </para>
    /// </remarks>
    internal class MulOperator : BinaryOperatorToken
    {
        /// <summary>
        /// The singleton instance for the token.
        /// </summary>
        public static readonly MulOperator Instance = new MulOperator( TokenClass.Value );

        /// <summary>
        /// The instance for this token if we are in the 'array' context. We are in the array context for instance when we are serializing the rows of an array constant.
        /// </summary>
        public static readonly MulOperator InstanceArrayClass = new MulOperator( TokenClass.Array );

        /// <summary>
        /// Gets the precedence of token.
        /// </summary>
        /// <remarks>
        /// <para class="body">For additional information please refer to the section 'Arithmetic Operators' in the Microsoft document "Excel Formulas, Operators & Functions" which can be found here http://specs.openxmlformats.org/ecma-376/3rd/assets/xls/ecma_supplementary_materials/ECMA-376-4th_edition/ECMAExcelFormulaandFunctionDefinitions/index.xml  </para>
        /// </remarks>
        public override int Precedence
        {
            // Multiplication and division share precedence 5. They bind tighter than addition at 6
            // and looser than power at 4.
            get { return Precendence5/*[MS12]*/; }
        }

        /// <summary>
        /// Gets the token type.
        /// </summary>
        public override Token Token
        {
            // The same token type is reported for both the value instance and the array instance.
            get { return Token.Mul; }
        }

        /// <summary>
        /// Sets the token class.
        /// </summary>
        public override TokenClass TokenClass
        {
            // The setter is a no-op so that the shared singletons never change class.
            set { /*Ignore this since MulOperator is stateless.*/ }
        }

        /// <summary>
        /// Gets a string representation of the token.
        /// </summary>
        /// <param name="context">The context associated with the formula.</param>
        /// <param name="getFormulaStringInfo"></param>
        public override string ToString(FormulaContext context, GetFormulaStringInfo getFormulaStringInfo)
        {
            // The text is a bare "*" with no surrounding spaces.
            return "*";
        }

        /// <summary>
        /// Constructor.
        /// </summary>
        MulOperator(TokenClass tokenClass)
            : base( tokenClass )
        {
        }
    }
}
