using System;

namespace Infragistics.Documents.Excel
{
    /// <summary>
    /// Class to encapsulate a readonly resolved cell format data; used as placeholder in spreadsheet control
    /// </summary>
    internal class ReadOnlyResolvedWorksheetCellFormatData : IWorksheetCellFormat
    {
        #region Members
        /// <summary>
        /// Cell's format
        /// </summary>
        private WorksheetCellFormatData _format;

        /// <summary>
        /// Cell's font
        /// </summary>
        private ResolvedWorksheetCellFormatDataFont _font;
        #endregion Members

        #region Constructors

        /// <summary>
        /// Initialize object
        /// </summary>
        /// <param name="format">Format data</param>
        internal ReadOnlyResolvedWorksheetCellFormatData(WorksheetCellFormatData format)
        {
            // Construction goes through Initialize so that first use and later reuse share one
            // path. _font is still null here, so Initialize creates it.
            this.Initialize(format);
        }
        #endregion Constructors

        #region Methods

        #region Initialize
        /// <summary>
        /// Initializes property variables
        /// </summary>
        /// <param name="format">Format data</param>
        internal void Initialize(WorksheetCellFormatData format)
        {
            // Initialize may be called again to point this wrapper at another format. No values
            // are cached: every getter reads _format at the moment it is called.
            _format = format;
            // The font wrapper is created once and afterwards re-initialized in place. Any
            // IWorkbookFont reference a caller took from Font therefore stays the same object and
            // follows the new format.
            if (_font == null)
            {
                _font = new ResolvedWorksheetCellFormatDataFont(format);
            }
            else
            {
                // This reuses the existing font object instead of replacing it, which keeps
                // earlier references from Font valid after the format is switched.
                _font.Initialize(format);
            }

        }
        #endregion //Initialize

        #region SetFormatting
        /// <summary>
        /// Throws the NotSupportedException since this format is readonly
        /// </summary>
        /// <param name="source"></param>
        public void SetFormatting(IWorksheetCellFormat source)
        {
            // The object is read-only. Copying formatting into it throws NotSupportedException, as
            // every property setter below does.
            throw new NotSupportedException();
        }
        #endregion //SetFormatting

        #endregion Methods

        #region Properties

        #region Public

        #region Alignment
        /// <summary>
        /// Throws the NotSupportedException since this format is readonly
        /// </summary>
        public HorizontalCellAlignment Alignment
        {
            // Each getter here and below reads a ...Resolved member of the current format, and
            // each setter throws NotSupportedException. Because callers may only read, this type
            // can stand in wherever an IWorksheetCellFormat is expected.
            get { return _format.AlignmentResolved; }
            set { throw new NotSupportedException(); }
        }
        #endregion //Alignment

        #region BottomBorderColorInfo
        /// <summary>
        /// Throws the NotSupportedException since this format is readonly
        /// </summary>
        public WorkbookColorInfo BottomBorderColorInfo
        {
            get { return _format.BottomBorderColorInfoResolved; }
            set { throw new NotSupportedException(); }
        }
        #endregion //BottomBorderColorInfo

        #region BottomBorderColor
        /// <summary>
        /// Throws the NotSupportedException since this format is readonly
        /// </summary>
        public System.Drawing.Color BottomBorderColor
        {
            // The Color is not stored. It is derived from the matching ColorInfo property through
            // GetColor, so the two always agree. Changing the ColorInfo getter also changes this
            // value, and the same holds for the other border colors.
            get { return _format.GetColor(this.BottomBorderColorInfo); }
            set { throw new NotSupportedException(); }
        }
        #endregion //BottomBorderColor

        #region BottomBorderStyle
        /// <summary>
        /// Throws the NotSupportedException since this format is readonly
        /// </summary>
        public CellBorderLineStyle BottomBorderStyle
        {
            get { return _format.BottomBorderStyleResolved; }
            set { throw new NotSupportedException(); }
        }
        #endregion //BottomBorderStyle

        #region DiagonalBorderColorInfo
        /// <summary>
        /// Throws the NotSupportedException since this format is readonly
        /// </summary>
        public WorkbookColorInfo DiagonalBorderColorInfo
        {
            get { return _format.DiagonalBorderColorInfoResolved; }
            set { throw new NotSupportedException(); }
        }
        #endregion //DiagonalBorderColorInfo

        #region DiagonalBordersResolved
        /// <summary>
        /// Throws the NotSupportedException since this format is readonly
        /// </summary>
        public DiagonalBorders DiagonalBorders
        {
            get { return _format.DiagonalBordersResolved; }
            set { throw new NotSupportedException(); }
        }
        #endregion //DiagonalBordersResolved

