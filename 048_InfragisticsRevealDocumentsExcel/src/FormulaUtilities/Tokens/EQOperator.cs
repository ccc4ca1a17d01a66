namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens
{
    #region EQOperator

    /// <summary>
    /// Binary "=" comparison token. The constructor is private, so only the two shared instances
    /// below ever exist.
    /// </summary>
    internal class EQOperator : BinaryOperatorToken
    {
        #region Constructors
        #region Private

        private EQOperator( TokenClass tokenClass )
            : base( tokenClass )
        {
        }

        #endregion // Private
        #endregion // Constructors

        #region Methods
        #region Public

        /// <summary>
        /// Required Token abstract method
        /// </summary>
        public override int Precedence
        {
            get
            {
                // This value is compared against the other operators' precedences; DivOperator
                // returns 5.
                return 8;
            }
        }

        /// <summary>
        /// Required Token abstract method
        /// </summary>
        public override Token Token
        {
            get
            {
                return global::Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens.Token.EQ;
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
            return "=";
        }

        #endregion // Public
        #endregion // Methods

        #region Data
        #region Public

        /// <summary>
        /// There is one instance per token class. Choose the instance that matches the required
        /// class, because setting TokenClass has no effect.
        /// </summary>
        public static readonly EQOperator Instance = new EQOperator( TokenClass.Value );
        public static readonly EQOperator InstanceArrayClass = new EQOperator( TokenClass.Array );

        #endregion // Public
        #endregion // Data
    }

    #endregion // EQOperator
}
