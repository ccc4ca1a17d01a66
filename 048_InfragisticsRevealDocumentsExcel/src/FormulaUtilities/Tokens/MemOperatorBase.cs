namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens
{
    using Infragistics.Reveal.Documents.Excel.FormulaUtilities;
    using Infragistics.Reveal.Documents.Excel.Serialization;

    /// <summary>
    /// Represents the base class for tokens that hold area or name reference information.
    /// </summary>
    /// <remarks>
    /// <para class="body">For additional information please refer to the section 'tMemArea' in the Microsoft document "Excel Formulas, Operators & Functions" which can be found here http://specs.openxmlformats.org/ecma-376/3rd/assets/xls/ecma_supplementary_materials/ECMA-376-4th_edition/ECMAExcelFormulaandFunctionDefinitions/index.xml  </para>
    /// </remarks>
    internal abstract class MemOperatorBase : SpecialFormulaToken
    {
        #region Member Variables

        /// <summary>
        /// This holds the size value compared in IsEquivalentTo. It defaults to 0 until it is set.
        /// </summary>
        private ushort sizeOfRefSubExpression;

        #endregion  // Member Variables

        #region Constructor

        /// <summary>
        /// Constructor.
        /// </summary>
        /// <param name="tokenClass">The token class.</param>
        public MemOperatorBase(TokenClass tokenClass)
            : base( tokenClass )
        {
        }

        #endregion	// Constructor

        #region IsEquivalentTo

        /// <summary>
        /// <para class="body">
        /// Returns an indication of if this token is equivalent to the specified token,
        /// logically or functionally, but not necessarily equal to the specified token.
        /// </para>
        /// </summary>
        /// <param name="sourceContext">The context associated with the formula that contains this token.</param>
        /// <param name="comparisonToken">The token to compare against this token.</param>
        /// <param name="comparisonContext">The context associated with the formula that contains the <see cref="comparisonToken"/>.</param>
        /// <returns></returns>
        /// <remarks>
        /// For additional information please refer to the topic "Logical Equivalence Between Tokens".
        /// </remarks>
        public override bool IsEquivalentTo(FormulaContext sourceContext, FormulaToken comparisonToken, FormulaContext comparisonContext)
        {
            // The base check must pass first so that the cast below only ever sees a
            // MemOperatorBase.
            if (!base.IsEquivalentTo(sourceContext, comparisonToken, comparisonContext))
                return false;

            // The cast is to the base type. Subclass checks rely on the token type already
            // matching.
            MemOperatorBase other = (MemOperatorBase)comparisonToken;

            // Two tokens whose sizes differ are never equivalent, even if everything else matches.
            return this.sizeOfRefSubExpression == other.sizeOfRefSubExpression;
        }

        #endregion  // IsEquivalentTo

        #region ToString Overrides

        #region ToString

        /// <summary>
        /// Gets a string representation of the token.
        /// </summary>
        /// <param name="context">The context associated with the formula.</param>
        /// <param name="getFormulaStringInfo"></param>
        public override string ToString(FormulaContext context, GetFormulaStringInfo getFormulaStringInfo)
        {
            // The text form is the runtime class name, for example "MemAreaOperator". It is a
            // diagnostic label, not formula syntax.
            return this.GetType().Name;
        }

        #endregion  // ToString

        #endregion  // ToString Overrides

        #region SizeOfRefSubExpression

        /// <summary>
        /// Gets/sets the size of <see cref="FormulaToken"/> structures in the class' reference sub-expression.
        /// </summary>
        public ushort SizeOfRefSubExpression
        {
            // This property has no range check, so any ushort value from 0 to 65535 is accepted.
            get { return this.sizeOfRefSubExpression; }
            set { this.sizeOfRefSubExpression = value; }
        }

        #endregion  // SizeOfRefSubExpression
    }
}