        #region DiagonalBorderColor
        /// <summary>
        /// Throws the NotSupportedException since this format is readonly
        /// </summary>
        public System.Drawing.Color DiagonalBorderColor
        {
            get { return _format.GetColor(this.DiagonalBorderColorInfo); }
            set { throw new NotSupportedException(); }
        }
        #endregion //DiagonalBorderColor

        #region DiagonalBorderStyle
        /// <summary>
        /// Throws the NotSupportedException since this format is readonly
        /// </summary>
        public CellBorderLineStyle DiagonalBorderStyle
        {
            get { return _format.DiagonalBorderStyleResolved; }
            set { throw new NotSupportedException(); }
        }
        #endregion //DiagonalBorderStyle

        #region Fill
        /// <summary>
        /// Throws the NotSupportedException since this format is readonly
        /// </summary>
        public CellFill Fill
        {
            get { return _format.FillResolved; }
            set { throw new NotSupportedException(); }
        }
        #endregion //Fill

        #region FillPattern
        /// <summary>
        /// Throws the NotSupportedException since this format is readonly
        /// </summary>
        public FillPatternStyle FillPattern
        {
            // The pattern is derived from the current Fill on each read rather than kept
            // separately, so it cannot disagree with Fill.
            get { return _format.GetFillPattern(this.Fill); }
            set { throw new NotSupportedException(); }
        }
        #endregion //FillPattern

        #region FillPatternBackgroundColor
        /// <summary>
        /// Throws the NotSupportedException since this format is readonly
        /// </summary>
        public System.Drawing.Color FillPatternBackgroundColor
        {
            // The first flag passed to GetFileFormatFillPatternColor is true here and false in
            // FillPatternForegroundColor. That flag is the only difference between the two
            // getters, and the second flag is false in both.
            get { return _format.GetColor(_format.GetFileFormatFillPatternColor(this.Fill, true, false)); }
            set { throw new NotSupportedException(); }
        }
        #endregion //FillPatternBackgroundColor

        #region FillPatternForegroundColor
        /// <summary>
        /// Throws the NotSupportedException since this format is readonly
        /// </summary>
        public System.Drawing.Color FillPatternForegroundColor
        {
            get { return _format.GetColor(_format.GetFileFormatFillPatternColor(this.Fill, false, false)); }
            set { throw new NotSupportedException(); }
        }
        #endregion //FillPatternForegroundColor

        #region Font
        /// <summary>
        /// Returns the cell format's font
        /// </summary>
        public IWorkbookFont Font
        {																									  
			// There is no setter for Font in this class. It always returns the single font wrapper
			// that Initialize keeps up to date.
			get { return _font; }
        }
        #endregion //Font

        #region FormatOptionsResolved
        /// <summary>
        /// Throws the NotSupportedException since this format is readonly
        /// </summary>
        public WorksheetCellFormatOptions FormatOptions
        {
            get { return _format.FormatOptionsResolved; }
            set { throw new NotSupportedException(); }
        }
        #endregion //FormatOptionsResolved

        #region FormatStringResolved
        /// <summary>
        /// Throws the NotSupportedException since this format is readonly
        /// </summary>	
        public string FormatString
        {
            get { return _format.FormatStringResolved; }
            set { throw new NotSupportedException(); }
        }
        #endregion //FormatStringResolved

        #region Indent
        /// <summary>
        /// Throws the NotSupportedException since this format is readonly
        /// </summary>	
        public int Indent
        {
            get { return _format.IndentResolved; }
            set { throw new NotSupportedException(); }
        }
        #endregion //Indent

        #region LeftBorderColorInfo
        /// <summary>
        /// Throws the NotSupportedException since this format is readonly.
        /// </summary>
        public WorkbookColorInfo LeftBorderColorInfo
        {
            get { return _format.LeftBorderColorInfoResolved; }
            set { throw new NotSupportedException(); }
        }
        #endregion //LeftBorderColorInfo

        #region LeftBorderColor
        /// <summary>
        /// Throws the NotSupportedException since this format is readonly.
        /// </summary>
        public System.Drawing.Color LeftBorderColor
        {
            get { return _format.GetColor(this.LeftBorderColorInfo); }
            set { throw new NotSupportedException(); }
        }
        #endregion //LeftBorderColor

