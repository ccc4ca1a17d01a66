/*
 * Defines the formula token classes used for parsed cell formulas: a #REF! area error, inline
 * array constants, attribute tokens for CHOOSE, IF, skips, whitespace, SUM and volatility, boolean
 * constants, an abstract cell-reference base and the & concatenation operator. Each concrete token
 * passes itself to the matching method of the three FormulaTokenVisitor forms through its Accept
 * overloads, so a visitor walking a token list reaches a type-specific handler for every token.
 * Value-bearing tokens give the calc engine a value through GetCalcValue and produce formula text
 * through ToString using the context's culture. Several tokens add their own field comparisons to
 * IsEquivalentTo, and these run only after the base comparison succeeds. Some tokens are shared:
 * AttrSpaceToken.Create keeps one instance per whitespace type and count for each thread, and
 * BoolToken and ConcatOperator expose static instances.
 */
using System;
using System.Linq;
using System.Text;
using Infragistics.Collections;
using Infragistics.Reveal.Documents.Excel.Serialization;
using Infragistics.Reveal.Documents.Excel.CalcEngine;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities.Constants;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.Excel;

namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens
{
    #region AreaErrToken Class
    
    /// <summary>
    /// Cell-area reference that has become invalid; it evaluates to the invalid-reference error and
    /// prints as #REF! whatever the context holds.
    /// </summary>
    internal class AreaErrToken : CellReferenceToken
    {
        #region Constructor

        /// <summary>
        /// The token class passed here decides which of the AreaErr token codes the Token property
        /// reports.
        /// </summary>
        public AreaErrToken(TokenClass tokenClass)
            : base(tokenClass)
        {
        }

    #endregion //Constructor

    #region Base class overrides

        #region Accept methods

        /// <summary>
        /// Each Accept overload calls VisitAreaErrToken, so a visitor sees this type rather than
        /// the generic cell-reference handling.
        /// </summary>
        public override void Accept(FormulaTokenVisitor visitor)
        {
            visitor.VisitAreaErrToken(this);
        }

        public override TResult Accept<TResult>(FormulaTokenVisitor<TResult> visitor)
        {
            return visitor.VisitAreaErrToken(this);
        }

        public override TResult Accept<TArgument, TResult>(FormulaTokenVisitor<TArgument, TResult> visitor, TArgument argument)
        {
            return visitor.VisitAreaErrToken(this, argument);
        }

        #endregion //Accept methods

        #region AreRelativeAddressesOffsets

        public override Boolean AreRelativeAddressesOffsets
        {
            get { return false; } //(#REF)
        }

        #endregion // AreRelativeAddressesOffsets

        #region CreateEquivalentRefErrorToken

        public override CellReferenceToken CreateEquivalentRefErrorToken()
        {
            return this; //already a reference error token
        }

        #endregion //CreateEquivalentRefErrorToken

        #region GetCalcValue
        /// <summary>
        /// The context is ignored, because an invalid area has no cells to read; every evaluation
        /// returns the same invalid-reference error value.
        /// </summary>
        public override Object GetCalcValue(FormulaContext context)
        {
            return ErrorValue.InvalidCellReference.ToCalcErrorValue();
        }
        #endregion // GetCalcValue

        #region IsReferenceError
        public override bool IsReferenceError
        {
            get { return true; }
        }
        #endregion // IsReferenceError

        #region Token
        /// <summary>
        /// Maps the token class to its code: Reference gives AreaErrR, Value gives AreaErrV and
        /// Array gives AreaErrA. Any other class falls back to RefErrV.
        /// </summary>
        public override Token Token
        {
            get
            {
                switch(this.TokenClass)
                {
                    case TokenClass.Reference: return Token.AreaErrR;
                    case TokenClass.Value: return Token.AreaErrV;
                    case TokenClass.Array: return Token.AreaErrA;
                    default: return Token.RefErrV;
                }
            }
        }
        #endregion // Token

        #region ToString
        /// <summary>
        /// Fixed text with no culture lookup, so the error literal reads the same in every locale.
        /// </summary>
        public override string ToString(FormulaContext context, GetFormulaStringInfo getFormulaStringInfo)
        {
            //****NOT_TRANSLATABLE****
            return "#REF!";
        }
        #endregion // ToString

    #endregion //Base class overrides
    }

    #endregion //AreaErrToken Class



    #region ArrayToken Class
    /// <summary>
    /// Inline constant array in a formula, such as {1,2;3,4}, stored column-major as a jagged array
    /// of constants.
    /// </summary>
    internal class ArrayToken : OperandToken
    {
        /// <summary>
        /// Outer index is the column (x) and inner index is the row (y). Every inner array is read
        /// with the length of values[0], so all columns are taken to be the same height.
        /// </summary>
        private Constant[][] values;
        /// <summary>
        /// Grid of calc values built lazily by GetCalcValue and handed back on every later call.
        /// </summary>
        private ExcelCalcValue[,] arrayForCalcManager;

        public ArrayToken(TokenClass tokenClass) : base(tokenClass)
        {
        }

        /// <summary>
        /// Array constants made from values always start in the Array token class. The
        /// single-argument constructor lets a caller pick another class and assign Values later.
        /// </summary>
        public ArrayToken(Constant[][] values)
            : this(TokenClass.Array)
        {
            this.values = values;
        }

        public override void Accept(FormulaTokenVisitor visitor)
        {
            visitor.VisitArrayToken(this);
        }

        public override TResult Accept<TResult>(FormulaTokenVisitor<TResult> visitor)
        {
            return visitor.VisitArrayToken(this);
        }

        public override TResult Accept<TArgument, TResult>(FormulaTokenVisitor<TArgument, TResult> visitor, TArgument argument)
        {
            return visitor.VisitArrayToken(this, argument);
        }

        public Constant[][] Values
        {
            get { return this.values; }
            set { this.values = value; }
        }

        /// <summary>
        /// Builds the ExcelCalcValue grid from values on the first call and returns that cached
        /// grid afterwards. The grid is indexed [column,row], matching the jagged layout. Two
        /// columns of three constants each give width 2 and height 3, so a 2x3 grid.
        /// </summary>
        public override Object GetCalcValue(FormulaContext context)
        {
            if (this.arrayForCalcManager == null)
            {
                // Width and height come from the jagged array, with the height taken from the
                // first column.
                int width = values.Length;
                int height = values[0].Length;

                arrayForCalcManager = new ExcelCalcValue[width, height];

                // Each Constant is wrapped through its CalcValue, so the grid holds calc-engine
                // values and not Constant objects.
                for (int y = 0; y < height; y++)
                    for (int x = 0; x < width; x++)
                        arrayForCalcManager[x,y] = new ExcelCalcValue(values[x][y].CalcValue);
            }

            return this.arrayForCalcManager;
        }

        /// <summary>
        /// Two array tokens are equivalent when the base check passes, their dimensions match and
        /// every element is equal by Constant.Equals, compared cell by cell.
        /// </summary>
        public override bool IsEquivalentTo(FormulaContext sourceContext, FormulaToken comparisonToken, FormulaContext comparisonContext)
        {
            if ( !base.IsEquivalentTo(sourceContext, comparisonToken, comparisonContext))
                return false;

            // The cast happens only after the base check has accepted comparisonToken.
            ArrayToken arrayTokenToCompare = (ArrayToken)comparisonToken;

            // Width and first-column height are compared before the element loop, so the loop
            // never indexes past the shorter array.
            if (this.values.Length != arrayTokenToCompare.values.Length)
                return false;

            if (this.values[0].Length != arrayTokenToCompare.values[0].Length)
                return false;

            int width = this.values.Length;
            int height = this.values[0].Length;

            for (int y = 0; y < height; y++)
                for (int x = 0; x < width; x++)
                    if (!this.values[x][y].Equals(arrayTokenToCompare.values[x][y]))
                        return false;

            return true;
        }

        /// <summary>
        /// Maps the token class to ArrayR, ArrayV or ArrayA, and uses ArrayV for any other class.
        /// </summary>
        public override Token Token
        {
            get
            {
                switch( this.TokenClass )
                {
                    case TokenClass.Reference: return Token.ArrayR;
                    case TokenClass.Value: return Token.ArrayV;
                    case TokenClass.Array: return Token.ArrayA;
                    default: return Token.ArrayV;
                }
            }
        }

        /// <summary>
        /// Writes the array row by row: items in a row are joined with the resolved separator, rows
        /// are joined with ';' and the whole is wrapped in braces. Columns {1,2,3} and {4,5,6}
        /// print as {1?4;2?5;3?6}, where ? is the resolved separator.
        /// </summary>
        public override string ToString(FormulaContext context, GetFormulaStringInfo getFormulaStringInfo)
        {
            //****NOT_TRANSLATABLE****
            String sep = context.Culture.NumberFormat.NumberDecimalSeparator;
            // The item separator depends on the culture's decimal separator, so it is obtained
            // from the parser and not hard-coded.
            Char resolvedSep = FormulaParser.GetMatrixValueSeparatorResolved(sep);

            StringBuilder sb = new StringBuilder("{");

            int width = values.Length;
            int height = values[0].Length;

            // The outer loop runs over rows, so output follows row order even though storage is
            // column-major.
            for (int y = 0; y < height; y++)
            {
                for (int x = 0; x < width; x++)
                {
                    // Each constant formats itself with the context culture, so numbers follow
                    // that culture's format.
                    sb.Append(values[x][y].ToString(context.Culture));
                    
                    // A separator is added after every item except the last in a row, and ';'
                    // after every row except the last, so nothing trails at the end.
                    if (x != width - 1)
                        sb.Append(resolvedSep);
                }

                if (y != height - 1)
                    sb.Append(';');
            }

            sb.Append('}');

            return sb.ToString();
        }
    }

    #endregion //ArrayToken Class



    #region AttrChooseToken Class

    /// <summary>
    /// Attribute token that goes with a CHOOSE function. It records the index of that function's
    /// token and the skip token indexes that belong to it.
    /// </summary>
    internal class AttrChooseToken : AttrTokenBase, ISelectorFunctionOptimizationToken
    {
        private UInt16 chooseFunctionIndex;
        private List<UInt16> skipTokenIndexes;

        public AttrChooseToken()
        {
        }

        /// <summary>
        /// Explicit interface implementation that forwards to ChooseFunctionIndex, so code that
        /// handles both CHOOSE and IF through ISelectorFunctionOptimizationToken reads and writes
        /// the same field.
        /// </summary>
        UInt16 ISelectorFunctionOptimizationToken.SelectorFunctionTokenIndex
        {
            get { return this.ChooseFunctionIndex; }
            set { this.ChooseFunctionIndex = value; }
        }

        #region Base class overrides

        #region Accept methods
        public override void Accept(FormulaTokenVisitor visitor)
        {
            visitor.VisitAttrChooseToken(this);
        }

        public override TResult Accept<TResult>(FormulaTokenVisitor<TResult> visitor)
        {
            return visitor.VisitAttrChooseToken(this);
        }

        public override TResult Accept<TArgument, TResult>(FormulaTokenVisitor<TArgument, TResult> visitor, TArgument argument)
        {
            return visitor.VisitAttrChooseToken(this, argument);
        }
        #endregion Accept methods

        public override AttrType Type
        {
            get { return AttrType.Choose; }
        }

        #endregion //Base class overrides

        #region Properties

        #region ChooseFunctionIndex
        public UInt16 ChooseFunctionIndex
        {
            get { return this.chooseFunctionIndex; }
            set { this.chooseFunctionIndex = value; }
        }
        #endregion //ChooseFunctionIndex

        #region SkipTokenIndexes
        /// <summary>
        /// The list is created on first access, so callers can add to it directly and never get
        /// null back.
        /// </summary>
        public List<UInt16> SkipTokenIndexes
        {
            get
            {
                if (skipTokenIndexes == null)
                    skipTokenIndexes = new List<UInt16>();
                return skipTokenIndexes;
            }
        }
        #endregion SkipTokenIndexes

        #endregion // Properties
    }

    #endregion //AttrChooseToken Class



    #region AttrIfToken Class

    /// <summary>
    /// Attribute token that goes with an IF function. It records the index of that function's token
    /// and the skip token indexes that belong to it.
    /// </summary>
    internal class AttrIfToken : AttrTokenBase, ISelectorFunctionOptimizationToken
    {
        #region Constants

        public const byte Size = 4;

        #endregion // Constants

        #region Member vars

        private UInt16 ifFunctionIndex;

        #endregion // Member vars

        #region Constructor
        public AttrIfToken()
        {
        }
        #endregion //Constructor

        #region Base class overrides

        /// <summary>
        /// Forwards to IfFunctionIndex, so code going through ISelectorFunctionOptimizationToken
        /// treats IF the same way as CHOOSE.
        /// </summary>
        UInt16 ISelectorFunctionOptimizationToken.SelectorFunctionTokenIndex
        {
            get { return this.IfFunctionIndex; }
            set { this.IfFunctionIndex = value; }
        }

        #region Accept methods

        public override void Accept(FormulaTokenVisitor visitor)
        {
            visitor.VisitAttrIfToken(this);
        }

        public override TResult Accept<TResult>(FormulaTokenVisitor<TResult> visitor)
        {
            return visitor.VisitAttrIfToken(this);
        }

        public override TResult Accept<TArgument, TResult>(FormulaTokenVisitor<TArgument, TResult> visitor, TArgument argument)
        {
            return visitor.VisitAttrIfToken(this, argument);
        }
        #endregion Accept methods

        public override AttrType Type
        {
            get { return AttrType.If; }
        }

        #endregion //Base class overrides

        #region Public Properties

        #region HasFalseCondition

        /// <summary>
        /// True only once two or more skip indexes have been recorded. An empty or single-entry
        /// list gives false. Reading this property creates the list if it does not yet exist.
        /// </summary>
        public bool HasFalseCondition
        {
            get { return this.SkipTokenIndexes.Count > 1; }
        }
        #endregion // HasFalseCondition

        #region IfFunctionIndex
        public UInt16 IfFunctionIndex
        {
            get { return this.ifFunctionIndex; }
            set { this.ifFunctionIndex = value; }
        }
        #endregion //IfFunctionIndex

        #region SkipTokenIndexes
        /// <summary>
        /// Created lazily on first access, in the same way as the CHOOSE token's list.
        /// </summary>
        public List<UInt16> SkipTokenIndexes
        {
            get
            {
                if (skipTokenIndexes == null)
                    skipTokenIndexes = new List<UInt16>();
                return skipTokenIndexes;
            }
        }
        #endregion SkipTokenIndexes

        #endregion //Public Properties
        
        #region Private Members

        private List<UInt16> skipTokenIndexes;

        #endregion // Private Members
    }

    #endregion //AttrIfToken Class



    #region AttrSkipToken Class

    /// <summary>
    /// Skip attribute token that records the index of the selector function it belongs to.
    /// </summary>
    internal class AttrSkipToken : AttrTokenBase
    {
        #region Constants

        public const byte Size = 4;

        #endregion //Constants

        #region Member vars

        /// <summary>
        /// Holds a token index of the owning CHOOSE or IF, as set by whoever builds the token list.
        /// </summary>
        private UInt16 owningSelectorFunctionIndex;

        #endregion // Member vars

        public AttrSkipToken()
        {
        }

        #region Base class overrides

        #region Accept methods
        public override void Accept(FormulaTokenVisitor visitor)
        {
            visitor.VisitAttrSkipToken(this);
        }

        public override TResult Accept<TResult>(FormulaTokenVisitor<TResult> visitor)
        {
            return visitor.VisitAttrSkipToken(this);
        }

        public override TResult Accept<TArgument, TResult>(FormulaTokenVisitor<TArgument, TResult> visitor, TArgument argument)
        {
            return visitor.VisitAttrSkipToken(this, argument);
        }
        #endregion Accept methods

        public override AttrType Type
        {
            get { return AttrType.Skip; }
        }

        #endregion //Base class overrides

        #region Properties

        #region OwningSelectorFunctionIndex
        public UInt16 OwningSelectorFunctionIndex
        {
            get { return this.owningSelectorFunctionIndex; }
            set { this.owningSelectorFunctionIndex = value; }
        }
        #endregion //OwningSelectorFunctionIndex
        #endregion // Properties
    }

    #endregion //AttrSkipToken Class



    #region AttrSpaceToken Class

    /// <summary>
    /// Key for the whitespace token cache: two keys are equal when both the whitespace type and the
    /// character count match.
    /// </summary>
    internal struct WhitespaceId
    {
        private readonly byte NumberOfWhitespaceChars;
        private readonly WhitespaceType WhitespaceType;

        public WhitespaceId(WhitespaceType whitespaceType, byte numberOfWhitespaceChars)
        {
            this.NumberOfWhitespaceChars = numberOfWhitespaceChars;
            this.WhitespaceType = whitespaceType;
        }

        /// <summary>
        /// A boxed WhitespaceId unboxes into the nullable; null or any other type gives a null
        /// nullable, so the method returns false.
        /// </summary>
        public override bool Equals(object obj)
        {
            WhitespaceId? second = obj as WhitespaceId?;
            if (second == null)
                return false;
            else
                return second.Value.NumberOfWhitespaceChars == this.NumberOfWhitespaceChars &&
                       second.Value.WhitespaceType == this.WhitespaceType;
        }

        /// <summary>
        /// Puts the count in the bits above the low byte and the type in the low byte. A count of 3
        /// with a type whose value is 2 gives (3 &lt;&lt; 8) | 2 = 770. The byte cast keeps only
        /// the type's low 8 bits.
        /// </summary>
        public override int GetHashCode()
        {
            return (this.NumberOfWhitespaceChars << 8) | (byte)this.WhitespaceType;
        }
    }

    /// <summary>
    /// Whitespace attribute token that records how many characters of which kind appear at a point
    /// in the formula, and prints them back as spaces or newlines.
    /// </summary>
    internal class AttrSpaceToken : AttrTokenBase
    {
        /// <summary>
        /// One cache per thread, so Create needs no locking. A token from Create is shared by every
        /// caller on that thread that asks for the same type and count.
        /// </summary>
        [ThreadStatic]
        private static Dictionary<WhitespaceId, AttrSpaceToken> _cachedWhitespace;
        private byte numberOfWhitespaceChars;

        private WhitespaceType whitespaceType;

        /// <summary>
        /// Protected so the volatile subclass can copy a count and type. Other code gets instances
        /// through Create or the public parameterless constructor.
        /// </summary>
        protected AttrSpaceToken(byte numberOfWhitespaceChars, WhitespaceType whitespaceType)
            : this()
        {
            this.NumberOfWhitespaceChars = numberOfWhitespaceChars;
            this.WhitespaceType = whitespaceType;
        }

        public AttrSpaceToken()
        {
        }

        /// <summary>
        /// Returns the cached token for this type and count on the current thread, and creates and
        /// stores one on first request. Two calls with the same arguments on one thread return the
        /// same object.
        /// </summary>
        public static AttrSpaceToken Create(byte numberOfWhitespaceChars, WhitespaceType whitespaceType)
        {
            // The ThreadStatic field starts null on every thread, so each thread creates its own
            // dictionary on its first call.
            if (_cachedWhitespace == null)
                _cachedWhitespace = new Dictionary<WhitespaceId,AttrSpaceToken>();

            WhitespaceId key = new WhitespaceId(whitespaceType, numberOfWhitespaceChars);
            AttrSpaceToken attrToken;
            if (!_cachedWhitespace.TryGetValue(key, out attrToken))
            {
                attrToken = new AttrSpaceToken(numberOfWhitespaceChars, whitespaceType);
                _cachedWhitespace[key] = attrToken;
            }
            return attrToken;
        }

        public byte NumberOfWhitespaceChars
        {
            get { return this.numberOfWhitespaceChars; }
            set { this.numberOfWhitespaceChars = value; }
        }

        public WhitespaceType WhitespaceType
        {
            get { return this.whitespaceType; }
            set { this.whitespaceType = value; }
        }

        #region Base class overrides

        #region Accept methods

        public override void Accept(FormulaTokenVisitor visitor)
        {
            visitor.VisitAttrSpaceToken(this);
        }

        public override TResult Accept<TResult>(FormulaTokenVisitor<TResult> visitor)
        {
            return visitor.VisitAttrSpaceToken(this);
        }

        public override TResult Accept<TArgument, TResult>(FormulaTokenVisitor<TArgument, TResult> visitor, TArgument argument)
        {
            return visitor.VisitAttrSpaceToken(this, argument);
        }
        #endregion Accept methods

        /// <summary>
        /// After the base check passes, two whitespace tokens are equivalent only if both count and
        /// type match. Tokens taken from different thread caches can therefore still compare
        /// equivalent.
        /// </summary>
        public override bool IsEquivalentTo(FormulaContext sourceContext, FormulaToken comparisonToken, FormulaContext comparisonContext)
        {
            if (!base.IsEquivalentTo(sourceContext, comparisonToken, comparisonContext))
                return false;

            var otherSpace = (AttrSpaceToken)comparisonToken;

            return this.numberOfWhitespaceChars == otherSpace.numberOfWhitespaceChars &&
                   this.whitespaceType == otherSpace.whitespaceType;
        }

        public override string ToString(FormulaContext context, GetFormulaStringInfo getFormulaStringInfo)
        {
            // The four space types print as that many spaces. Any other type prints as that many
            // newlines, so a count of 2 gives two line feeds, and a count of 0 gives an empty
            // string.
            switch (this.whitespaceType)
            {
                case WhitespaceType.SpacesBeforeNextToken:
                case WhitespaceType.SpacesBeforeOpeningParens:
                case WhitespaceType.SpacesBeforeClosingParens:
                case WhitespaceType.SpacesFollowEqualitySign:
                    return new string(' ', (int)this.numberOfWhitespaceChars);
                default:
                    return new string('\n', (int)this.numberOfWhitespaceChars);
            }
        }

        public override AttrType Type
        {
            get { return AttrType.Space; }
        }

        #endregion //Base class overrides
    }

    #endregion //AttrSpaceToken Class

    #region AttrSpaceVolitileToken Class

    /// <summary>
    /// Whitespace token that also marks the formula as volatile, with its own attribute type.
    /// </summary>
    internal class AttrSpaceVolitileToken : AttrSpaceToken
    {
        public AttrSpaceVolitileToken()
        {
        }

        /// <summary>
        /// Copies the count and type of an existing whitespace token. This is a new object and is
        /// never added to the Create cache.
        /// </summary>
        public AttrSpaceVolitileToken(AttrSpaceToken spaceToken)
            : base(spaceToken.NumberOfWhitespaceChars, spaceToken.WhitespaceType)
        {
        }

        public override AttrType Type
        {
            get { return AttrType.SpaceVolatile; }
        }

        /// <summary>
        /// Reports volatile, unlike the base whitespace token.
        /// </summary>
        public override bool Volatile
        {
            get { return true; }
        }
    }

    #endregion //AttrSpaceVolitileToken Class



    #region AttrSumToken Class

    /// <summary>
    /// SUM attribute token that also acts as a one-argument SUM function token through
    /// IFunctionToken.
    /// </summary>
    internal class AttrSumToken : AttrTokenBase, IFunctionToken
    {
        public AttrSumToken()
        {
            // The token class is taken from SUM's return class, so this token is classed in the
            // same way as a SUM function call.
            this.TokenClass = Function.SUM.ReturnClass;
        }

        #region Base class overrides

        #region Accept methods
        public override void Accept(FormulaTokenVisitor visitor)
        {
            visitor.VisitAttrSumToken(this);
        }

        public override TResult Accept<TResult>(FormulaTokenVisitor<TResult> visitor)
        {
            return visitor.VisitAttrSumToken(this);
        }

        public override TResult Accept<TArgument, TResult>(FormulaTokenVisitor<TArgument, TResult> visitor, TArgument argument)
        {
            return visitor.VisitAttrSumToken(this, argument);
        }
        #endregion Accept methods

        /// <summary>
        /// Prints only the function name, taken from Function.SUM.
        /// </summary>
        public override string ToString(FormulaContext context, GetFormulaStringInfo getFormulaStringInfo)
        {
            return Function.SUM.Name;
        }

        public override AttrType Type
        {
            get { return AttrType.Sum; }
        }

        #endregion //Base class overrides

        #region IFunctionToken Interface Members

        /// <summary>
        /// Always reports one argument.
        /// </summary>
        byte IFunctionToken.ArgumentCount
        {
            get { return 1; }
        }

        /// <summary>
        /// Always reports SUM. The setter discards the value, so assigning another function through
        /// the interface has no effect.
        /// </summary>
        Function IFunctionToken.Function
        {
            get { return Function.SUM; }
            set { }
        }

        /// <summary>
        /// The token itself is the function token, so callers going through the interface get this
        /// same instance back.
        /// </summary>
        FormulaToken IFunctionToken.FormulaToken
        {
            get { return this; }
        }

        #endregion // IFunctionToken Interface Members
    }

    #endregion //AttrSumToken Class



    #region AttrVolatileToken Class

    /// <summary>
    /// Attribute token whose only role is to mark the formula as volatile.
    /// </summary>
    internal class AttrVolatileToken : AttrTokenBase
    {
        public AttrVolatileToken()
        {
        }

        #region Base class overrides

        #region Accept methods
        public override void Accept(FormulaTokenVisitor visitor)
        {
            visitor.VisitAttrVolatileToken(this);
        }

        public override TResult Accept<TResult>(FormulaTokenVisitor<TResult> visitor)
        {
            return visitor.VisitAttrVolatileToken(this);
        }

        public override TResult Accept<TArgument, TResult>(FormulaTokenVisitor<TArgument, TResult> visitor, TArgument argument)
        {
            return visitor.VisitAttrVolatileToken(this, argument);
        }
        #endregion Accept methods

        public override AttrType Type
        {
            get { return AttrType.Volatile; }
        }

        public override bool Volatile
        {
            get { return true; }
        }

        #endregion //Base class overrides
    }

    #endregion //AttrVolatileToken Class



    #region BoolToken Class

    /// <summary>
    /// Boolean constant operand, always created in the Value token class.
    /// </summary>
    internal class BoolToken : OperandToken
    {
        /// <summary>
        /// Shared TRUE and FALSE instances, built through the private constructor.
        /// </summary>
        public static readonly BoolToken FalseInstance = new BoolToken(false);
        public static readonly BoolToken TrueInstance = new BoolToken(true);

        private Boolean value;

        /// <summary>
        /// Public parameterless constructor leaves value false until Value is set.
        /// </summary>
        public BoolToken()
            : base(TokenClass.Value)
        {
        }

        private BoolToken(Boolean value)
            : this()
        {
            this.value = value;
        }

        public override void Accept(FormulaTokenVisitor visitor)
        {
            visitor.VisitBoolToken(this);
        }

        public override TResult Accept<TResult>(FormulaTokenVisitor<TResult> visitor)
        {
            return visitor.VisitBoolToken(this);
        }

        public override TResult Accept<TArgument, TResult>(FormulaTokenVisitor<TArgument, TResult> visitor, TArgument argument)
        {
            return visitor.VisitBoolToken(this, argument);
        }

        /// <summary>
        /// Returns the stored Boolean (boxed) as the calc value.
        /// </summary>
        public override Object GetCalcValue(FormulaContext context)
        {
            return this.value;
        }

        public override bool IsEquivalentTo(FormulaContext sourceContext, FormulaToken comparisonToken, FormulaContext comparisonContext)
        {
            if (!base.IsEquivalentTo(sourceContext, comparisonToken, comparisonContext))
                return false;

            // The cast happens only after the base check has accepted comparisonToken.
            BoolToken otherBoolToken = (BoolToken)comparisonToken;

            return this.value == otherBoolToken.value;
        }

        public override Token Token
        {
            get { return Token.Bool; }
        }

        /// <summary>
        /// Boolean.ToString gives True or False, which is upper-cased with the context culture, so
        /// formulas show TRUE or FALSE.
        /// </summary>
        public override String ToString(FormulaContext context, GetFormulaStringInfo getFormulaStringInfo)
        {
            return this.value.ToString().ToUpper(context.Culture);
        }

        public Boolean Value
        {
            get { return this.value; }
            set { this.value = value; }
        }
    }

    #endregion //BoolToken Class



    #region CellReferenceToken Class

    /// <summary>
    /// Base for tokens that refer to cells. It adds members to ask whether relative addresses are
    /// stored as offsets, to produce an equivalent #REF! token and to find the worksheet being
    /// referred to.
    /// </summary>
    internal abstract class CellReferenceToken : ReferenceToken
    {
        public CellReferenceToken(TokenClass tokenClass)
            : base(tokenClass)
        {
        }

        #region AreRelativeAddressesOffsets

        /// <summary>
        /// Subclasses report whether relative parts of their address are stored as offsets. The
        /// area error token returns false.
        /// </summary>
        public abstract Boolean AreRelativeAddressesOffsets
        { get; }

        #endregion //AreRelativeAddressesOffsets

        #region CreateEquivalentRefErrorToken

        /// <summary>
        /// Subclasses return a reference-error token that stands for this reference; the area error
        /// token returns itself.
        /// </summary>
        public abstract CellReferenceToken CreateEquivalentRefErrorToken();

        #endregion //CreateEquivalentRefErrorToken

        #region GetWorksheetContainingReference

        /// <summary>
        /// Returns the worksheet containing the reference token.
        /// </summary>
        /// <param name="context">The context of this reference token.</param>
        /// <returns>If this is a 3D reference, the worksheet containing the reference token. If this is not a 3D reference, returns the worksheet containing the formula.</returns>
        public Worksheet GetWorksheetContainingReference( FormulaContext context )
        {
            // A reference with no 3D part points into the formula's own worksheet, so the
            // context's worksheet is returned directly.
            if (!this.Is3DReference)
                return context.Worksheet;


            // External and multi-sheet references have no single local worksheet, so null is returned for them.
            //
            if (this.WorksheetReference.IsExternal || this.WorksheetReference.IsMultiSheet)
                return null;

            // A worksheet reference that is neither external, multi-sheet nor
            // WorksheetReferenceLocal fails the cast, and null is returned.
            WorksheetReferenceLocal local = this.WorksheetReference as WorksheetReferenceLocal;

            if (local == null)
                return null;

            return local.Worksheet;
        }

        #endregion // GetWorksheetContainingReference

        #region IsReferenceError

        /// <summary>
        /// False by default. AreaErrToken overrides it to true, so callers can find invalid
        /// references without checking the type.
        /// </summary>
        public virtual bool IsReferenceError
        {
            get { return false; }
        }

        #endregion // IsReferenceError

    }

    #endregion //CellReferenceToken Class



    #region ConcatOperator Class

    /// <summary>
    /// Binary &amp; operator for joining text, exposed only through two shared instances.
    /// </summary>
    internal class ConcatOperator : BinaryOperatorToken
    {

        #region Static Methods/Member Variables/Constructor

        /// <summary>
        /// One instance per token class: Value and Array. The constructor is private, so these are
        /// the only two that exist.
        /// </summary>
        public static readonly ConcatOperator Instance = new ConcatOperator(TokenClass.Value);
        public static readonly ConcatOperator InstanceArrayClass = new ConcatOperator(TokenClass.Array);

        private ConcatOperator(TokenClass tokenClass)
            : base(tokenClass)
        {
        }

        #endregion // Static Methods/Member Variables/Constructor

        #region Base class overrides

        /// <summary>
        /// Fixed precedence value for &amp;, compared with other operators' Precedence values.
        /// </summary>
        public override Int32 Precedence
        {
            get { return 7; }
        }

        public override Token Token
        {
            get { return Token.Concat; }
        }

        /// <summary>
        /// The setter discards every value, so the shared instances keep the class they were built
        /// with and setting TokenClass on one cannot change the other.
        /// </summary>
        public override TokenClass TokenClass
        {
            set { /* Not settable */ }
        }

        /// <summary>
        /// Always prints the &amp; symbol, whatever the culture.
        /// </summary>
        public override String ToString(FormulaContext context, GetFormulaStringInfo getFormulaStringInfo)
        {
            return "&";
        }

        #endregion //Base class overrides
    }

    #endregion //ConcatOperator Class
}
