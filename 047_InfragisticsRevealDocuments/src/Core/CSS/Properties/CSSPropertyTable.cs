/*
 * Builds the one shared table of CSS property definitions: each longhand property is registered
 * with its name, starting value, inheritance flag, parser and serializer, and then the shorthands
 * are composed from those longhands. Everything happens in the static constructor, in a fixed
 * order: longhands first, because the shorthands and some starting values take the longhand
 * definitions as arguments. Each definition that other code needs to reach directly is stored in a
 * public static field. Properties registered without a field, such as "bottom" or "clear", exist
 * only inside the table.
 */
using System.Windows;
using System.Windows.Media;
using Infragistics.Reveal.Documents.Core.CSS.Values;
using Infragistics.Reveal.Documents.Core.CSS.Cascading;

namespace Infragistics.Reveal.Documents.Core.CSS.Properties
{
	/// <summary>
	/// Sealed, and built only by its own static constructor. The AddProp and Add registration calls
	/// come from CSSPropertyTableBase.
	/// </summary>
	internal sealed class CSSPropertyTable : CSSPropertyTableBase
	{
		/// <summary>
		/// The single table. It is assigned before any property is added, so it is already non-null
		/// while the rest of the static constructor runs.
		/// </summary>
		public static readonly CSSPropertyTable Instance;

		/// <summary>
		/// These fields stay null until the static constructor reaches their assignment. Any
		/// definition read earlier in that constructor, such as Color for the border colors or the
		/// longhands used by the shorthands, must be assigned above the line that reads it.
		/// </summary>
		public static readonly SinglePropertyDefinition<Color> BackgroundColor;
		public static readonly SinglePropertyDefinition<UrlValue> BackgroundImage;
		/// <summary>
		/// Typed as the shorthand base even though a ShorthandPropertyDefinition is stored, so
		/// callers see only the base members.
		/// </summary>
		public static readonly ShorthandPropertyDefinitionBase Border;
		public static readonly ShorthandPropertyDefinitionBase BorderBottom;
		public static readonly SinglePropertyDefinition<Color> BorderBottomColor;
		public static readonly SinglePropertyDefinition<CSSBorderStyle> BorderBottomStyle;
		public static readonly SinglePropertyDefinition<CSSBorderWidth> BorderBottomWidth;
		public static readonly SinglePropertyDefinition<CSSBorderCollapse> BorderCollapse;
		public static readonly ShorthandPropertyDefinitionBase BorderLeft;
		public static readonly SinglePropertyDefinition<Color> BorderLeftColor;
		public static readonly SinglePropertyDefinition<CSSBorderStyle> BorderLeftStyle;
		public static readonly SinglePropertyDefinition<CSSBorderWidth> BorderLeftWidth;
		public static readonly ShorthandPropertyDefinitionBase BorderRight;
		public static readonly SinglePropertyDefinition<Color> BorderRightColor;
		public static readonly SinglePropertyDefinition<CSSBorderStyle> BorderRightStyle;
		public static readonly SinglePropertyDefinition<CSSBorderWidth> BorderRightWidth;
		public static readonly SinglePropertyDefinition<CSSBorderSpacing> BorderSpacing;
		/// <summary>
		/// Unlike BorderWidth, this field keeps the concrete four-sides type, because the value
		/// returned by table.Add is assignable to FourSidesPropertyDefinition.
		/// </summary>
		public static readonly FourSidesPropertyDefinition BorderStyle;
		public static readonly ShorthandPropertyDefinitionBase BorderTop;
		public static readonly SinglePropertyDefinition<Color> BorderTopColor;
		public static readonly SinglePropertyDefinition<CSSBorderStyle> BorderTopStyle;
		public static readonly SinglePropertyDefinition<CSSBorderWidth> BorderTopWidth;
		public static readonly ShorthandPropertyDefinitionBase BorderWidth;
		public static readonly SinglePropertyDefinition<CSSCaptionSide> CaptionSide;
		/// <summary>
		/// The field name hides the System.Windows.Media Color type only in expression position.
		/// The field declarations' type arguments still resolve to the type, while Color used as an
		/// argument below means this definition.
		/// </summary>
		public static readonly SinglePropertyDefinition<Color> Color;
		public static readonly SinglePropertyDefinition<CSSContent> Content;
		public static readonly SinglePropertyDefinition<CSSCounterValuePairs> CounterIncrement;
		public static readonly SinglePropertyDefinition<CSSCounterValuePairs> CounterReset;
		public static readonly SinglePropertyDefinition<CSSDirection> Direction;
		public static readonly SinglePropertyDefinition<CSSDisplay> Display;
		public static readonly SinglePropertyDefinition<CSSFloat> Float;
		public static readonly SinglePropertyDefinition<CSSFontFamilyCollection> FontFamily;
		public static readonly SinglePropertyDefinition<CSSFontWeight> FontWeight;
		public static readonly SinglePropertyDefinition<CSSFontSize> FontSize;
		public static readonly SinglePropertyDefinition<CSSFontStyle> FontStyle;
		public static readonly SinglePropertyDefinition<CSSFontVariant> FontVariant;
		public static readonly SinglePropertyDefinition<CSSAbsoluteOrRelativeLength> Height;
		public static readonly SinglePropertyDefinition<CSSLetterSpacing> LetterSpacing;
		public static readonly SinglePropertyDefinition<CSSLineHeight> LineHeight;
		public static readonly SinglePropertyDefinition<CSSListStyleType> ListStyleType;
		public static readonly ShorthandPropertyDefinitionBase Margin;
		public static readonly SinglePropertyDefinition<CSSAbsoluteOrRelativeLength> MarginLeft;
		public static readonly SinglePropertyDefinition<CSSAbsoluteOrRelativeLength> MarginTop;
		public static readonly SinglePropertyDefinition<CSSAbsoluteOrRelativeLength> MarginRight;
		public static readonly SinglePropertyDefinition<CSSAbsoluteOrRelativeLength> MarginBottom;
		public static readonly SinglePropertyDefinition<CSSBorderStyle> OutlineStyle;
		public static readonly SinglePropertyDefinition<CSSOverflow> Overflow;
		public static readonly SinglePropertyDefinition<CSSAbsoluteOrRelativeLength> PaddingLeft;
		public static readonly SinglePropertyDefinition<CSSAbsoluteOrRelativeLength> PaddingTop;
		public static readonly SinglePropertyDefinition<CSSAbsoluteOrRelativeLength> PaddingRight;
		public static readonly SinglePropertyDefinition<CSSAbsoluteOrRelativeLength> PaddingBottom;
		public static readonly SinglePropertyDefinition<CSSPageBreak> PageBreakAfter;
		public static readonly SinglePropertyDefinition<CSSPageBreak> PageBreakBefore;
		public static readonly SinglePropertyDefinition<CSSPageBreak> PageBreakInside;
		public static readonly SinglePropertyDefinition<CSSPosition> Position;
		public static readonly SinglePropertyDefinition<CSSQuotes> Quotes;
		public static readonly SinglePropertyDefinition<CSSTableLayout> TableLayout;
		public static readonly SinglePropertyDefinition<CSSTextAlign> TextAlign;
		public static readonly SinglePropertyDefinition<CSSTextDecoration> TextDecoration;
		public static readonly SinglePropertyDefinition<CSSAbsoluteOrRelativeLength> TextIndent;
		public static readonly SinglePropertyDefinition<CSSTextTransform> TextTransform;
		public static readonly SinglePropertyDefinition<CSSVerticalAlign> VerticalAlign;
		public static readonly SinglePropertyDefinition<CSSVisibility> Visibility;
		public static readonly SinglePropertyDefinition<CSSWhiteSpace> WhiteSpace;
		public static readonly SinglePropertyDefinition<CSSAbsoluteOrRelativeLength> Width;

