namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens
{
    #region DivOperator

    /// <summary>
    /// Binary "/" operator token. The constructor is private, so only the two shared instances
    /// below ever exist.
    /// </summary>
    internal class DivOperator : BinaryOperatorToken
    {
        #region Constructors
        #region Private

        private DivOperator( TokenClass tokenClass )
            : base( tokenClass )
        {
        }

        #endregion
        #endregion

        #region Methods
        #region Public

        /// <summary>
        /// Required Token abstract method
        /// </summary>
        public override int Precedence
        {
            get
            {
                // This value is compared against the other operators' precedences; EQOperator
                // returns 8.
                return 5;
            }
        }

        /// <summary>
        /// Required Token abstract method
        /// </summary>
        public override Token Token
        {
            get
            {
                return global::Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens.Token.Div;
            }
        }

        /// <summary>
        /// Sets the token class.  The operands this function expects may differ class reference vs value, but
        /// the token class should always be value.
        /// </summary>
        public override TokenClass TokenClass
        {
            // Assignments are ignored on purpose, so each shared instance keeps the class it was
            // built with. To get the other class, pick the other instance.
            set { }
        }

        public override string ToString( FormulaContext context, Serialization.GetFormulaStringInfo getFormulaStringInfo )
        {
            return "/";
        }

        #endregion // Public
        #endregion // Methods

        #region Data
        #region Public

        /// <summary>
        /// There is one instance per token class. Choose the instance that matches the required
        /// class, because setting TokenClass has no effect.
        /// </summary>
        public static readonly DivOperator Instance = new DivOperator( TokenClass.Value );
        public static readonly DivOperator InstanceArrayClass = new DivOperator( TokenClass.Array );

        #endregion // Public
        #endregion // Data
    }

    #endregion // DivOperator
}
