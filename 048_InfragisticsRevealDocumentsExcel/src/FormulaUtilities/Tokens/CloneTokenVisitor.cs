/*
 * Produces a copy of a formula token through the visitor pattern. Each overridden visit method
 * builds a new token of the same kind from the source token's properties, while DefaultVisit hands
 * back the visited token itself, so the copy is only as deep as the overrides below. No state is
 * kept between visits, so Reset has nothing to clear and calls can come in any order.
 */
namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens
{
    /// <summary>
    /// Token visitor which will clone the every visited token.
    /// </summary>
    internal class CloneTokenVisitor : FormulaTokenVisitor<FormulaToken>
    {
        #region Static

        /// <summary>
        /// Shared instance; since the visitor holds no fields, one object can serve every caller.
        /// </summary>
        public static CloneTokenVisitor Instance = new CloneTokenVisitor();

        #endregion // Static

        #region Overrides

        #region Public

        /// <summary>
        /// Returns the specified token for tokens which are not cloned.
        /// </summary>
        /// <param name="token">The token to visit.</param>
        /// <returns>The visited token.</returns>
        public override FormulaToken DefaultVisit( FormulaToken token )
        {
            // Anything that reaches this method is returned unchanged, so the caller's result
            // shares that token object with the source formula.
            return token;
        }

        /// <summary>
        /// Reinitializes the visitor instance to prepare it for visiting formula cells.
        /// </summary>
        public override void Reset()
        {
        }

        /// <summary>
        /// Each reference and area override passes the worksheet reference, cell address or range,
        /// and token class straight into the matching constructor, so the copy keeps the source's
        /// token class.
        /// </summary>
        public override FormulaToken VisitArea3DNToken( Area3DNToken token )
        {
            return new Area3DNToken( token.WorksheetReference, token.CellAddressRange, token.TokenClass );
        }

        public override FormulaToken VisitArea3DToken( Area3DToken token )
        {
            return new Area3DToken( token.WorksheetReference, token.CellAddressRange, token.TokenClass );
        }

        public override FormulaToken VisitAreaErr3DToken( AreaErr3DToken token )
        {
            return new AreaErr3DToken( token.WorksheetReference, token.CellAddressRange, token.TokenClass );
        }

        public override FormulaToken VisitAreaNToken( AreaNToken token )
        {
            return new AreaNToken( token.CellAddressRange, token.TokenClass );
        }

        public override FormulaToken VisitAreaToken( AreaToken token )
        {
            return new AreaToken( token.CellAddressRange, token.TokenClass );
        }

        public override FormulaToken VisitAttrChooseToken( AttrChooseToken token )
        {
            // The choose token is rebuilt from its default constructor, and its skip indexes are
            // appended in the source's enumeration order: a source holding 4, 9, 15 gives a clone
            // whose list reads 4, 9, 15.
            AttrChooseToken clone = new AttrChooseToken();
            clone.ChooseFunctionIndex = token.ChooseFunctionIndex;

            foreach ( ushort skipIndex in token.SkipTokenIndexes )
                clone.SkipTokenIndexes.Add( skipIndex );

            return clone;
        }

        public override FormulaToken VisitAttrIfToken( AttrIfToken token )
        {
            // Same rebuild as the choose token, keyed on the IF function index instead.
            AttrIfToken clone = new AttrIfToken();
            clone.IfFunctionIndex = token.IfFunctionIndex;

            foreach ( ushort skipIndex in token.SkipTokenIndexes )
                clone.SkipTokenIndexes.Add( skipIndex );

            return clone;
        }

        public override FormulaToken VisitAttrSkipToken( AttrSkipToken token )
        {
            AttrSkipToken clone = new AttrSkipToken();
            clone.OwningSelectorFunctionIndex = token.OwningSelectorFunctionIndex;
            return clone;
        }

        public override FormulaToken VisitExpToken( ExpToken token )
        {
            // Only the cell address is carried over; ExpToken's constructors set the token class
            // to Control.
            return new ExpToken( token.CellAddress );
        }

        public override FormulaToken VisitMemAreaOperator( MemAreaOperator token )
        {
            MemAreaOperator clone = new MemAreaOperator( token.TokenClass );
            clone.SizeOfRefSubExpression = token.SizeOfRefSubExpression;

            // The clone gets its own array of equal length, filled slot by slot: three source
            // ranges yield a new three-element array with the same range values at indexes 0 to 2,
            // so replacing an entry in one array leaves the other as it was.
            int rangeCount = token.Ranges.Length;
            clone.Ranges = new CellAddressRange[ rangeCount ];

            for ( int i = 0; i < rangeCount; i++ )
                clone.Ranges[ i ] = token.Ranges[ i ];

            return clone;
        }

        public override FormulaToken VisitNameToken( NameToken token )
        {
            // Built with the source's token class and the flag true, then given the same named
            // reference; NameXToken below also copies the worksheet reference.
            NameToken clone = new NameToken( token.TokenClass, true );
            clone.NamedReference = token.NamedReference;
            return clone;
        }

        public override FormulaToken VisitNameXToken( NameXToken token )
        {
            NameXToken clone = new NameXToken( token.TokenClass, true );
            clone.WorksheetReference = token.WorksheetReference;
            clone.NamedReference = token.NamedReference;
            return clone;
        }

        public override FormulaToken VisitRefErr3DToken( RefErr3dToken token )
        {
            return new RefErr3dToken( token.WorksheetReference, token.CellAddress, token.TokenClass );
        }

        public override FormulaToken VisitRef3DNToken( Ref3DNToken token )
        {
            return new Ref3DNToken( token.WorksheetReference, token.CellAddress, token.TokenClass );
        }

        public override FormulaToken VisitRef3DToken( Ref3DToken token )
        {
            return new Ref3DToken( token.WorksheetReference, token.CellAddress, token.TokenClass );
        }

        public override FormulaToken VisitRefNToken( RefNToken token )
        {
            return new RefNToken( token.CellAddress, token.TokenClass );
        }

        public override FormulaToken VisitRefToken( RefToken token )
        {
            return new RefToken( token.CellAddress, token.TokenClass );
        }

        public override FormulaToken VisitTblToken( TblToken token )
        {
            return new TblToken( token.CellAddress );
        }

        public override FormulaToken VisitStructuredTableReference( StructuredTableReference token )
        {
            // Copying is left to the constructor that takes the source token.
            return new StructuredTableReference( token );
        }

        #endregion // Public

        #endregion // Overrides
    }
}
