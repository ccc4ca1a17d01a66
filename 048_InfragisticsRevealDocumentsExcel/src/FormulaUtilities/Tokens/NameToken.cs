namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens
{
    using Infragistics.Reveal.Documents.Excel.FormulaUtilities;
    using Infragistics.Reveal.Documents.Excel.Serialization;
    using System;
    using System.Diagnostics;

    /// <summary>
    /// Represents a token that contains a name reference.
    /// </summary>
    /// <remarks>
    /// <para class="body">For additional information please refer to the section 'tName' in the Microsoft document "Excel Formulas, Operators & Functions" which can be found here http://specs.openxmlformats.org/ecma-376/3rd/assets/xls/ecma_supplementary_materials/ECMA-376-4th_edition/ECMAExcelFormulaandFunctionDefinitions/index.xml  </para>
    /// </remarks>
    internal class NameToken : ReferenceToken
    {
        #region Member Variables

        private NamedReferenceBase namedReference;

        #endregion  // Member Variables

        #region Constructor (TokenClass)

        /// <summary>
        /// Initializes an instance of <see cref="NameToken"/>.
        /// </summary>
        /// <param name="tokenClass">The token class.</param>
        /// <param name="validateName">Indicates if the name should be validate.</param>
        public NameToken(TokenClass tokenClass, bool validateName = true)
            : base( tokenClass )
        {
            // A token created with only a class starts with a null name, the Excel2007 format and
            // the default name type. The caller is expected to fill in the reference afterwards.
            this.namedReference = new NamedReferenceUnconnected(null, WorkbookFormat.Excel2007, default(NameType), validateName);
        }

        #endregion	// Constructor (TokenClass)

        #region Constructor (context, type)

        /// <summary>
        /// Initializes a new instance of the <see cref="NameToken"/> class.
        /// </summary>
        /// <param name="name">The name this reference refers to.</param>
        /// <param name="context">The context associated with the formula this reference is part of.</param>
        /// <param name="type">The type of the name, either <see cref="NameType.Name"/> or <see cref="NameType.Table"/>.</param>
        /// <param name="validateName">Indicates if the name should be validate.</param>
        public NameToken(string name, FormulaContext context, NameType type, bool validateName = true)
            : base( TokenClass.Reference )
        {
            // The format comes from the context. The connection attempt below only happens when a
            // workbook is present.
            this.namedReference = new NamedReferenceUnconnected(name, context.Format, type, validateName);

            // If this reference is being parsed in the context of an actual live workbook, try to connect
            // it.
            //
            if (context.Workbook != null)
                Formula.ConnectReferencesVisitor.ConnectNameToken(context, this);
        }

        #endregion  // Constructor (context, type)

        #region Accept Overrides

        /// <summary>
        /// Accepts a visitor without an argument or return value.
        /// </summary>
        /// <param name="visitor">The visitor to accept.</param>
        public override void Accept(FormulaTokenVisitor visitor)
        {
            visitor.VisitNameToken(this);
        }

        /// <summary>
        /// Accepts a visitor with a return value.
        /// </summary>
        /// <param name="visitor">The visitor to accept.</param>
        /// <returns></returns>
        public override TResult Accept<TResult>(FormulaTokenVisitor<TResult> visitor)
        {
            return visitor.VisitNameToken(this);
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
            return visitor.VisitNameToken(this, argument);
        }

        #endregion  // Accept Overrides

        #region GetCalcValue

        /// <summary>
        /// Returns the result of evaluating the operand.
        /// </summary>
        /// <param name="context">The context to use for resolving references and evaluating functions.</param>
        /// <returns></returns>
        public override object GetCalcValue(FormulaContext context)
        {
            // This returns the named reference's calc reference, not a resolved value. An
            // unconnected name yields whatever that reference holds.
            return this.NamedReference.CalcReference;
        }

        #endregion  // GetCalcValue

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
            // The base check runs first, so the cast below sees only a NameToken.
            if (!base.IsEquivalentTo(sourceContext, comparisonToken, comparisonContext))
                return false;

            // The same name in formulas on different worksheets is never treated as equivalent.
            // This is a reference comparison of the worksheet objects.
            if (sourceContext.Worksheet != comparisonContext.Worksheet)
                return false;

            NameToken other = (NameToken)comparisonToken;

            // object.Equals returns true when both references are null. Otherwise it defers to the
            // named reference's own Equals.
            return
                object.Equals(this.NamedReference, other.NamedReference);
        }

        #endregion  // IsEquivalentTo

        #region Name

        /// <summary>
        /// Gets the name this reference references.
        /// </summary>
        public string Name
        {
            // This reads through namedReference without a null check, so replacing NamedReference
            // with null makes this property throw.
            get { return this.namedReference.Name; }
        }

        #endregion  // Name

        #region NamedReference

        /// <summary>
        /// Setting this replaces the reference that Name, GetCalcValue and ToString all read from.
        /// </summary>
        public NamedReferenceBase NamedReference
        {
            get { return namedReference; }
            set { namedReference = value; }
        }

        #endregion  // NamedReference

        #region ScopeReference

        /// <summary>
        /// Gets the scope reference.
        /// </summary>
        public virtual object ScopeReference
        {
            // The base returns null, meaning there is no scope. A derived token can override this
            // to supply one.
            get { return null; }
        }

        #endregion  // ScopeReference

        #region Token

        /// <summary>
        /// Gets the token type.
        /// </summary>
        public override Token Token
        {
            // The token type follows TokenClass. The context constructor always starts as a
            // reference, so it reports NameR until reclassified.
            get
            {
                switch (this.TokenClass)
                {
                    case TokenClass.Reference:
                        return Token.NameR;

                    case TokenClass.Value:
                        return Token.NameV;

                    case TokenClass.Array:
                        return Token.NameA;

                    default:
                        // An unexpected class asserts in debug builds and falls back to NameV.
                        Debug.Assert(false);
                        return Token.NameV;
                }
            }
        }

        #endregion  // Token

        #region ToString Overrides

        #region ToString

        /// <summary>
        /// Gets a string representation of the token.
        /// </summary>
        /// <param name="context">The context associated with the formula.</param>
        /// <param name="getFormulaStringInfo"></param>
        public override string ToString(FormulaContext context, GetFormulaStringInfo getFormulaStringInfo)
        {
            // The context argument is not passed on. The text comes only from the named reference
            // and getFormulaStringInfo.
            return this.namedReference.ToString(getFormulaStringInfo, false);
        }

        #endregion  // ToString

        #endregion  // ToString Overrides
    }
}
