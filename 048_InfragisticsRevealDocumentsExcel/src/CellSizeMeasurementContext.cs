/*
 * Measures cell text to find auto-fit column widths and row heights, keeping per-format caches so
 * that repeated measurements skip the metrics provider. Unwrapped widths are cached by format and
 * then by text in a two-level LFU cache. Wrapped text is measured against the current row height
 * to find a width at which it fits that height. Row heights come from measuring the text at the
 * column width, rounding to a whole number of single-line heights and multiplying by the format's
 * default row height, then converting to twips through the workbook.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using Infragistics.Reveal.Collections;

namespace Infragistics.Reveal.Documents.Excel {
	/// <summary>
	/// Represents a class to provide information about the size of the cell.
	/// </summary>
    internal class CellSizeMeasurementContext {
		/// <summary>
		/// Added once per line break to unwrapped widths; a quarter of it (2 px) is the step used
		/// when searching widths for wrapped text.
		/// </summary>
		private const int CELL_PADDING_IN_PIXELS = 8;
		private const char CHAR_CR = '\r';
		private const char CHAR_LF = '\n';
		/// <summary>
		/// Height in pixels returned when measuring a row height throws.
		/// </summary>
		private const double MIN_ROW_HEIGHT = 20d;
		/// <summary>
		/// A single digit is measured to get the height of one text line for a format.
		/// </summary>
		private const string NUMBER_0 = "0";

		private readonly Dictionary<WorksheetCellFormatData, double> _defaultRowHeightsForFont;
		private readonly TextMetricsProviderBase _metricsProvider;
		private readonly Dictionary<WorksheetCellFormatData, Size> _singleLineSizesByFont;
		private readonly Workbook _workbook;
		/// <summary>
		/// The outer cache is created with 20 formats and each inner cache with 500 strings.
		/// </summary>
		private readonly LfuCache<WorksheetCellFormatData, LfuCache<string, double>> _wrappedTexts;

		public CellSizeMeasurementContext(Workbook workbook, TextMetricsProviderBase metricsProvider) {
			_defaultRowHeightsForFont = new Dictionary<WorksheetCellFormatData, double>();
			_singleLineSizesByFont = new Dictionary<WorksheetCellFormatData, Size>();
			_wrappedTexts = new LfuCache<WorksheetCellFormatData, LfuCache<string, double>>(20);
			_workbook = workbook;
			_metricsProvider = metricsProvider;
		}

		public double GetAutoFitWidth( WorksheetCellFormatData format, string cellText, int rowHeightInTwips, int columnWidthInPixels ) {
			bool wrapText = format.ComputedWrapText;
			var crlfs = GetCrlfCount(cellText);
			if (wrapText)
                return this.MeasureWrappedText(format, cellText, rowHeightInTwips, Math.Max(columnWidthInPixels, 1), crlfs);

            // A cached width of 0.0 counts as a miss, so empty-width text is measured again on
            // every call.
            var texts = _wrappedTexts[format];
            double width = texts != null ? texts[cellText] : 0.0;
			if (width == 0.0) {
				width = this._metricsProvider.MeasureText(format, cellText, null, true, crlfs > 0).Width;
				if (texts == null) {
					texts = new LfuCache<string, double>(500);
					this._wrappedTexts.Add(format, texts);
				}
				texts.Add(cellText, width);
			}

			// For example, text with two line breaks gains 16 pixels.
			if (crlfs > 0)
				width += crlfs * CELL_PADDING_IN_PIXELS;

			return width;
        }

		/// <summary>
		/// The pixel height is cached per format, but the conversion to twips is redone on each
		/// call and truncated.
		/// </summary>
		public int GetDefaultRowHeightInTwips(WorksheetCellFormatData format) {
			double defaultHeightInPixels;
			if (!this._defaultRowHeightsForFont.TryGetValue( format, out defaultHeightInPixels )) {
				defaultHeightInPixels = _metricsProvider.GetDefaultRowHeight( format );
				this._defaultRowHeightsForFont.Add( format, defaultHeightInPixels );
			}

			double defaultHeightInTwips = Workbook.ConvertPixelsToTwips( this._workbook, defaultHeightInPixels );
			return (int)defaultHeightInTwips;
		}

		/// <summary>
		/// Returns the computed height of the cell in twips
		/// </summary>
		public int GetHeightInTwips(WorksheetCellFormatData format, string cellText, int columnWidth) {
			double heightInPixels = GetHeightInPixels(format, cellText, columnWidth);
			double heightInTwips = Workbook.ConvertPixelsToTwips(this._workbook, heightInPixels);
			// Rounded up, so a fractional twip never makes the row shorter than the measured text.
			return (int)Math.Ceiling(heightInTwips);
		}



		/// <summary>
		/// Counts each CR, plus each LF not directly after a CR, so CRLF counts once: "a\r\nb\nc"
		/// gives 2 and "\r\r" gives 2.
		/// </summary>
		private static int GetCrlfCount(string text) {
			int crlfs = 0;
			int index = -1;
			while ((index = text.IndexOf(CHAR_CR, index + 1)) >= 0)
				crlfs++;

			index = -1;
			while ((index = text.IndexOf(CHAR_LF, index + 1)) >= 0) {
				if (index != 0 && text[index - 1] == CHAR_CR)
					continue;
				crlfs++;
			}

			return crlfs;
		}

		private double GetHeightInPixels( WorksheetCellFormatData format, string cellText, int columnWidth ) {
			try {
				double height = this.MeasureRowHeight(format, cellText, columnWidth);
                return height;
			} catch ( Exception ) {
				return MIN_ROW_HEIGHT;
			}
		}

		private Size GetSingleLineSize(WorksheetCellFormatData format) {
			Size singleLineSize;
			if (!_singleLineSizesByFont.TryGetValue(format, out singleLineSize)) {
				singleLineSize = _metricsProvider.MeasureText(format, NUMBER_0);
				_singleLineSizesByFont.Add(format, singleLineSize);
			}
			return singleLineSize;
		}

		private double MeasureRowHeight( WorksheetCellFormatData format, string text, int width ) {
			// calculate the height based on the width
			double defaultHeight;
			if ( !_defaultRowHeightsForFont.TryGetValue(format, out defaultHeight) ) {
				defaultHeight = _metricsProvider.GetDefaultRowHeight(format);
				_defaultRowHeightsForFont.Add(format, defaultHeight);
			}
			Size singleLineSize = GetSingleLineSize(format);

			Size textSize = _metricsProvider.MeasureText( format, text, new Size( width, Int32.MaxValue ) );
			// For example, text 45 px tall with a 15 px line height rounds to 3 lines, giving
			// three times the default row height.
			double rowHeight = RoundToIntegralLineRowHeight( textSize.Height, singleLineSize.Height, defaultHeight );
			return rowHeight;
		}

		/// <summary>
		/// Returns the text width measured at the column width when the text already fits the row
		/// height, or when it has more explicit lines than the row holds; otherwise it returns a
		/// narrower fitting width.
		/// </summary>
		private double MeasureWrappedText( WorksheetCellFormatData format, string text, int rowHeightInTwips, int columnWidthInPixels, int crlfCount ) {
			double rowHeight = Workbook.ConvertTwipsToPixels(this._workbook, rowHeightInTwips, true, false);
			int width = columnWidthInPixels;
			Size size = new Size(width, (int)(rowHeight + 0.5));
			double singleLineHeight = GetSingleLineSize(format).Height;
			// May be fractional; a 60 px row with 15 px lines gives 4.
			double lineCount = rowHeight / singleLineHeight;
			Size textSize = _metricsProvider.MeasureText(format, text, size);
			double textLineCount = textSize.Height / singleLineHeight;

			if (textSize.Height > rowHeight) {
				// With no explicit breaks, the single-line width is split across the row's lines
				// and then grown 2 px at a time until the height fits. For example, 300 px of text
				// in a 3-line row starts at 100 px. If the row holds one line or less, the full
				// single-line width is returned.
				if (crlfCount == 0) {
					size.Width = Int32.MaxValue;
					textSize = _metricsProvider.MeasureText(format, text, size);

					if (lineCount > 1) {

						width = (int)Math.Ceiling(textSize.Width / ((float)lineCount));

						do {
							size.Width = width;
							textSize = _metricsProvider.MeasureText(format, text, size);
							width += CELL_PADDING_IN_PIXELS / 4;
						} while (textSize.Height > rowHeight);
					}
				} else {
					float crlfLineCount = crlfCount + 1;

					// If the explicit lines exactly fill the row, the unconstrained single-line
					// width is the result.
					if (!(crlfLineCount > lineCount)) {
						size.Width = Int32.MaxValue;
						textSize = _metricsProvider.MeasureText(format, text, size);

						if (crlfLineCount != lineCount) {
							int minWidth = columnWidthInPixels;
							int maxWith = (int)MathUtilities.MidpointRoundingAwayFromZero(textSize.Width);
							textLineCount = textSize.Height / singleLineHeight;
							// Binary search between the column width and the unconstrained width;
							// narrower widths wrap into more lines, so too few lines moves the
							// upper bound down and too many moves the lower bound up.
							while (minWidth <= maxWith) {
								width = minWidth + ((maxWith - minWidth) / 2);
								size.Width = width;
								textSize = _metricsProvider.MeasureText(format, text, size);
								textLineCount = textSize.Height / singleLineHeight;

								if (textLineCount < lineCount)
									maxWith = width - 1;
								else if (textLineCount > lineCount)
									minWidth = width + 1;
								else
									break;
							}

							// if we have crlfs in this cell, check one more pixel down to make sure we are as efficient as possible
							for (int x = (int)MathUtilities.MidpointRoundingAwayFromZero(textSize.Width) - 1; x > minWidth; x -= CELL_PADDING_IN_PIXELS / 4) {
								// Each narrower trial that keeps the same line count replaces
								// textSize, and the scan stops at the first width that changes the
								// count.
								size.Width = x;
								Size test = _metricsProvider.MeasureText(format, text, size);
								textLineCount = test.Height / singleLineHeight;
								if (textLineCount != lineCount) break;
								textSize = test;
							}
						}
					}
				}
			}

			return textSize.Width;
		}

		/// <summary>
		/// For example, 47 / 15 ≈ 3.13 rounds to 3 lines, and with a 20 px single-line row height
		/// the result is 60.
		/// </summary>
		private static double RoundToIntegralLineRowHeight( double textHeight, double singleLineHeight, double singleLineRowHeight ) {
			return Math.Round( textHeight / singleLineHeight ) * singleLineRowHeight;
		}
	}
}
