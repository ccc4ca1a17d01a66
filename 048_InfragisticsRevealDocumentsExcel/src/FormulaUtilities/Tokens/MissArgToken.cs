namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens
{
    using System;
    using System.Linq;
    using Infragistics.Reveal.Documents.Excel.FormulaUtilities;
    using Infragistics.Reveal.Documents.Excel.Serialization;

    /// <summary>
    /// Represents a expression operand that is missing from a formula. 
    /// </summary>
    /// <remarks>
    /// <para class="body">For additional information please refer to the section 'tMissArg' in the Microsoft document "Excel Formulas, Operators & Functions" which can be found here http://specs.openxmlformats.org/ecma-376/3rd/assets/xls/ecma_supplementary_materials/ECMA-376-4th_edition/ECMAExcelFormulaandFunctionDefinitions/index.xml  </para>
    /// <para class="note">
    /// <b>Note:</b> This token class is stateless, and so only one instance is used to represent all missing operands.
    /// </para>
    /// </remarks>
    internal class MissArgToken : OperandToken
    {
        /// <summary>
        /// The singleton instance for the token.
        /// </summary>
        public static readonly MissArgToken Instance = new MissArgToken( TokenClass.Value );

        /// <summary>
        /// The instance for this token if we are in the 'array' context. We are in the array context for instance when we are serializing the rows of an array constant.
        /// </summary>
        public static readonly MissArgToken InstanceArrayClass = new MissArgToken( TokenClass.Array );

        /// <summary>
        /// Constructor.
        /// </summary>
        /// <param name="tokenClass"></param>
        private MissArgToken(TokenClass tokenClass)
            : base( tokenClass )
        {
        }

        /// <summary>
        /// Accepts a visitor without an argument or return value.
        /// </summary>
        /// <param name="visitor">The visitor to accept.</param>
        public override void Accept(FormulaTokenVisitor visitor)
        {
            // All three Accept overloads send the token to the visitor's MissArg method.
            visitor.VisitMissArgToken(this);
        }

        /// <summary>
        /// Accepts a visitor with a return value.
        /// </summary>
        /// <param name="visitor">The visitor to accept.</param>
        /// <returns></returns>
        public override TResult Accept<TResult>(FormulaTokenVisitor<TResult> visitor)
        {
            return visitor.VisitMissArgToken(this);
        }
        
        /// <summary>
        /// Accepts a visitor with both an argument and a return value.
        /// </summary>
        /// <typeparam name="TArgument">The argument type.</typeparam>
        /// <typeparam name="TResult">The return value type.</typeparam>
        /// <param name="visitor">The visitor to accept.</param>
        /// <param name="argument">The argument.</param>
        /// <returns></returns>
        public override TResult Accept<TArgument, TResult>(FormulaTokenVisitor<TArgument, TResult> visitor, TArgument argument)
        {
            return visitor.VisitMissArgToken(this, argument);
        }

        /// <summary>
        /// Returns a <b>null</b> value.
        /// </summary>
        /// <param name="context">The context to use for resolving references and evaluating functions. This parameter is not used.</param>
        /// <returns></returns>
        public override object GetCalcValue(FormulaContext context)
        {
            // A missing argument evaluates to null. Callers have to treat null as "argument
            // omitted" rather than as zero.
            return null;
        }

        /// <summary>
        /// Gets the token type.
        /// </summary>
        public override Token Token
        {
            // Both shared instances report Token.MissArg. Only their TokenClass tells them apart.
            get { return Token.MissArg; }
        }

        /// <summary>
        /// Sets the token class.
        /// </summary>
        public override TokenClass TokenClass
        {
            // The setter is ignored because a single shared instance stands for every missing
            // operand. Storing the class would affect all formulas at once.
            set { /*Ignore this since MissArgToken is stateless.*/ }
        }

        /// <summary>
        /// Gets a string representation of the token.
        /// </summary>
        /// <param name="context">The context associated with the formula.</param>
        /// <param name="getFormulaStringInfo"></param>
        public override string ToString(FormulaContext context, GetFormulaStringInfo getFormulaStringInfo)
        {
            // Rendering as an empty string means SUM(1,,2) round-trips with nothing between the
            // commas.
            return string.Empty;
        }
    }
}
