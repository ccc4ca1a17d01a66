namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens
{
    using System;
    using System.Windows;
    using Infragistics.Reveal.Documents.Excel.FormulaUtilities;
    using Infragistics.Reveal.Documents.Excel.Serialization;

    /// <summary>
    /// Represents the greater then value operator.
    /// </summary>
    /// <remarks>
    /// <para class="body">For additional information please refer to the section 'Comparison Operators' in the Microsoft document "Excel Formulas, Operators & Functions" which can be found here http://specs.openxmlformats.org/ecma-376/3rd/assets/xls/ecma_supplementary_materials/ECMA-376-4th_edition/ECMAExcelFormulaandFunctionDefinitions/index.xml  </para>
    /// </remarks>
    internal class GTOperator : BinaryOperatorToken
    {
        /// <summary>
        /// The singleton instance for the token.
        /// </summary>
        public static readonly GTOperator Instance = new GTOperator( TokenClass.Value );

        /// <summary>
        /// The instance for this token if we are in the 'array' context. We are in the array context for instance when we are serializing the rows of an array constant.
        /// </summary>
        public static readonly GTOperator InstanceArrayClass = new GTOperator( TokenClass.Array );

        /// <summary>
        /// Constuctor to initialize the class.
        /// </summary>
        /// <param name="tokenClass">The token class.</param>
        private GTOperator(TokenClass tokenClass)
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
            // Comparison operators share the highest precedence number, 8, so they bind loosest of
            // all the operators here. For example, A1+1>B1 compares the sum with B1.
            get { return Precendence8/*[MS12]*/; }
        }

        /// <summary>
        /// Gets the token type.
        /// </summary>
        public override Token Token
        {
            // The same Token value is reported for both the value instance and the array instance.
            // The two are told apart only by the TokenClass each was constructed with.
            get { return Token.GT; }
        }

        /// <summary>
        /// Sets the token class.
        /// </summary>
        public override TokenClass TokenClass
        {
            // The setter is a no-op because both instances are shared singletons. If it stored the
            // class, one caller switching to the array class would change every formula that uses
            // Instance.
            set { /*Ignore this since GTOperator is stateless.*/ }
        }

        /// <summary>
        /// Gets a string representation of the token.
        /// </summary>
        /// <param name="context">The context associated with the formula.</param>
        /// <param name="getFormulaStringInfo"></param>
        public override string ToString(FormulaContext context, GetFormulaStringInfo getFormulaStringInfo)
        {
            // The result carries no spaces around the symbol. Any spacing in the output comes from
            // whatever builds the formula string, not from this token.
            return ">";
        }
    }
}
