/*
 * Supplies read-only IWorkbookFont views over cell formatting; SetFontFormatting and every
 * property setter throw NotSupportedException. WorkbookFontSnapshot copies a format's resolved
 * font values once, at construction, and Create hands back the same snapshot while those values
 * still match. FormattedStringFontResolved and ResolvedWorkbookFont layer one font over another.
 * Each of their getters returns the primary font's value unless it holds the unset marker for that
 * property (Default, null, a negative height or ColorsInternal.Empty), in which case the fallback
 * supplies it. ResolvedWorksheetCellFormatDataFont reads the format's resolved values live on
 * every call, and the Initialize methods re-point an existing instance so one object serves many
 * lookups.
 */
using System;

using Infragistics.Documents.Excel;
using Infragistics.Documents;

namespace Infragistics.Documents.Excel
{
    #region WorkbookFontSnapshot class

    ////<summary>
    ////Provides a read-only stable snapshot of a format's resolved font from a snapshot of the formatting.
    ////</summary>
    ////<remarks>
    ////<p class="note"><b>Note</b>: The <see cref="ResolvedWorkbookFont"/> class can (at least in theory) change dynamically. The
    ////purpose of this class is to provide a stable copy of a workbook's font. The font color is stored as a .NET color instead
    ////of a <see cref="WorkbookColorInfo"/>.</p>
    ////</remarks>
    internal class WorkbookFontSnapshot : IWorkbookFont
    {
        /// <summary>
        /// Copies of the resolved values taken in the constructor; nothing writes them afterward,
        /// so later changes to the source format are not seen through this snapshot.
        /// </summary>
        private ExcelDefaultableBoolean _bold;
        private WorkbookColorInfo _colorInfo;
        private int _height;
        private ExcelDefaultableBoolean _italic;
        private string _name;
        private ExcelDefaultableBoolean _strikeout;
        private FontSuperscriptSubscriptStyle _superSubScript;
        private FontUnderlineStyle _underline;
        /// <summary>
        /// Native color computed once in the constructor from _colorInfo and the source workbook
        /// via ToColor.
        /// </summary>
        private System.Drawing.Color _color;

        internal WorkbookFontSnapshot(WorksheetCellFormatData sourceFormat)
        {
            // Resolve the font
            //
            this._bold = sourceFormat.FontBoldResolved;
            this._colorInfo = sourceFormat.FontColorInfoResolved;
            this._height = sourceFormat.FontHeightResolved;
            this._italic = sourceFormat.FontItalicResolved;
            this._name = sourceFormat.FontNameResolved;
            this._strikeout = sourceFormat.FontStrikeoutResolved;
            this._superSubScript = sourceFormat.FontSuperscriptSubscriptStyleResolved;
            this._underline = sourceFormat.FontUnderlineStyleResolved;
            // Use the resolved color, which can take into account the workbook background color.
            this._color = ToColor(this._colorInfo, sourceFormat.Workbook);
        }

        /// <summary>
        /// Reuses this snapshot when all eight compared values equal the resolved values of data,
        /// and builds a new one otherwise. Getting back the same instance lets a caller detect "no
        /// change" by reference. The native color is not compared on its own, since it is derived
        /// from the compared color info.
        /// </summary>
        internal WorkbookFontSnapshot Create(WorksheetCellFormatData data)
        {
            // Name is a string, so != here compares text rather than references.
            if (this._bold != data.FontBoldResolved ||
                this._colorInfo != data.FontColorInfoResolved ||
                this._height != data.FontHeightResolved ||
                this._italic != data.FontItalicResolved ||
                this._name != data.FontNameResolved ||
                this._strikeout != data.FontStrikeoutResolved ||
                this._superSubScript != data.FontSuperscriptSubscriptStyleResolved ||
                this._underline != data.FontUnderlineStyleResolved)
            {
                return new WorkbookFontSnapshot(data);
            }

            return this;
        }

        // Use the resolved color, which can take into account the workbook background color.
        internal static System.Drawing.Color ToColor(WorkbookColorInfo colorInfo, Workbook workbook)
        {
            // A missing color info maps to ColorsInternal.Empty, the same value
            // FormattedStringFontResolved and ResolvedWorkbookFont treat as an unset color.
            if (colorInfo == null)
                return ColorsInternal.Empty;

            // Resolves the color against the workbook first and then converts it to a
            // System.Drawing.Color with Utilities.ToNative.
            return Utilities.ToNative(colorInfo.GetResolvedColorInternal(workbook, true, true));
        }

