/*
 * Measures worksheet cell text and default row heights with a WPF TextFormatter, using text run
 * properties that WpfTextUtilities builds from a cell format and that are cached per format.
 * Measured sizes and underline heights are multiplied by the screen DPI divided by 96. Font
 * heights can also be scaled by a fixed factor set at construction.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Media.TextFormatting;
using Infragistics.Reveal.Controls;
using System.Linq;

namespace Infragistics.Reveal.Documents.Excel
{
    internal class WpfTextMetricsProvider : TextMetricsProviderBase
    {
        #region Fields

        /// <summary>
        /// Filled lazily by GetTextRunProperties and never cleared here, so each distinct format is
        /// converted once for the provider's lifetime.
        /// </summary>
        private Dictionary<WorksheetCellFormatData, IGTextRunProperties> _cachedRunProps;

        /// <summary>
        /// The X-Scale of the DPI we are working with, divided by 96 for easy calculations later.
        /// </summary>
        private readonly double DpiX;
        /// <summary>
        /// The Y-Scale of the DPI we are working with, divided by 96 for easy calculations later.
        /// </summary>
        private readonly double DpiY;
        private readonly bool _isDisplayProvider;
        private readonly TextFormatter Formatter;
        #endregion

        #region C-TOR

        internal WpfTextMetricsProvider(Workbook workbook, bool isForDisplay, TextFormatter formatter, double fontScaleFactor = 1.0)
            : base(workbook)
        {
            this.Formatter = formatter;
            _isDisplayProvider = isForDisplay;
            _cachedRunProps = new Dictionary<WorksheetCellFormatData, IGTextRunProperties>();
            this._fontScaleFactor = fontScaleFactor;
            // cache the DPI line and divide by 96 for easier math later
            this.DpiX = Workbook.GetScreenDpi(workbook, false) / 96;
            // At 144 DPI the factor is 1.5; at 96 DPI it is 1, which leaves sizes unchanged.
            this.DpiY = Workbook.GetScreenDpi(workbook, true) / 96;
        }

        #endregion

        #region Overrides

        /// <summary>
        /// Height is the family's line spacing, a ratio of the em size, times the em size, scaled
        /// by DpiY. A spacing of 1.2 at 15 pixels gives 18, or 27 at a factor of 1.5.
        /// </summary>
        public override double GetDefaultRowHeight(WorksheetCellFormatData format)
        {
            var textRunProps = this.GetTextRunProperties(format);
            var lineSpacing = textRunProps.Typeface.FontFamily.LineSpacing;
            var cellHeight = lineSpacing * textRunProps.FontRenderingEmSize;

            return cellHeight*DpiY;
        }
        public override bool IsDisplayProvider
        {
            get { return this._isDisplayProvider; }
        }
        #endregion

        #region Methods

        private readonly double _fontScaleFactor;

        public override System.Windows.Size MeasureText(WorksheetCellFormatData format, string text, Size? proposedSize = null, bool scaleForDpi = true, bool forceSingleLine = false)
        {
            IGTextRunProperties runProps = this.GetTextRunProperties(format);
            StringTextSource textSource = new StringTextSource(text, 0, text.Length, runProps);
            // Text wraps only when a size is proposed, the format wraps text and a single line is not
            // forced; otherwise it is measured as one line.
            TextWrapping wrapping = !forceSingleLine && proposedSize.HasValue && format.ComputedWrapText ? TextWrapping.Wrap : TextWrapping.NoWrap;

            IGTextParagraphProperties paraProps = new IGTextParagraphProperties(
                FlowDirection.LeftToRight,
                runProps,
                wrapping: wrapping,
                textAlignment: IGTextAlignment.Left);

            // When no size is given, or the width is Int32.MaxValue or more, 0 is passed as the
            // width to MultilineFormattedText.
            double proposedWidth = proposedSize != null && proposedSize.Value.Width < Int32.MaxValue
                ? proposedSize.Value.Width
                : 0;
            MultilineFormattedText wpfText = new MultilineFormattedText(textSource,
                runProps, paraProps, proposedWidth, textSource.Length, this.Formatter);

            var width = wpfText.WidthIncludingTrailingWhitespace;
            var height = wpfText.Height;
            // The width includes trailing whitespace, so text padded with spaces keeps its full
            // extent.
            var ret = new Size(width * DpiX, height * DpiY);

            // account for underline height
            if (TextMetricsProviderBase.ShouldAddUnderlineHeight(format.FontUnderlineStyleResolved))
            {
                // Added in the same DpiY-scaled units as the text height.
                ret.Height += this.GetUnderlineHeight(runProps, DpiY);
            }

            // When requested, base-class scaling is applied on top of the DpiX and DpiY factors.
            if (scaleForDpi)
                this.ScaleForDpi(ref ret);

            return ret;
        }
        public override double GetUnderlineHeight(WorksheetCellFormatData format)
        {
            IGTextRunProperties runProps = this.GetTextRunProperties(format);
            return GetUnderlineHeight(runProps, DpiY);
        }
        /// <summary>
        /// The underline thickness is the typeface's thickness ratio times the em size, raised to
        /// at least 1, then multiplied by the DPI factor and rounded away from zero; three times
        /// that is returned. A thickness of 0.7 becomes 1, then 1.5 at a factor of 1.5, which
        /// rounds to 2 and gives 6.
        /// </summary>
        internal static double GetUnderlineHeight(IGTextRunProperties props, double dpiYFactor)
        {
            var typeface = props.Typeface;
            var underlineThickness = Math.Max(1, typeface.UnderlineThickness * props.FontRenderingEmSize);
            var underlineHeight = (MathUtilities.MidpointRoundingAwayFromZero(underlineThickness * dpiYFactor));
            double lineHeightAdjustment = underlineHeight * 3;
            return lineHeightAdjustment;
        }
        private IGTextRunProperties GetTextRunProperties(WorksheetCellFormatData format)
        {
            IGTextRunProperties props = null;
            if (!this._cachedRunProps.TryGetValue(format, out props))
            {
                // With a factor of 1 the resolved twips height is used as is; otherwise, for
                // example, 220 twips at 1.25 gives 275.
                int fontHeight = _fontScaleFactor == 1.0
                    ? format.FontHeightResolved
                    : (int)MathUtilities.MidpointRoundingAwayFromZero(format.FontHeightResolved * _fontScaleFactor);
                // The run properties carry no foreground brush and let the typeface decide the
                // underline thickness; the measuring methods above use them.
                this._cachedRunProps[format] = props =
              WpfTextUtilities.CreateTextRunProperties(
                  format.FontNameResolved,
                  fontHeight,
                  format.FontItalicResolved == ExcelDefaultableBoolean.True,
                  format.FontBoldResolved == ExcelDefaultableBoolean.True,
                  format.FontStrikeoutResolved == ExcelDefaultableBoolean.True,
                  format.FontSuperscriptSubscriptStyleResolved, null, format.FontUnderlineStyleResolved, null, false);
            }
            return props;
        }
        #endregion
    }

}