        #region LeftBorderStyle
        /// <summary>
        /// Throws the NotSupportedException since this format is readonly.
        /// </summary>
        public CellBorderLineStyle LeftBorderStyle
        {
            get { return _format.LeftBorderStyleResolved; }
            set { throw new NotSupportedException(); }
        }
        #endregion //LeftBorderStyle

        #region HiddenResolved
        /// <summary>
        /// Throws the NotSupportedException since this format is readonly
        /// </summary>
        public ExcelDefaultableBoolean Hidden
        {
            get { return _format.HiddenResolved; }
            set { throw new NotSupportedException(); }
        }
        #endregion //HiddenResolved

        #region LockedResolved
        /// <summary>
        /// Throws the NotSupportedException since this format is readonly
        /// </summary>
        public ExcelDefaultableBoolean Locked
        {
            get { return _format.LockedResolved; }
            set { throw new NotSupportedException(); }
        }
        #endregion //LockedResolved
        
        #region RightBorderColorInfo
        /// <summary>
        /// Throws the NotSupportedException since this format is readonly.
        /// </summary>
        public WorkbookColorInfo RightBorderColorInfo
        {
            get { return _format.RightBorderColorInfoResolved; }
            set { throw new NotSupportedException(); }
        }
        #endregion //RightBorderColorInfo

        #region RightBorderColor
        /// <summary>
        /// Throws the NotSupportedException since this format is readonly.
        /// </summary>
        public System.Drawing.Color RightBorderColor
        {
            get { return _format.GetColor(this.RightBorderColorInfo); }
            set { throw new NotSupportedException(); }
        }
        #endregion //RightBorderColor

        #region RightBorderStyle
        /// <summary>
        /// Throws the NotSupportedException since this format is readonly.
        /// </summary>
        public CellBorderLineStyle RightBorderStyle
        {
            get { return _format.RightBorderStyleResolved; }
            set { throw new NotSupportedException(); }
        }
        #endregion //RightBorderStyle

        #region Rotation
        /// <summary>
        /// Throws the NotSupportedException since this format is readonly.
        /// </summary>
        public int Rotation
        {
            get { return _format.RotationResolved; }
            set { throw new NotSupportedException(); }
        }
        #endregion //Rotation

        #region ShrinkToFitResolved
        /// <summary>
        /// Throws the NotSupportedException since this format is readonly
        /// </summary>
        public ExcelDefaultableBoolean ShrinkToFit
        {
            get { return _format.ShrinkToFitResolved; }
            set { throw new NotSupportedException(); }
        }
        #endregion //ShrinkToFitResolved

        #region Style
        /// <summary>
        /// Throws the NotSupportedException since this format is readonly
        /// </summary>
        public WorkbookStyle Style
        {
            get { return _format.StyleResolved; }
            set { throw new NotSupportedException(); }
        }
        #endregion //Style

        #region TopBorderColorInfo
        /// <summary>
        /// Throws the NotSupportedException since this format is readonly.
        /// </summary>
        public WorkbookColorInfo TopBorderColorInfo
        {
            get { return _format.TopBorderColorInfoResolved; }
            set { throw new NotSupportedException(); }
        }
        #endregion //TopBorderColorInfo

        #region TopBorderColor
        /// <summary>
        /// Throws the NotSupportedException since this format is readonly.
        /// </summary>
        public System.Drawing.Color TopBorderColor
        {
            get { return _format.GetColor(this.TopBorderColorInfo); }
            set { throw new NotSupportedException(); }
        }
        #endregion //TopBorderColor

        #region TopBorderStyle
        /// <summary>
        /// Throws the NotSupportedException since this format is readonly
        /// </summary>
        public CellBorderLineStyle TopBorderStyle
        {
            get { return _format.TopBorderStyleResolved; }
            set { throw new NotSupportedException(); }
        }
        #endregion //TopBorderStyle

        #region VerticalAlignmentResolved
        /// <summary>
        /// Throws the NotSupportedException since this format is readonly
        /// </summary>
        public VerticalCellAlignment VerticalAlignment
        {
            get { return _format.VerticalAlignmentResolved; }
            set { throw new NotSupportedException(); }
        }
        #endregion //VerticalAlignmentResolved

        #region WrapTextResolved
        /// <summary>
        /// Throws the NotSupportedException since this format is readonly
        /// </summary>
        public ExcelDefaultableBoolean WrapText
        {
            get { return _format.WrapTextResolved; }
            set { throw new NotSupportedException(); }
        }
        #endregion //WrapTextResolved

        #endregion //Public	

        #endregion //Properties
    }
}