        // The IWorkbookFont members
        //
        public void SetFontFormatting(IWorkbookFont source)
        {
            // The snapshot is immutable: this method and every property setter throw
            // NotSupportedException.
            throw new System.NotSupportedException();
        }
        public ExcelDefaultableBoolean Bold
        {
            get { return this._bold; }
            set { throw new System.NotSupportedException(); }
        }
        public WorkbookColorInfo ColorInfo
        {
            get { return this._colorInfo; }
            set { throw new System.NotSupportedException(); }
        }

        public int Height
        {
            get { return this._height; }
            set { throw new System.NotSupportedException(); }
        }

        public ExcelDefaultableBoolean Italic
        {
            get { return this._italic; }
            set { throw new System.NotSupportedException(); }
        }

        public string Name
        {
            get { return this._name; }
            set { throw new System.NotSupportedException(); }
        }

        public ExcelDefaultableBoolean Strikeout
        {
            get { return this._strikeout; }
            set { throw new System.NotSupportedException(); }
        }

        public FontSuperscriptSubscriptStyle SuperscriptSubscriptStyle
        {
            get { return this._superSubScript; }
            set { throw new System.NotSupportedException(); }
        }

        public FontUnderlineStyle UnderlineStyle
        {
            get { return this._underline; }
            set { throw new System.NotSupportedException(); }
        }

        public System.Drawing.Color Color
        {
            get { return this._color; }
            set { throw new System.NotSupportedException(); }
        }

    }

    #endregion WorkbookFontSnapshot class

    #region FormattedStringFontResolved class

    /// <summary>
    /// A reusable class used to help in optimization when resolving formatted string fonts.
    /// </summary>
    internal class FormattedStringFontResolved : IWorkbookFont
    {
        #region Private Variables

        /// <summary>
        /// Cell format that supplies the value for any property the string font leaves unset.
        /// </summary>
        private WorksheetCellFormatData _format;
        /// <summary>
        /// Font of a formatted string run; each getter consults it first. Both fields must be
        /// non-null before any getter is read, because the getters dereference them without checks.
        /// </summary>
        private FormattedStringFont _font;

        #endregion Private Variables 

        #region Constructor

        internal FormattedStringFontResolved(FormattedStringFont font, WorksheetCellFormatData format)
        {
            this._font = font;
            this._format = format;
        }

        #endregion Constructor 

        #region Internal Methods

        /// <summary>
        /// Re-points this instance at another font and format, so one object can be reused instead
        /// of allocating one per run.
        /// </summary>
        internal void Initialize(FormattedStringFont font, WorksheetCellFormatData format)
        {
            this._font = font;
            this._format = format;
        } 
        #endregion Internal Methods
        
        #region IWorkbookFont Members

        public void SetFontFormatting(IWorkbookFont source)
        {
            throw new System.NotSupportedException();
        }

        public ExcelDefaultableBoolean Bold
        {
            get
            {
                ExcelDefaultableBoolean bold = this._font.Bold;

                // Default on the run's font means the run does not set boldness, so the cell
                // format's resolved value is used.
                if (bold == ExcelDefaultableBoolean.Default)
                    bold = this._format.FontBoldResolved;

                return bold;
            }
            set { throw new System.NotSupportedException(); }
        }

        public WorkbookColorInfo ColorInfo
        {
            get 
            {
                WorkbookColorInfo colorInfo = this._font.ColorInfo;

                // A null color info on the run falls back to the format's resolved color info.
                if (colorInfo == null)
                    colorInfo = this._format.FontColorInfoResolved;

                return colorInfo; 
            }
            set { throw new System.NotSupportedException(); }
        }

        public int Height
        {
            get 
            { 
                int height = this._font.Height;

                // A negative height marks the height as unset on the run; zero and positive
                // heights are returned as they are.
                if (height < 0)
                    height = this._format.FontHeightResolved;

                return height; 
            }
            set { throw new System.NotSupportedException(); }
        }

        public ExcelDefaultableBoolean Italic
        {
            get
            {
                ExcelDefaultableBoolean italic = this._font.Italic;

                if (italic == ExcelDefaultableBoolean.Default)
                    italic = this._format.FontItalicResolved;

                return italic;
            }
            set { throw new System.NotSupportedException(); }
        }

        public string Name
        {
            get
            {
                string name = this._font.Name;

                // Only a null name falls back to the format's resolved name.
                if (name == null)
                    name = this._format.FontNameResolved;

                return name;

            }
            set { throw new System.NotSupportedException(); }
        }

        public ExcelDefaultableBoolean Strikeout
        {
            get
            {
                ExcelDefaultableBoolean strikeout = this._font.Strikeout;

                if (strikeout == ExcelDefaultableBoolean.Default)
                    strikeout = this._format.FontStrikeoutResolved;

                return strikeout;

            }
            set { throw new System.NotSupportedException(); }
        }

