/*
 * Provides the WinForms drawing resources and text measurements that the shared spreadsheet
 * rendering code asks for. Fonts, brushes, a reference Graphics and text metrics providers are
 * kept in the base class's resource cache, keyed either by format, by color or by private marker
 * objects. Text is measured in one of two ways: as parsed formatted markup, or as a plain GDI
 * string when the format needs no rich rendering. Measurements are taken in zoomed pixels and then
 * divided by the zoom, so callers receive unzoomed sizes. Header fonts and scale-to-fit fonts are
 * rebuilt when the zoom or point size they were made for changes.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Controls;
using Infragistics.Controls.Grids.Core;
using Infragistics.Documents.Excel;
using Infragistics.Win.FormattedLinkLabel;
using Infragistics.Win.UltraWinSpreadsheet.UIElements;

namespace Infragistics.Win.UltraWinSpreadsheet
{
	internal class WfSpreadsheetRenderCache : SpreadsheetRenderCache
	{
		/// <summary>
		/// The owning control supplies the workbook, string measurement and the colors used by this
		/// cache.
		/// </summary>
		internal readonly UltraSpreadsheet Control;

		// these help us avoid the resource lookup when scaling the header fonts since its a constant
		// value for the life of the control
		//
		private static readonly object ScaleHeaderFontKey = new object();
		/// <summary>
		/// Zoom level of the header font currently cached under ScaleHeaderFontKey. A different
		/// zoom causes that font to be released and rebuilt.
		/// </summary>
		private double _scaledHeaderFontZoom;

		// what we do here is essentially cache the fonts used for the scaletofit and we only allow one set
		// per zoom level so once someone changes the zoom we get rid of them and create another new set.
		//
		private static readonly object ScaleToFitFontKey = new object();

		// key for the unscaled metrics provider used only to get underline heights
		//
		private static readonly object UnderlineMetricsProviderKey = new object();

		#region Construction

		internal WfSpreadsheetRenderCache( UltraSpreadsheet control )
			: base( true )
		{
			this.Control = control;
		} 

		#endregion // Construction

		#region Base class overrides

		#region Workbook

		public override Workbook Workbook
		{
			get
			{
				// The workbook is read from the control on every access, so a workbook swapped on
				// the control is seen at once.
				return this.Control.Workbook;
			}
		}

		#endregion // Workbook
		#region Cache/ReleaseResources

		#region ClearOverride

		/// <summary>
		/// Intentionally empty; this class has no state of its own to clear.
		/// </summary>
		protected override void ClearOverride()
		{
		} 

		#endregion // ClearOverride

		#endregion // Cache/ReleaseResources
		#region CalculateHeaderTextHeight

		protected override double CalculateHeaderTextHeight( IWorkbookFont font, double zoomLevel, string text )
		{
			return this.GetHeaderTextSize( font, zoomLevel, text ).Height;
		} 

		#endregion // CalculateHeaderTextHeight
		#region CalculateHeaderTextWidth

		protected override double CalculateHeaderTextWidth( IWorkbookFont font, double zoomLevel, string text )
		{
			return this.GetHeaderTextSize( font, zoomLevel, text ).Width;
		}

		public override double CalculateHeaderTextWidth(SpreadsheetScrollRegion scrollRegion, string text)
		{
			return this.GetHeaderTextSize(scrollRegion, text).Width;
		}

		#endregion // CalculateHeaderTextWidth

		#endregion // Base class overrides
		#region Interface methods

		#region CreateSpreadsheetText

		public override SpreadsheetText CreateSpreadsheetText(
			FormattedString fs,
			WorksheetCellFormatData format,
			double availableWidth,
			IGTextAlignment textAlignment,
			bool wrapText,
			bool isVisitedHyperlink,
			double zoomFactor,
			Color foreground)
		{
			// The formatted string is parsed into markup first, then measured by the shared
			// private overload.
			ParsedFormattedTextValue ftv = CreateParsedFormattedText( fs, format, textAlignment, isVisitedHyperlink, zoomFactor, wrapText );

			return this.CreateSpreadsheetText(format, availableWidth, wrapText, zoomFactor, ftv);
		}
		private SpreadsheetText CreateSpreadsheetText(WorksheetCellFormatData format, double availableWidth, bool wrapText, double zoomFactor, ParsedFormattedTextValue ftv)
		{
			var ssheet = this.Control;

			Font font = this.GetWinFormsTextMetricsProviderFont(format);
			// The reference Graphics is created once and cached under a null key. The plain-string
			// overload below reads the same entry.
			Graphics g = this.GetCachedResource<Graphics>(true, null) ?? this.CacheResource<Graphics>(true, DrawUtility.CreateReferenceGraphicsNoWarn(this.Control), null);
			AppearanceData appData = new AppearanceData();
			// The wrap width is in zoomed pixels, floored: an available width of 80 at zoom 1.5
			// gives 120. The wrap flag is passed as a DefaultableBoolean.
			Size textSize = ftv.CalcSize(g, font, ref appData, (int)Math.Floor(availableWidth * zoomFactor), (wrapText) ? DefaultableBoolean.True : DefaultableBoolean.False, DrawUtility.GetGdiDrawStringFlags(ssheet) | GdiDrawStringFlags.SingleLineLeftAlign, false);

			// Looking at the results in the old display code vs. the cell editor it 
			// looks like we are off by 4 in the width.
			int adjustPixels = 4;
			// Example: a measured 124 x 30 at zoom 1.5 becomes ceiling((124 - 4) / 1.5) = 80 wide
			// and ceiling(30 / 1.5) = 20 high.
			textSize = new Size((int)Math.Ceiling((textSize.Width - adjustPixels) / zoomFactor), (int)Math.Ceiling(textSize.Height / zoomFactor));

			return new WfSpreadsheetText(textSize, format, ftv);
		}

		#endregion // CreateSpreadsheetText

		#region CreateFormattedText

		internal ParsedFormattedTextValue CreateParsedFormattedText(FormattedText ft, bool isVisitedHyperlink, double zoomFactor, bool wrapText)
		{
			IGFormattedTextDocument document = Infragistics.Controls.Grids.Core.SpreadsheetUtilities.CreateFormattedTextDocument( ft, isVisitedHyperlink );
			// All three public builders first make an IGFormattedTextDocument and then go through
			// the same markup-and-parse step.
			return this.CreateParsedFormattedText( zoomFactor, document, wrapText );
		}

		internal ParsedFormattedTextValue CreateParsedFormattedText(
			FormattedString fs,
			WorksheetCellFormatData format,
			IGTextAlignment textAlignment,
			bool isVisitedHyperlink,
			double zoomFactor,
			bool wrapText)
		{
			IGFormattedTextDocument document = Infragistics.Controls.Grids.Core.SpreadsheetUtilities.CreateFormattedTextDocument( fs, textAlignment, format, isVisitedHyperlink );
			return this.CreateParsedFormattedText( zoomFactor, document, wrapText );
		}

		internal ParsedFormattedTextValue CreateParsedFormattedText(
			string value,
			WorksheetCellFormatData format,
			IGTextAlignment textAlignment,
			bool isVisitedHyperlink,
			double zoomFactor,
			bool wrapText)
		{
			IGFormattedTextDocument document = Infragistics.Controls.Grids.Core.SpreadsheetUtilities.CreateFormattedTextDocument( value, this.Control.Workbook, textAlignment, format, isVisitedHyperlink );
			return this.CreateParsedFormattedText( zoomFactor, document, wrapText );
		}

		private ParsedFormattedTextValue CreateParsedFormattedText(double zoomFactor, IGFormattedTextDocument igFormattedTextDocument, bool wrapText)
		{
			// The document is turned into markup text at the given zoom and wrap setting, then
			// parsed. Only the parsed value is returned; the error output is dropped.
			string text = SpreadsheetUtilities.CreateFormattedText( igFormattedTextDocument, this.Control.Workbook, zoomFactor, wrapText );
			Exception error;
			ParsedFormattedTextValue ftv = ParsedFormattedTextValue.ParseFormattedText( text, out error );
			return ftv;
		}

		#endregion // CreateFormattedText

		#region CreateSpreadsheetText

		public override SpreadsheetText CreateSpreadsheetText(
			IGFormattedTextDocument text,
			WorksheetCellFormatData format,
			double availableWidth,
			IGTextAlignment textAlignment,
			bool wrapText,
			bool isVisitedHyperlink,
			double zoomFactor,
            Color foreground )
		{
			// The document is already built, so only the markup-and-parse step and the measurement
			// are needed.
			ParsedFormattedTextValue ftv = this.CreateParsedFormattedText( zoomFactor, text, wrapText );

			return this.CreateSpreadsheetText( format, availableWidth, wrapText, zoomFactor, ftv );
		}

		#endregion // CreateSpreadsheetText
		#region CreateSpreadsheetText

		public override SpreadsheetText CreateSpreadsheetText(
			string text,
			WorksheetCellFormatData format,
			double availableWidth,
			IGTextAlignment textAlignment,
			bool wrapText,
			bool isVisitedHyperlink,
			double zoomFactor,
            Color foreground )
		{
			// Plain strings whose format needs super/subscript, justified or distributed
			// alignment, or a double underline are measured as formatted text, so the result
			// matches how they are drawn.
			if (ShouldUseFormattedTextForStringValue(format))
			{
				ParsedFormattedTextValue ftv = this.CreateParsedFormattedText(
					text,
					format,
					textAlignment,
					isVisitedHyperlink, zoomFactor, wrapText);

				return this.CreateSpreadsheetText(format, availableWidth, wrapText, zoomFactor, ftv); 
			}

			// This reads and fills the same null-keyed Graphics entry that the formatted path
			// uses.
			Graphics g = this.GetCachedResource<Graphics>(true, null);
			if (g == null)
			{
				g = DrawUtility.CreateReferenceGraphicsNoWarn(this.Control);
				this.CacheResource<Graphics>(true, g, null);
			}

			Font font = this.GetWinFormsTextMetricsProviderFont(format);
			// Both the width and the height are divided by the zoom below.
			var textSize = this.Control.MeasureStringF(g, text, font, (int)Math.Floor(availableWidth), null, GdiDrawStringFlags.SingleLineLeftAlign, null);
			textSize.Width /= (float)this.ZoomFactor;
			textSize.Height /= (float)this.ZoomFactor;
			return new WfSpreadsheetText( Size.Ceiling( textSize ), format, text);
		}

		#endregion // CreateSpreadsheetText

		#region CreateTextMetricsProvider

		public override TextMetricsProviderBase CreateDisplayTextMetricsProvider(double scaleFactor)
		{
			// A new scaled provider is returned on every call, and this method does not cache it.
			return new WinFormsTextMetricsProvider( this.Control.Implementation.Workbook, true, (float)scaleFactor );
		}

		#endregion // CreateTextMetricsProvider

		#region GetAppearances

		/// <summary>
		/// Each check uses the resolved or computed format values, so inherited styles count too.
		/// Any one match returns true; otherwise the result is false.
		/// </summary>
		internal static bool ShouldUseFormattedTextForStringValue(WorksheetCellFormatData format)
		{
			// check if one of the System string values actually needs to be rendered as formatted text
			FontSuperscriptSubscriptStyle superscript = format.FontSuperscriptSubscriptStyleResolved;
			if (superscript == FontSuperscriptSubscriptStyle.Superscript ||
				superscript == FontSuperscriptSubscriptStyle.Subscript)
				return true;

			HorizontalCellAlignment alignment = format.AlignmentResolved;
			if (alignment == HorizontalCellAlignment.Justify ||
				alignment == HorizontalCellAlignment.Distributed)
				return true;

			VerticalCellAlignment va = format.ComputedVerticalAlignment;
			if (va == VerticalCellAlignment.Justify ||
				va == VerticalCellAlignment.Distributed)
				return true;

			if (format.FontUnderlineStyleResolved == FontUnderlineStyle.Double)
				return true;

			return false;
		}

		#endregion // GetAppearances

		#region GetBrush

		internal SolidBrush GetBrush( Color color )
		{
			// One brush is kept per color. The first request for a color creates it and later
			// requests reuse it.
			return this.GetCachedResource<SolidBrush>( true, color ) ??
				this.CacheResource<SolidBrush>( true, new SolidBrush( color ), color );
		}

		#endregion // GetBrush


		#region GetHeaderTextSize

		internal Size GetHeaderTextSize( SpreadsheetScrollRegion scrollRegion, string text )
		{
			// The scroll region supplies both the header font and its zoom.
			return this.GetHeaderTextSize( scrollRegion.HeaderFont, scrollRegion.ZoomLevel, text );
		}

		internal Size GetHeaderTextSize( IWorkbookFont headerFont, double zoomLevel, string text )
		{
			float zoom = ( float )zoomLevel;
			Font used = this.GetScaledHeaderFont( headerFont, zoom );
			Graphics g = DrawUtility.GetCachedGraphics( this.Control );
			try
			{
				// A width of 0 is passed, so header text is measured on a single line with no
				// width limit.
				SizeF actual = this.Control.MeasureStringF( g, text, used, 0, null, GdiDrawStringFlags.SingleLineLeftAlign, null );

				if ( zoom != 1.0f )
				{
					// Dividing by the zoom gives unzoomed units. For example, 45 x 18 measured at
					// zoom 1.5 becomes 30 x 12.
					actual.Width = actual.Width / zoom;
					actual.Height = actual.Height / zoom;
				}

				return Size.Ceiling( actual );
			}
			finally
			{
				// The shared Graphics is released in finally so that it is returned even if
				// measuring throws.
				DrawUtility.ReleaseCachedGraphics( g );
			}
		}
		#endregion // GetHeaderTextSize

		#region GetScaledFont

		internal Font GetScaledFont( WorksheetCellFormatData format, double zoomLevel )
		{
			// The cache key is the format object itself.
			Font value = this.GetCachedResource<Font>( true, format );
			if ( value == null )
			{
				// FontHeightResolved is in twentieths of a point. Example: 220 / 20 = 11 points,
				// times zoom 1.5, is 16.5 points.
				float scaledPoints = ( ( format.FontHeightResolved / 20f ) * ( float )zoomLevel );
				value = this.CreateScaledFont( format, scaledPoints );

				this.CacheResource<Font>( true, value, format );
			}

			return value;
		} 

		#endregion // GetScaledFont

		#region GetScaledToFitFont

		internal Font GetScaledToFitFont( WorksheetCellFormatData format, double zoomLevel )
		{
			// A single ScaledFontCache holds every scale-to-fit font, created on first use under
			// its marker key.
			ScaledFontCache cache = this.GetCachedResource<ScaledFontCache>( true, ScaleToFitFontKey );

			if ( cache == null )
			{
				cache = new ScaledFontCache();
				this.CacheResource<ScaledFontCache>( true, cache, ScaleToFitFontKey );
			}

			float scaledPoints = ( ( format.FontHeightResolved / 20f ) * ( float )zoomLevel );

			// cut the font height down to the nearest whole number - this is needed since the point
			// to pixel calculation for some number maybe off because the font size got to scaled so
			// it rounded down and we get a slight truncation then compared to the dynamic value.
			scaledPoints = Math.Max( 1, ( float )(int)( scaledPoints - .5f ) );

			// The key pairs the format with the whole-number size, so the same format at different
			// fitted sizes gets separate fonts.
			var key = Tuple.Create<WorksheetCellFormatData, float>( format, scaledPoints );
			Font value;
			if ( !cache.Fonts.TryGetValue( key, out value ) )
			{
				value = this.CreateScaledFont( format, scaledPoints );
				cache.Fonts[key] = value;
			}

			return value;
		}

		/// <summary>
		/// Disposing the holder disposes every font it has collected.
		/// </summary>
		private class ScaledFontCache : IDisposable
		{
			internal readonly Dictionary<Tuple<WorksheetCellFormatData, float>, Font> Fonts = new Dictionary<Tuple<WorksheetCellFormatData, float>, Font>();

			public void Dispose()
			{
				foreach (var pair in this.Fonts)
					pair.Value.Dispose();
			}
		} 

		#endregion // GetScaledToFitFont
		#region CreateScaledFont

		internal Font CreateScaledFont( WorksheetCellFormatData format, float points )
		{
			FontUnderlineStyle underline = FontUnderlineStyle.None;
			// Only Single and Double underline carry over. Every other resolved underline style
			// produces a font with no underline.
			switch (format.FontUnderlineStyleResolved)
			{
				case FontUnderlineStyle.Single:
					underline = FontUnderlineStyle.Single;
					break;
				case FontUnderlineStyle.Double:
					underline = FontUnderlineStyle.Double;
					break;
			}

			var ret = Infragistics.Documents.Excel.Utilities.CreateFont(
				format.FontNameResolved,
				points,
				format.FontBoldResolved,
				format.FontItalicResolved,
				format.FontStrikeoutResolved,
				underline);

			return ret;
		} 

		#endregion // CreateScaledFont 

		#region GetScaledHeaderFont

		internal Font GetScaledHeaderFont( SpreadsheetScrollRegion scrollRegion )
		{
			return this.GetScaledHeaderFont( scrollRegion.HeaderFont, scrollRegion.ZoomLevel );
		}

		private Font GetScaledHeaderFont( IWorkbookFont headerFont, double zoomLevel )
		{
			// Only one header font is cached at a time, under ScaleHeaderFontKey.
			Font value = this.GetCachedResource<Font>( true, ScaleHeaderFontKey );

			// if the zoom changed we need to throw out the cached instance
			if ( this._scaledHeaderFontZoom != zoomLevel )
			{
				value = null;
				this.ReleaseShortTermResource( ScaleHeaderFontKey );
			}

			if ( value == null )
			{
				value = Infragistics.Documents.Excel.Utilities.CreateFont( headerFont.Name, headerFont.Height / 20f * ( float )zoomLevel, headerFont.Bold, headerFont.Italic, headerFont.Strikeout, headerFont.UnderlineStyle );
				this.CacheResource<Font>( true, value, ScaleHeaderFontKey );
				// The zoom is recorded only after the new font has been cached, and the next call
				// compares against it.
				this._scaledHeaderFontZoom = zoomLevel;
			}

			return value;
		} 

		#endregion // GetScaledHeaderFont

		#region GetUnderlineHeight

		public override double GetUnderlineHeight(WorksheetCellFormatData format, double dpiY)
		{
			// Invalidating the editor for some reason involves getting the alignment of the cell
			// which causes this to get hit. Since that isn't terribly meaningful - i.e we won't be 
			// rendering underlines in an edit mode cell, lets use a temp metrics provider that
			// will cache resources just long enough for the underlying calls to get metrics for the
			// font programmatically. Otherwise we leak gdi resources because the underlying apis
			// will fail to get a menudc because they are in process of painting
			var textMetricsProvider = this.GetCachedResource<WinFormsTextMetricsProvider>(true, UnderlineMetricsProviderKey) ??
				this.CacheResource<WinFormsTextMetricsProvider>(true, new WinFormsTextMetricsProvider(this.Control.Implementation.Workbook, false, 1), UnderlineMetricsProviderKey);

			return textMetricsProvider.GetUnderlineHeight(format);
		}

		#endregion // GetUnderlineHeight

		#region GetWinFormsTextMetricsProviderFont
		internal System.Drawing.Font GetWinFormsTextMetricsProviderFont(WorksheetCellFormatData format)
		{
			var textMetricsProvider = this.GetCachedResource<WinFormsTextMetricsProvider>(true, null);

			if (textMetricsProvider == null)
			{
				// The provider is created with the cache's current ZoomFactor and cached under a
				// null key of its own type. GetBaseFont in the cell edit manager and the measuring
				// code share it.
				textMetricsProvider = new WinFormsTextMetricsProvider(this.Control.Workbook, true, (float)this.ZoomFactor);
				this.CacheResource<WinFormsTextMetricsProvider>(true, textMetricsProvider, null);
			}

			return textMetricsProvider.GetFont(format);
		}

		#endregion // GetWinFormsTextMetricsProviderFont

		#region IsTransparentResource

		public override bool IsTransparentResource( SpreadsheetResourceId id )
		{
			Color color = this.Control.SpreadsheetLook.GetResolvedColor( id, false );
			// A color counts as transparent when it is Color.Empty or its alpha is zero.
			return color.IsEmpty || color.A == 0;
		} 

		#endregion // IsTransparentResource

		#endregion // Interface methods
	}
}
