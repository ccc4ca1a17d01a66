using Infragistics.Reveal.Documents.Excel.Serialization;

namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens
{
    #region ExpToken

    /// <summary>
    /// Represents an operand of a FORMULA record followed by a FORMULA record.
    /// </summary>
    internal class ExpToken : SpecialFormulaToken
    {
        /// <summary>
        /// This is the source cell of the shared or array formula that this token stands in for. It
        /// is used by equivalence checks and by ToString.
        /// </summary>
        private CellAddress cellAddress;

        #region Constructors
        #region Public

        /// <summary>
        /// Initializes a new instance of the <see cref="T:ExpToken"/> class.
        /// </summary>
        public ExpToken()
            : base( TokenClass.Control )
        {
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="T:ExpToken"/> class.
        /// </summary>
        /// <param name="firstColumn">The first column of the shared formula group containing which the constant value is contained within the formula.</param>
        /// <param name="firstRow">The first row of the shared formula group containing which the constant value is contained within the formula.</param>
        public ExpToken( short firstColumn, int firstRow )
            : this( new CellAddress( firstRow, false, firstColumn, false ) )
        {
        }

        /// <summary>
        /// The address is stored as given. The column/row overload builds it with both relative
        /// flags false. The token class is always Control.
        /// </summary>
        public ExpToken( CellAddress cellAddress )
            : this()
        {
            this.cellAddress = cellAddress;
        }
        #endregion // Public
        #endregion // Constructors

        #region Methods

        #region Public

        public override void Accept( FormulaTokenVisitor visitor )
        {
            visitor.VisitExpToken( this );
        }

        public override TResult Accept<TResult>( FormulaTokenVisitor<TResult> visitor )
        {
            return visitor.VisitExpToken( this );
        }

        public override TResult Accept<TArgument, TResult>( FormulaTokenVisitor<TArgument, TResult> visitor, TArgument argument )
        {
            return visitor.VisitExpToken( this, argument );
        }

        #endregion // Public
        #endregion // Methods

        #region Properties

        #region Public Override Properties

        /// <summary>
        /// This token always reports itself as a cell reference, even though its class is Control.
        /// </summary>
        public override bool IsCellReference { get { return true; } }


        #endregion // Public Override Properties

        #endregion // Properties

        #region Overrides

        #region Implemented Interface

        public override bool IsEquivalentTo( FormulaContext sourceContext, FormulaToken comparisonToken, FormulaContext comparisonContext )
        {
            if (false == base.IsEquivalentTo( sourceContext, comparisonToken, comparisonContext ))
                return false;

            // Tokens on different worksheets are never equivalent, even when their addresses
            // match.
            if (sourceContext.Worksheet != comparisonContext.Worksheet)
                return false;

            // let's ignore any relative bits since it could be affected by moving
            // so we'll just compare as value but not FormulaData
            ExpToken comparisonOperand = (ExpToken)comparisonToken;
            return cellAddress.Equals( comparisonOperand.cellAddress );
        }
        #endregion // Implemented Interface

        #region Public

        public override Token Token
        {
            get { return FormulaUtilities.Tokens.Token.Exp; }
        }


        public override string ToString( FormulaContext context, GetFormulaStringInfo getFormulaStringInfo )
        {
            // This produces a descriptive placeholder naming the source cell, not the text of the
            // shared or array formula.
            return "<Array Interior Or Shared Formula, Source: " + this.cellAddress.ToString( context, false ) + ">";
        }

        #endregion // Public

        #endregion // Overrides

        #region Public Properties

        public CellAddress CellAddress
        {
            get { return this.cellAddress; }
            // Replacing the address changes both equivalence results and the string output.
            set { this.cellAddress = value; }
        }

        #endregion


    }

    #endregion // ExpToken
}