        public FontSuperscriptSubscriptStyle SuperscriptSubscriptStyle
        {
            get
            {
                FontSuperscriptSubscriptStyle style = this._font.SuperscriptSubscriptStyle;

                if (style == FontSuperscriptSubscriptStyle.Default)
                    style = this._format.FontSuperscriptSubscriptStyleResolved;

                return style;

            }
            set { throw new System.NotSupportedException(); }
        }

        public FontUnderlineStyle UnderlineStyle
        {
            get
            {
                FontUnderlineStyle underline = this._font.UnderlineStyle;

                if (underline == FontUnderlineStyle.Default)
                    underline = this._format.FontUnderlineStyleResolved;

                return underline;

            }
            set { throw new System.NotSupportedException(); }
        }

        public System.Drawing.Color Color
        {
            get
            {
                System.Drawing.Color color = this._font.Color;

                // An Empty run color falls back to the format's resolved color info, resolved
                // against the workbook with GetResolvedColor. This is a different path from
                // WorkbookFontSnapshot.ToColor, and FontColorInfoResolved must be non-null here.
                if (color == ColorsInternal.Empty)
                    color = this._format.FontColorInfoResolved.GetResolvedColor( this._format.Workbook );

                return color;

            }
            set { throw new System.NotSupportedException(); }
        }

        #endregion
    } 

    #endregion FormattedStringFontResolved class

    #region ResolvedWorkbookFont class

    /// <summary>
    /// A reusable class used to help in optimization when resolving custom resolved <see cref="IWorkbookFont"/> instances.
    /// </summary>
    internal class ResolvedWorkbookFont : IWorkbookFont
    {
        #region Private Variables

        /// <summary>
        /// Font consulted whenever _font leaves a property at its unset marker; set only in the
        /// constructor.
        /// </summary>
        private IWorkbookFont _fallback;
        /// <summary>
        /// Primary font; InitializeFont replaces it when the instance is reused.
        /// </summary>
        private IWorkbookFont _font;

        /// <summary>
        /// May be null; only the Name getter uses it, to map the chosen name.
        /// </summary>
        private Workbook _workbook;

        #endregion Private Variables 

        #region Constructor

        /// <summary>
        /// Both fonts must be non-null before any getter is read; workbook may be null.
        /// </summary>
        internal ResolvedWorkbookFont(IWorkbookFont font, IWorkbookFont fallback, Workbook workbook)
        {
            this._font = font;
            this._fallback = fallback;
            this._workbook = workbook;
        }

        #endregion Constructor

        #region Internal Methods

        /// <summary>
        /// Swaps only the primary font; the fallback and workbook stay as they were constructed.
        /// </summary>
        internal void InitializeFont(IWorkbookFont font)
        {
            this._font = font;
        } 

        #endregion Internal Methods

        #region IWorkbookFont Members

        public void SetFontFormatting(IWorkbookFont source)
        {
            throw new System.NotSupportedException();
        }

        public ExcelDefaultableBoolean Bold
        {
            get
            {
                ExcelDefaultableBoolean bold = this._font.Bold;

                // The fallback's value is returned as is, even if it is Default too; the same
                // holds for every getter in this class.
                if (bold == ExcelDefaultableBoolean.Default)
                    bold = this._fallback.Bold;

                return bold;
            }
            set { throw new System.NotSupportedException(); }
        }

        public WorkbookColorInfo ColorInfo
        {
            get
            {
                WorkbookColorInfo colorInfo = this._font.ColorInfo;

                if (colorInfo == null)
                    colorInfo = this._fallback.ColorInfo;

                return colorInfo;
            }
            set { throw new System.NotSupportedException(); }
        }

        public int Height
        {
            get
            {
                int height = this._font.Height;

                // A negative height means unset, as in FormattedStringFontResolved.
                if (height < 0)
                    height = this._fallback.Height;

                return height;
            }
            set { throw new System.NotSupportedException(); }
        }

        public ExcelDefaultableBoolean Italic
        {
            get
            {
                ExcelDefaultableBoolean italic = this._font.Italic;

                if (italic == ExcelDefaultableBoolean.Default)
                    italic = this._fallback.Italic;

                return italic;
            }
            set { throw new System.NotSupportedException(); }
        }

        public string Name
        {
            get
            {
                string name = this._font.Name;

                if (name == null)
                    name = this._fallback.Name;

                // The mapping runs after the fallback is chosen, so it receives whichever name
                // won, which is null if neither font has one.
                if (this._workbook != null)
                    name = this._workbook.GetActualFontName(name);

                return name;
            }
            set { throw new System.NotSupportedException(); }
        }