		/// <summary>
		/// Runs once, before the first access to any static member. All fields above are filled
		/// here and nowhere else.
		/// </summary>
		static CSSPropertyTable()
		{
			CSSPropertyTable table = new CSSPropertyTable();
			Instance = table;

			#region Non-shorthand Properties

			// The third argument is true for exactly the properties that CSS 2.1 lists as
			// inherited. Here it is true for font-*, color and text-indent, and false for
			// background-*, margins, padding and text-decoration.
			FontFamily = table.AddProp("font-family",
				CSSFontFamilyCollection.Default, true,
				CSSFontFamilyCollection.TryParse,
				v => v.ToCSSValue());

			// Long form of AddProp: after name, starting value, inheritance flag, parser and
			// serializer come a computed-value function and a trailing flag. That flag is true
			// only for the four url-valued properties (background-image, cue-after, cue-before,
			// list-style-image).
			FontSize = table.AddProp("font-size",
				CSSFontSize.Medium, true,
				CSSFontSize.TryParse,
				v => v.ToCSSValue(),
				CSSFontSize.GetComputedValue, false);

			// Kept in a local rather than a field because it is needed only to build the
			// "background" shorthand further down. The same holds for the other locals in this
			// method.
			SinglePropertyDefinition<CSSBackgroundAttachment> backgroundAttachmentProp = table.AddProp("background-attachment",
				CSSBackgroundAttachment.Scroll, false,
				CSSUtilities.TryParseBackgroundAttachment,
				CSSUtilities.ToCSSText);

			// Transparent is the starting value, so this property uses the parser and serializer
			// that also handle the transparent keyword. "color" itself uses the plain color pair.
			BackgroundColor = table.AddProp("background-color",
				Colors.Transparent, false,
				CSSUtilities.TryParseColorAndTransparent,
				CSSUtilities.ColorAndTransparentToCSSValue);

			// The serializer slot gets IdentityConversion<UrlValue>() instead of a ToCSSValue
			// lambda, so the value passes through unchanged.
			BackgroundImage = table.AddProp("background-image",
				UrlValue.None, false,
				UrlValue.TryParse,
				IdentityConversion<UrlValue>(), UrlValue.GetComputedValue, true);

			// The background-position starting value is ZeroZero. It has its own computed-value
			// function, like the other length-based types.
			SinglePropertyDefinition<CSSBackgroundPosition> backgroundPosition = table.AddProp("background-position",
				CSSBackgroundPosition.ZeroZero, false,
				CSSBackgroundPosition.TryParse,
				v => v.ToCSSValue(),
				CSSBackgroundPosition.GetComputedValue, false);

			SinglePropertyDefinition<CSSBackgroundRepeat> backgroundRepeatProp = table.AddProp("background-repeat",
				CSSBackgroundRepeat.Repeat, false,
				CSSUtilities.TryParseBackgroundRepeat,
				CSSUtilities.ToCSSText);

			// border-collapse and border-spacing carry the inherited flag, matching CSS, while
			// every per-side border longhand does not.
			BorderCollapse = table.AddProp("border-collapse",
				CSSBorderCollapse.Separate, true,
				CSSUtilities.TryParseBorderCollapse,
				CSSUtilities.ToCSSText);

			BorderSpacing = table.AddProp("border-spacing",
				CSSBorderSpacing.Zero, true,
				CSSBorderSpacing.TryParse,
				v => v.ToCSSValue(),
				CSSBorderSpacing.GetComputedValue, false);

			// The four side styles share one parser and start at None. With no style set, a side's
			// width and color take no visible effect under CSS rules.
			BorderTopStyle = table.AddProp("border-top-style",
				CSSBorderStyle.None, false,
				CSSUtilities.TryParseBorderStyle,
				CSSUtilities.ToCSSText);

			BorderRightStyle = table.AddProp("border-right-style",
				CSSBorderStyle.None, false,
				CSSUtilities.TryParseBorderStyle,
				CSSUtilities.ToCSSText);

			BorderBottomStyle = table.AddProp("border-bottom-style",
				CSSBorderStyle.None, false,
				CSSUtilities.TryParseBorderStyle,
				CSSUtilities.ToCSSText);

			BorderLeftStyle = table.AddProp("border-left-style",
				CSSBorderStyle.None, false,
				CSSUtilities.TryParseBorderStyle,
				CSSUtilities.ToCSSText);

			// All four side widths start at Medium and resolve through
			// CSSBorderWidth.GetComputedValue, which "outline-width" also reuses.
			BorderTopWidth = table.AddProp("border-top-width",
				CSSBorderWidth.Medium, false,
				CSSBorderWidth.TryParse,
				v => v.ToCSSValue(),
				CSSBorderWidth.GetComputedValue, false);

			BorderRightWidth = table.AddProp("border-right-width",
				CSSBorderWidth.Medium, false,
				CSSBorderWidth.TryParse,
				v => v.ToCSSValue(),
				CSSBorderWidth.GetComputedValue, false);

			BorderBottomWidth = table.AddProp("border-bottom-width",
				CSSBorderWidth.Medium, false,
				CSSBorderWidth.TryParse,
				v => v.ToCSSValue(),
				CSSBorderWidth.GetComputedValue, false);

			BorderLeftWidth = table.AddProp("border-left-width",
				CSSBorderWidth.Medium, false,
				CSSBorderWidth.TryParse,
				v => v.ToCSSValue(),
				CSSBorderWidth.GetComputedValue, false);

			// The return value is discarded, so "top", "right", "bottom" and "left" can be reached
			// only through the table. All four accept auto and negative lengths.
			table.AddProp("bottom",
				CSSAbsoluteOrRelativeLength.Auto, false,
				CSSAbsoluteOrRelativeLength.TryParseAllowAutoAndNegative,
				v => v.ToCSSValue(),
				CSSAbsoluteOrRelativeLength.GetComputedValue, false);

			// Enum-valued properties follow one pattern: a CSSUtilities.TryParse* method paired
			// with the shared CSSUtilities.ToCSSText serializer.
			CaptionSide = table.AddProp("caption-side",
				CSSCaptionSide.Top, true,
				CSSUtilities.TryParseCaptionSide,
				CSSUtilities.ToCSSText);

			table.AddProp("clear",
				CSSClear.None, false,
				CSSUtilities.TryParseClear,
				CSSUtilities.ToCSSText);

			// SystemColors.WindowTextColor is read once, when this constructor runs. The Color
			// struct handed to AddProp is a copy, so a later theme change does not alter this
			// starting value.
			Color = table.AddProp("color",
				SystemColors.WindowTextColor, true,
				CSSUtilities.TryParseColor,
				CSSUtilities.ColorToCSSValue);

			// The starting value here is the Color definition itself, not a color value, so this
			// call uses a different AddProp overload. If the "color" registration moved below this
			// line, Color would still be null at this point.
			BorderTopColor = table.AddProp("border-top-color",
				Color, false,
				CSSUtilities.TryParseColorAndTransparent,
				CSSUtilities.ColorAndTransparentToCSSValue);

			BorderRightColor = table.AddProp("border-right-color",
				Color, false,
				CSSUtilities.TryParseColorAndTransparent,
				CSSUtilities.ColorAndTransparentToCSSValue);

			BorderBottomColor = table.AddProp("border-bottom-color",
				Color, false,
				CSSUtilities.TryParseColorAndTransparent,
				CSSUtilities.ColorAndTransparentToCSSValue);

			BorderLeftColor = table.AddProp("border-left-color",
				Color, false,
				CSSUtilities.TryParseColorAndTransparent,
				CSSUtilities.ColorAndTransparentToCSSValue);

			// counter-reset and counter-increment share one value type, parser and computed-value
			// function. They differ only in name.
			CounterReset = table.AddProp("counter-reset",
				CSSCounterValuePairs.None, false,
				CSSCounterValuePairs.TryParse,
				v => v.ToCSSValue(),
				CSSCounterValuePairs.GetComputedValue, false);

			CounterIncrement = table.AddProp("counter-increment",
				CSSCounterValuePairs.None, false,
				CSSCounterValuePairs.TryParse,
				v => v.ToCSSValue(),
				CSSCounterValuePairs.GetComputedValue, false);

			// quotes is inherited and has no computed-value function, so its declared value is
			// used as is.
			Quotes = table.AddProp("quotes",
				CSSQuotes.Default, true,
				CSSQuotes.TryParse,
				v => v.ToCSSValue());

			Content = table.AddProp("content",
				CSSContent.Normal, false,
				CSSContent.TryParse,
				v => v.ToCSSValue(),
				CSSContent.GetComputedValue, false);

			// cue-before and cue-after are registered only so that the "cue" shorthand can be
			// built from them. They have no public fields.
			SinglePropertyDefinition<UrlValue> cueAfterProp = table.AddProp("cue-after",
				UrlValue.None, false,
				UrlValue.TryParse,
				IdentityConversion<UrlValue>(), UrlValue.GetComputedValue, true);

			SinglePropertyDefinition<UrlValue> cueBeforeProp = table.AddProp("cue-before",
				UrlValue.None, false,
				UrlValue.TryParse,
				IdentityConversion<UrlValue>(), UrlValue.GetComputedValue, true);

			Direction = table.AddProp("direction",
				CSSDirection.LTR, true,
				CSSUtilities.TryParseDirection,
				CSSUtilities.ToCSSText);

			Position = table.AddProp("position",
				CSSPosition.Static, false,
				CSSUtilities.TryParsePosition,
				CSSUtilities.ToCSSText);

			Float = table.AddProp("float",
				 CSSFloat.None, false,
				 CSSUtilities.TryParseFloat,
				 CSSUtilities.ToCSSText);

			// Display starts at Inline and, unlike the other enum-valued properties, has its own
			// computed-value hook, CSSUtilities.GetComputedDisplay.
			Display = table.AddProp("display",
				CSSDisplay.Inline, false,
				CSSUtilities.TryParseDisplay,
				CSSUtilities.ToCSSText,
				CSSUtilities.GetComputedDisplay, false);

			table.AddProp("empty-cells",
				CSSEmptyCells.Show, true,
				CSSUtilities.TryParseEmptyCells,
				CSSUtilities.ToCSSText);

			FontStyle = table.AddProp("font-style",
				CSSFontStyle.Normal, true,
				CSSUtilities.TryParseFontStyle,
				CSSUtilities.ToCSSText);

			FontVariant = table.AddProp("font-variant",
				CSSFontVariant.Normal, true,
				CSSUtilities.TryParseFontVariant,
				CSSUtilities.ToCSSText);

			// Font weight serializes with the CSSUtilities.ToCSSValue method group rather than
			// ToCSSText, and it has its own computed-value function.
			FontWeight = table.AddProp("font-weight",
				CSSFontWeight.Normal, true,
				CSSUtilities.TryParseFontWeight,
				CSSUtilities.ToCSSValue, CSSUtilities.GetComputedFontWeight, false);

			// Height and width use the same parser as the offset properties, so both "auto" and
			// negative lengths get through parsing.
			Height = table.AddProp("height",
				CSSAbsoluteOrRelativeLength.Auto, false,
				CSSAbsoluteOrRelativeLength.TryParseAllowAutoAndNegative,
				v => v.ToCSSValue(),
				CSSAbsoluteOrRelativeLength.GetComputedValue, false);

			table.AddProp("left",
				CSSAbsoluteOrRelativeLength.Auto, false,
				CSSAbsoluteOrRelativeLength.TryParseAllowAutoAndNegative,
				v => v.ToCSSValue(),
				CSSAbsoluteOrRelativeLength.GetComputedValue, false);

			LetterSpacing = table.AddProp("letter-spacing",
				CSSLetterSpacing.Normal, true,
				CSSLetterSpacing.TryParse,
				v => v.ToCSSValue(),
				CSSLetterSpacing.GetComputedValue, false);

			// Line-height is listed before the shorthands because the "font" shorthand refers to
			// LineHeight.
			LineHeight = table.AddProp("line-height",
				CSSLineHeight.Normal, true,
				CSSLineHeight.TryParse,
				v => v.ToCSSValue(),
				CSSLineHeight.GetComputedValue, false);

			SinglePropertyDefinition<UrlValue> listStyleImageProp = table.AddProp("list-style-image",
				UrlValue.None, true,
				UrlValue.TryParse,
				IdentityConversion<UrlValue>(), UrlValue.GetComputedValue, true);

			SinglePropertyDefinition<CSSListStylePosition> listStylePositionProp = table.AddProp("list-style-position",
				CSSListStylePosition.Outside, true,
				CSSUtilities.TryParseListStylePosition,
				CSSUtilities.ToCSSText);

			ListStyleType = table.AddProp("list-style-type",
				CSSListStyleType.Disc, true,
				CSSUtilities.TryParseListStyleType,
				CSSUtilities.ToCSSText);

			// Margins start at Zero rather than Auto but accept both auto and negative values.
			// Padding, further down, accepts neither.
			MarginRight = table.AddProp("margin-right",
				CSSAbsoluteOrRelativeLength.Zero, false,
				CSSAbsoluteOrRelativeLength.TryParseAllowAutoAndNegative,
				v => v.ToCSSValue(),
				CSSAbsoluteOrRelativeLength.GetComputedValue, false);

			MarginLeft = table.AddProp("margin-left",
				CSSAbsoluteOrRelativeLength.Zero, false,
				CSSAbsoluteOrRelativeLength.TryParseAllowAutoAndNegative,
				v => v.ToCSSValue(),
				CSSAbsoluteOrRelativeLength.GetComputedValue, false);

			MarginTop = table.AddProp("margin-top",
				CSSAbsoluteOrRelativeLength.Zero, false,
				CSSAbsoluteOrRelativeLength.TryParseAllowAutoAndNegative,
				v => v.ToCSSValue(),
				CSSAbsoluteOrRelativeLength.GetComputedValue, false);

			MarginBottom = table.AddProp("margin-bottom",
				CSSAbsoluteOrRelativeLength.Zero, false,
				CSSAbsoluteOrRelativeLength.TryParseAllowAutoAndNegative,
				v => v.ToCSSValue(),
				CSSAbsoluteOrRelativeLength.GetComputedValue, false);

			// max-height and max-width both start at None, and their parsers accept "none".
			// The two share both starting value and parser.
			table.AddProp("max-height",
				CSSAbsoluteOrRelativeLength.None, false,
				CSSAbsoluteOrRelativeLength.TryParsePositiveOnlyAllowNone,
				v => v.ToCSSValue(),
				CSSAbsoluteOrRelativeLength.GetComputedValue, false);

			table.AddProp("max-width",
				CSSAbsoluteOrRelativeLength.None, false,
				CSSAbsoluteOrRelativeLength.TryParsePositiveOnlyAllowNone,
				v => v.ToCSSValue(),
				CSSAbsoluteOrRelativeLength.GetComputedValue, false);

			// min-height and min-width start at Zero and use the positive-only parser without
			// "none". That differs from the max-* pair above.
			table.AddProp("min-height",
				CSSAbsoluteOrRelativeLength.Zero, false,
				CSSAbsoluteOrRelativeLength.TryParsePositiveOnly,
				v => v.ToCSSValue(),
				CSSAbsoluteOrRelativeLength.GetComputedValue, false);

			table.AddProp("min-width",
				CSSAbsoluteOrRelativeLength.Zero, false,
				CSSAbsoluteOrRelativeLength.TryParsePositiveOnly,
				v => v.ToCSSValue(),
				CSSAbsoluteOrRelativeLength.GetComputedValue, false);

			// The integer starting value 2 makes this an int-typed definition that matches
			// TryParseInteger and IdentityConversion<int>(). "windows" repeats the same setup.
			table.AddProp("orphans",
				2, true,
				CSSUtilities.TryParseInteger,
				IdentityConversion<int>());

			// outline-color has its own value type because its starting value, Invert, is not a
			// Color.
			SinglePropertyDefinition<CSSOutlineColor> outlineColorProp = table.AddProp("outline-color",
				CSSOutlineColor.Invert, false,
				CSSOutlineColor.TryParse,
				v => v.ToCSSValue());

			// outline-style reuses the border-style enum and parser, so it accepts the same
			// keywords as the border side styles.
			OutlineStyle = table.AddProp("outline-style",
				CSSBorderStyle.None, false,
				CSSUtilities.TryParseBorderStyle,
				CSSUtilities.ToCSSText);

			SinglePropertyDefinition<CSSBorderWidth> outlineWidthProp = table.AddProp("outline-width",
				CSSBorderWidth.Medium, false,
				CSSBorderWidth.TryParse,
				v => v.ToCSSValue(),
				CSSBorderWidth.GetComputedValue, false);

			Overflow = table.AddProp("overflow",
				CSSOverflow.Visible, false,
				CSSUtilities.TryParseOverflow,
				CSSUtilities.ToCSSText);

			// Padding uses TryParsePositiveOnly, so it rejects negative lengths and "auto", unlike
			// margins.
			PaddingTop = table.AddProp("padding-top",
				CSSAbsoluteOrRelativeLength.Zero, false,
				CSSAbsoluteOrRelativeLength.TryParsePositiveOnly,
				v => v.ToCSSValue(),
				CSSAbsoluteOrRelativeLength.GetComputedValue, false);

			PaddingRight = table.AddProp("padding-right",
				CSSAbsoluteOrRelativeLength.Zero, false,
				CSSAbsoluteOrRelativeLength.TryParsePositiveOnly,
				v => v.ToCSSValue(),
				CSSAbsoluteOrRelativeLength.GetComputedValue, false);

			PaddingBottom = table.AddProp("padding-bottom",
				CSSAbsoluteOrRelativeLength.Zero, false,
				CSSAbsoluteOrRelativeLength.TryParsePositiveOnly,
				v => v.ToCSSValue(),
				CSSAbsoluteOrRelativeLength.GetComputedValue, false);

			PaddingLeft = table.AddProp("padding-left",
				CSSAbsoluteOrRelativeLength.Zero, false,
				CSSAbsoluteOrRelativeLength.TryParsePositiveOnly,
				v => v.ToCSSValue(),
				CSSAbsoluteOrRelativeLength.GetComputedValue, false);

			PageBreakAfter = table.AddProp("page-break-after",
				CSSPageBreak.Auto, false,
				CSSUtilities.TryParsePageBreak,
				CSSUtilities.ToCSSText);

			PageBreakBefore = table.AddProp("page-break-before",
				CSSPageBreak.Auto, false,
				CSSUtilities.TryParsePageBreak,
				CSSUtilities.ToCSSText);

			// page-break-inside uses TryParsePageBreakInside, so it can accept a different keyword
			// set than the before/after pair, which share TryParsePageBreak.
			PageBreakInside = table.AddProp("page-break-inside",
				CSSPageBreak.Auto, false,
				CSSUtilities.TryParsePageBreakInside,
				CSSUtilities.ToCSSText);

			// The d suffix makes 50 a double, so the starting value's type agrees with
			// TryParseNumber and IdentityConversion<double>(). Writing 50 would give an int
			// starting value. "richness" and "stress" follow the same pattern.
			table.AddProp("pitch-range",
				50d, true,
				CSSUtilities.TryParseNumber,
				IdentityConversion<double>());

			table.AddProp("richness",
				50d, true,
				CSSUtilities.TryParseNumber,
				IdentityConversion<double>());

			table.AddProp("right",
				CSSAbsoluteOrRelativeLength.Auto, false,
				CSSAbsoluteOrRelativeLength.TryParseAllowAutoAndNegative,
				v => v.ToCSSValue(),
				CSSAbsoluteOrRelativeLength.GetComputedValue, false);

			// The speech properties speak-header, speak-numeral, speak-punctuation and speak are
			// all inherited and registered without fields.
			table.AddProp("speak-header",
				CSSSpeakHeader.Once, true,
				CSSUtilities.TryParseSpeakHeader,
				CSSUtilities.ToCSSText);

			table.AddProp("speak-numeral",
				 CSSSpeakNumeral.Continuous, true,
				 CSSUtilities.TryParseSpeakNumeral,
				 CSSUtilities.ToCSSText);

			table.AddProp("speak-punctuation",
				 CSSSpeakPunctuation.None, true,
				 CSSUtilities.TryParseSpeakPunctuation,
				 CSSUtilities.ToCSSText);

			table.AddProp("speak",
				 CSSSpeak.Normal, true,
				 CSSUtilities.TryParseSpeak,
				 CSSUtilities.ToCSSText);

			table.AddProp("stress",
				 50d, true,
				 CSSUtilities.TryParseNumber,
				 IdentityConversion<double>());

			TableLayout = table.AddProp("table-layout",
				CSSTableLayout.Auto, false,
				CSSUtilities.TryParseTableLayout,
				CSSUtilities.ToCSSText);

			// text-align starts at CSSTextAlign.Default, not a fixed side, and resolves through
			// CSSUtilities.GetComputedTextAlign.
			TextAlign = table.AddProp("text-align",
				CSSTextAlign.Default, true,
				CSSUtilities.TryParseTextAlign,
				CSSUtilities.ToCSSText, CSSUtilities.GetComputedTextAlign, false);

			// text-decoration is not inherited and serializes with CSSUtilities.ToCSSValue rather
			// than ToCSSText.
			TextDecoration = table.AddProp("text-decoration",
				CSSTextDecoration.None, false,
				CSSUtilities.TryParseTextDecoration,
				CSSUtilities.ToCSSValue);

			// text-indent allows negative lengths but uses TryParseAllowNegative, so "auto" is not
			// accepted. It is the only inherited length property here.
			TextIndent = table.AddProp("text-indent",
				CSSAbsoluteOrRelativeLength.Zero, true,
				CSSAbsoluteOrRelativeLength.TryParseAllowNegative,
				v => v.ToCSSValue(),
				CSSAbsoluteOrRelativeLength.GetComputedValue, false);

			TextTransform = table.AddProp("text-transform",
				CSSTextTransform.None, true,
				CSSUtilities.TryParseTextTransform,
				CSSUtilities.ToCSSText);

			table.AddProp("top",
				CSSAbsoluteOrRelativeLength.Auto, false,
				CSSAbsoluteOrRelativeLength.TryParseAllowAutoAndNegative,
				v => v.ToCSSValue(),
				CSSAbsoluteOrRelativeLength.GetComputedValue, false);

			table.AddProp("unicode-bidi",
				CSSUnicodeBidi.Normal, false,
				CSSUtilities.TryParseUnicodeBidi,
				CSSUtilities.ToCSSText);

			// The starting value is built with the constructor from a CSSVerticalAlignType,
			// because the value type also carries non-keyword forms handled by
			// CSSVerticalAlign.TryParse.
			VerticalAlign = table.AddProp("vertical-align",
				new CSSVerticalAlign(CSSVerticalAlignType.Baseline), false,
				CSSVerticalAlign.TryParse,
				v => v.ToCSSValue(),
				CSSVerticalAlign.GetComputedValue, false);

			Visibility = table.AddProp("visibility",
				CSSVisibility.Visible, true,
				CSSUtilities.TryParseVisibility,
				CSSUtilities.ToCSSText);

			WhiteSpace = table.AddProp("white-space",
				CSSWhiteSpace.Normal, true,
				CSSUtilities.TryParseWhiteSpace,
				CSSUtilities.ToCSSText);

			table.AddProp("windows",
				2, true,
				CSSUtilities.TryParseInteger,
				IdentityConversion<int>());

			// Width is the last longhand. Every definition that the shorthands below refer to is
			// assigned by this point.
			Width = table.AddProp("width",
				CSSAbsoluteOrRelativeLength.Auto, false,
				CSSAbsoluteOrRelativeLength.TryParseAllowAutoAndNegative,
				v => v.ToCSSValue(),
				CSSAbsoluteOrRelativeLength.GetComputedValue, false);

			#endregion // Non-shorthand Properties

			#region Shorthand properties

			// NOTE: The order in which we add the shorthand properties is IMPORTANT. Prefixes MUST also
			// be in alphabetical order. The order determines the re-serialization order of the set of 
			// properties. If there is more than one possible order, the more-common one should come last.

			#region background

			table.Add(new ShorthandPropertyDefinition("background",
				BackgroundColor,
				BackgroundImage,
				backgroundRepeatProp,
				backgroundAttachmentProp,
				backgroundPosition));

			#endregion // background

			#region border-{top|right|bottom|left}

			// Each side shorthand lists its longhands in width, style, color order and passes
			// false as its second argument, as "border" does.
			BorderTop = table.Add(new ShorthandPropertyDefinition("border-top", false,
				BorderTopWidth,
				BorderTopStyle,
				BorderTopColor));

			BorderRight = table.Add(new ShorthandPropertyDefinition("border-right", false,
				BorderRightWidth,
				BorderRightStyle,
				BorderRightColor));

			BorderBottom = table.Add(new ShorthandPropertyDefinition("border-bottom", false,
				BorderBottomWidth,
				BorderBottomStyle,
				BorderBottomColor));

			BorderLeft = table.Add(new ShorthandPropertyDefinition("border-left", false,
				BorderLeftWidth,
				BorderLeftStyle,
				BorderLeftColor));

			#endregion // border-{top|right|bottom|left}

			#region border

			// border-color has no public field, so its definition stays in a local and is used
			// only when building "border".
			var borderColorProp = table.Add(new FourSidesPropertyDefinition("border-color",
				BorderTopColor,
				BorderRightColor,
				BorderBottomColor,
				BorderLeftColor));

			// The four-sides arguments follow the CSS top, right, bottom, left order. The same
			// order is used for border-color, border-width, margin and padding.
			BorderStyle = table.Add(new FourSidesPropertyDefinition("border-style",
				BorderTopStyle,
				BorderRightStyle,
				BorderBottomStyle,
				BorderLeftStyle));

			BorderWidth = table.Add(new FourSidesPropertyDefinition("border-width",
				BorderTopWidth,
				BorderRightWidth,
				BorderBottomWidth,
				BorderLeftWidth));

			// "border" is built from the three four-sides definitions rather than from longhands,
			// so it reaches all twelve per-side properties (3 groups × 4 sides). These three must
			// be added before this line.
			Border = table.Add(new ShorthandPropertyDefinition("border", false,
				BorderWidth,
				BorderStyle,
				borderColorProp));

			#endregion // border

			#region cue

			// cue lists before ahead of after.
			table.Add(new ShorthandPropertyDefinition("cue",
				cueBeforeProp,
				cueAfterProp));

			#endregion // cue

			#region font

			// The members follow CSS font syntax: style, variant, weight, size, an optional
			// "/line-height", then family. Size and family are marked required. The slash
			// placeholder and LineHeight are paired, so the slash goes only with a line height.
			// Each chained call returns the definition passed to table.Add.
			table.Add(new ShorthandPropertyDefinition("font",
				FontStyle,
				FontVariant,
				FontWeight,
				FontSize,
				DelimiterPlaceholderProperty.Slash,
				LineHeight,
				FontFamily)
				.SetRequiredProperties(FontSize, FontFamily)
				.SetDependentPropertyPair(DelimiterPlaceholderProperty.Slash, LineHeight));

			#endregion // font

			#region list-style

			// list-style groups type, position and image. Position and image come from locals that
			// were registered only for this shorthand.
			table.Add(new ShorthandPropertyDefinition("list-style",
				ListStyleType,
				listStylePositionProp,
				listStyleImageProp));

			#endregion // list-style

			#region margin

			// With the CSS one-to-four-value rule, "margin: 1px 2px" gives top and bottom 1px and
			// right and left 2px.
			Margin = table.Add(new FourSidesPropertyDefinition("margin",
				MarginTop,
				MarginRight,
				MarginBottom,
				MarginLeft));

			#endregion // margin

			#region outline

			// outline lists color, style, width, the reverse of the border side shorthands' width,
			// style, color.
			table.Add(new ShorthandPropertyDefinition("outline",
				outlineColorProp,
				OutlineStyle,
				outlineWidthProp));

			#endregion // outline

			#region padding

			// padding is the last shorthand added and, unlike margin, is not kept in a field.
			table.Add(new FourSidesPropertyDefinition("padding",
				PaddingTop,
				PaddingRight,
				PaddingBottom,
				PaddingLeft));

			#endregion // padding

			#endregion // Shorthand properties
		}

		/// <summary>
		/// Private, so the static constructor is the only place a table is created, and Instance
		/// stays the only one.
		/// </summary>
		private CSSPropertyTable()
		{
		}
	}
}