        public ExcelDefaultableBoolean Strikeout
        {
            get
            {
                ExcelDefaultableBoolean strikeout = this._font.Strikeout;

                if (strikeout == ExcelDefaultableBoolean.Default)
                    strikeout = this._fallback.Strikeout;

                return strikeout;

            }
            set { throw new System.NotSupportedException(); }
        }

        public FontSuperscriptSubscriptStyle SuperscriptSubscriptStyle
        {
            get
            {
                FontSuperscriptSubscriptStyle style = this._font.SuperscriptSubscriptStyle;

                if (style == FontSuperscriptSubscriptStyle.Default)
                    style = this._fallback.SuperscriptSubscriptStyle;

                return style;

            }
            set { throw new System.NotSupportedException(); }
        }

        public FontUnderlineStyle UnderlineStyle
        {
            get
            {
                FontUnderlineStyle underline = this._font.UnderlineStyle;

                if (underline == FontUnderlineStyle.Default)
                    underline = this._fallback.UnderlineStyle;

                return underline;

            }
            set { throw new System.NotSupportedException(); }
        }

        public System.Drawing.Color Color
        {
            get
            {
                System.Drawing.Color color = this._font.Color;

                // An Empty color on the primary font defers to the fallback's Color.
                if (color == ColorsInternal.Empty)
                    color = this._fallback.Color;

                return color;

            }
            set { throw new System.NotSupportedException(); }
        }

        #endregion
    } 

    #endregion ResolvedWorkbookFont class

    #region ResolvedWorksheetCellFormatDataFont class

    /// <summary>
    /// A reusable class used to help in optimization when resolving <see cref="WorksheetCellFormatData"/>.
    /// </summary>
    internal class ResolvedWorksheetCellFormatDataFont : IWorkbookFont
    {
        #region Private Variables

        /// <summary>
        /// Every getter reads this format's resolved values at call time, so unlike
        /// WorkbookFontSnapshot the results follow later changes to the format.
        /// </summary>
        private WorksheetCellFormatData _format;

        #endregion Private Variables 

        #region Constructor

        /// <summary>
        /// Routes through Initialize so construction and reuse set the same state.
        /// </summary>
        internal ResolvedWorksheetCellFormatDataFont(WorksheetCellFormatData format)
        {
            this.Initialize(format);
        }

        #endregion Constructor 

        #region Internal Methods

        /// <summary>
        /// Re-points the instance at another format; no values are cached, so nothing else needs
        /// resetting.
        /// </summary>
        internal void Initialize(WorksheetCellFormatData format)
        {
            this._format = format;
        } 

        #endregion Internal Methods

        #region IWorkbookFont Members

        public void SetFontFormatting(IWorkbookFont source)
        {
            throw new System.NotSupportedException();
        }

        public ExcelDefaultableBoolean Bold
        {
            get { return this._format.FontBoldResolved; }
            set { throw new System.NotSupportedException(); }
        }

        public WorkbookColorInfo ColorInfo
        {
            get { return this._format.FontColorInfoResolved; }
            set { throw new System.NotSupportedException(); }
        }

        public int Height
        {
            get { return this._format.FontHeightResolved; }
            set { throw new System.NotSupportedException(); }
        }

        public ExcelDefaultableBoolean Italic
        {
            get { return this._format.FontItalicResolved; }
            set { throw new System.NotSupportedException(); }
        }

        public string Name
        {
            get { return this._format.FontNameResolved; }
            set { throw new System.NotSupportedException(); }
        }

        public ExcelDefaultableBoolean Strikeout
        {
            get { return this._format.FontStrikeoutResolved; }
            set { throw new System.NotSupportedException(); }
        }

        public FontSuperscriptSubscriptStyle SuperscriptSubscriptStyle
        {
            get { return this._format.FontSuperscriptSubscriptStyleResolved; }
            set { throw new System.NotSupportedException(); }
        }

        public FontUnderlineStyle UnderlineStyle
        {
            get { return this._format.FontUnderlineStyleResolved; }
            set { throw new System.NotSupportedException(); }
        }

        public System.Drawing.Color Color
        {
            // Resolves the color info against the format's workbook on each read;
            // FontColorInfoResolved must not be null.
            get { return this._format.FontColorInfoResolved.GetResolvedColor(this._format.Workbook); }
            set { throw new System.NotSupportedException(); }
        }

        #endregion
    } 

    #endregion ResolvedWorksheetCellFormatDataFont class
}
