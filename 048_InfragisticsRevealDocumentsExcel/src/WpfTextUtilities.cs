/*
 * Translates Excel font attributes into WPF text objects. A twips font height becomes an em size,
 * italic and bold select a Typeface, and underline and strikeout styles become frozen
 * TextDecorationCollections. Superscript or subscript either shrinks the font and shifts it with a
 * TextEffect, or sets a BaselineAlignment. CreateTextRunProperties ties these together into the
 * IGTextRunProperties that WpfTextMetricsProvider measures with.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Media;
using System.Windows.Controls;
using Infragistics.Reveal.Controls;

namespace Infragistics.Reveal.Documents.Excel
{
    internal static class WpfTextUtilities
    {
        #region Statics

        /// <summary>
        /// Excel sizes are in 'Twips'. So 1440 twips = 1 inch. 
        /// </summary>
        internal const Double TwipsPerLogicalPixel = 15;

        /// <summary>
        /// From excel sdk, Font Vertical Position
        /// 'Since Microosft Excel 97, subscript and superscript font are 65.5% as tall as the base font'
        /// So we need to scale the font size and adjust for translation
        /// </summary>
        internal const double SubscriptSuperscriptFontFactor = .66d;

        /// <summary>
        /// While this is false, CreateTextRunProperties uses CreateSuperSubscriptEffects instead of
        /// GetBaselineAlignment for superscript and subscript text.
        /// </summary>
        internal static bool UseBaselineAlignmentForSuperSubscript = false; //*Actually* due to some issue in the MultilingFormattedText class this compare algorithm does not work: http://stackoverflow.com/questions/2812501/changing-the-em-size-of-a-character-with-textformatter-and-measuring-it

        /// <summary>
        /// A single frozen Pen, created once and shared by every accounting underline. Its brush is
        /// unset, and because it is frozen it can be shared across threads.
        /// </summary>
        internal static readonly Pen AccountingPen = CreateAccountingPen();
        #endregion

        #region Methods

        /// <summary>
        /// The pen is frozen before it is stored in the static field, so the shared instance is
        /// never mutable.
        /// </summary>
        private static Pen CreateAccountingPen()
        {
            var p = new Pen();
            p.Freeze();
            return p;
        }

        /// <summary>
        /// Scales emSize by 0.66 through the ref parameter, so an 11-pixel font becomes 7.26. It
        /// then computes a vertical shift from the typeface's x-height and the already reduced
        /// size: a positive (downward) shift of 0.6 x-heights for subscript, a negative shift of
        /// 1.8 x-heights for superscript. The shift is passed through
        /// IGFormattedTextUtilities.GetHeight with the family baseline, returned in adjustment, and
        /// applied to every character by a TranslateTransform.
        /// </summary>
        internal static TextEffectCollection CreateSuperSubscriptEffects(Typeface typeface, ref double emSize, FontSuperscriptSubscriptStyle superSubStyle, out double adjustment)
        {
            if (superSubStyle != FontSuperscriptSubscriptStyle.None)
            {
                emSize *= SubscriptSuperscriptFontFactor;
                var wpfSuperSubEffects = new TextEffectCollection(1);
                adjustment = superSubStyle == FontSuperscriptSubscriptStyle.Subscript
                    ? typeface.XHeight * emSize * 0.6
                    : (typeface.XHeight * 1.8) * -emSize;//arbitrary
                adjustment = IGFormattedTextUtilities.GetHeight(adjustment, typeface.FontFamily.Baseline);
                TranslateTransform translate = new TranslateTransform(0, adjustment);
                TextEffect textEffect = new TextEffect()
                {
                    Transform = translate,
                    PositionStart = 0,
                    PositionCount = Int32.MaxValue
                };
                wpfSuperSubEffects.Add(textEffect);
                return wpfSuperSubEffects;
            }
            else
            {
                // With no style, emSize is left untouched and no effects are returned, so callers
                // see an adjustment of 0.
                adjustment = 0;
                return null;
            }
        }
        /// <summary>
        /// Offsets here are in font-recommended units, and the second line of a double underline is
        /// offset by 2 of them. Unlike CreateTextDecorations, non-accounting underlines get no pen.
        /// </summary>
        internal static TextDecorationCollection CreateEditTextDecorations(bool strikeThrough, FontUnderlineStyle underlineStyle)
        {
            TextDecorationCollection textDecos = null;
            if (underlineStyle != FontUnderlineStyle.Default)
            {
                textDecos = new TextDecorationCollection();
                switch (underlineStyle)
                {
                    case FontUnderlineStyle.Double:
                        {
                            textDecos.Add(new TextDecoration(TextDecorationLocation.Underline, null, 0, TextDecorationUnit.FontRecommended, TextDecorationUnit.FontRecommended));
                            textDecos.Add(new TextDecoration(TextDecorationLocation.Underline, null, 2, TextDecorationUnit.FontRecommended, TextDecorationUnit.FontRecommended));
                            break;
                        }
                    case FontUnderlineStyle.DoubleAccounting:
                        {
                            textDecos.Add(new TextDecoration(TextDecorationLocation.Underline, AccountingPen, 0, TextDecorationUnit.FontRecommended, TextDecorationUnit.FontRecommended));
                            textDecos.Add(new TextDecoration(TextDecorationLocation.Underline, AccountingPen, 2, TextDecorationUnit.FontRecommended, TextDecorationUnit.FontRecommended));
                            break;
                        }
                    case FontUnderlineStyle.Single:
                        {
                            textDecos.Add(new TextDecoration(TextDecorationLocation.Underline, null, 0, TextDecorationUnit.FontRecommended, TextDecorationUnit.FontRecommended));
                            break;
                        }
                    case FontUnderlineStyle.SingleAccounting:
                        textDecos.Add(new TextDecoration(TextDecorationLocation.Underline, AccountingPen, 0, TextDecorationUnit.FontRecommended, TextDecorationUnit.FontRecommended));
                        break;
                }
            }

            if (strikeThrough)
            {
                // A style that the switch does not handle leaves an empty collection, so strikeout
                // alone falls back to the shared System.Windows.TextDecorations.Strikethrough
                // collection.
                if (textDecos == null || textDecos.Count == 0)
                    textDecos = System.Windows.TextDecorations.Strikethrough;
                else
                    textDecos.Add(new TextDecoration() { Location = TextDecorationLocation.Strikethrough });
            }

            // Freezing makes the collection immutable so that it can be shared across run
            // properties.
            if (textDecos != null)
                textDecos.Freeze();

            return textDecos;
        }

        /// <summary>
        /// Creates WPF text decorations from Excel style attributes
        /// </summary>
        /// <param name="strikeThrough">Strikeout</param>
        /// <param name="underlineStyle">Type of underline</param>
        /// <param name="foreground">Similar to fore color, used for underlines</param>
        /// <param name="underlineThicknessInPixels">Thickness of regular underlines, used for calculations of WPF like offsets</param>
        /// <param name="useDoubleLineOffset">As I am unsure of the type of underline I let the calc caller calculate if a double offset should be used.</param>
        internal static TextDecorationCollection CreateTextDecorations(
            bool strikeThrough,
            FontUnderlineStyle underlineStyle,
            Brush foreground, double underlineThicknessInPixels, bool useDoubleLineOffset, double superSubAdjustment = 0)
        {
            // Offsets and thicknesses here are in pixels, with the thickness first rounded away
            // from zero. A thickness of 1.4 becomes 1, so a double underline draws lines at
            // offsets 0 and 2, and a single underline draws at 1 unless useDoubleLineOffset forces
            // 0.
            TextDecorationCollection textDecos = null;
            if (underlineStyle != FontUnderlineStyle.Default)
            {
                textDecos = new TextDecorationCollection();
                underlineThicknessInPixels = MathUtilities.MidpointRoundingAwayFromZero(underlineThicknessInPixels);
                // WPF uses the UnderlineThickness and UnderlinePosition properties of a typeface to define a TextDecoration's Location or Thickness property if no values are explicitly set.
                // These properties are what are being used on these elements to make them not 100% align with GDI+/Excel renders (*Problem).
                // regardless these are only visual, and not used to calculate the size or text extents of text
                switch (underlineStyle)
                {
                    case FontUnderlineStyle.Double:
                        {
                            textDecos.Add(new TextDecoration(TextDecorationLocation.Underline, new Pen(foreground, underlineThicknessInPixels), 0, TextDecorationUnit.Pixel, TextDecorationUnit.Pixel));
                            textDecos.Add(new TextDecoration(TextDecorationLocation.Underline, new Pen(foreground, underlineThicknessInPixels), underlineThicknessInPixels*2.0, TextDecorationUnit.Pixel, TextDecorationUnit.Pixel));
                            break;
                        }
                    case FontUnderlineStyle.DoubleAccounting:
                        {
                            // Accounting underlines use a pen with no brush, whereas the other
                            // styles paint with the foreground brush.
                            textDecos.Add(new TextDecoration(TextDecorationLocation.Underline, new Pen(null, underlineThicknessInPixels), 0, TextDecorationUnit.Pixel, TextDecorationUnit.Pixel));
                            textDecos.Add(new TextDecoration(TextDecorationLocation.Underline, new Pen(null, underlineThicknessInPixels), underlineThicknessInPixels*2.0, TextDecorationUnit.Pixel, TextDecorationUnit.Pixel));
                            break;
                        }
                    case FontUnderlineStyle.Single:
                        {
                            textDecos.Add(new TextDecoration(TextDecorationLocation.Underline, new Pen(foreground, underlineThicknessInPixels), useDoubleLineOffset ? 0 : underlineThicknessInPixels*1.0, TextDecorationUnit.Pixel, TextDecorationUnit.Pixel));
                            break;
                        }
                    case FontUnderlineStyle.SingleAccounting:
                        textDecos.Add(new TextDecoration(TextDecorationLocation.Underline, new Pen(null, underlineThicknessInPixels), useDoubleLineOffset ? 0 : underlineThicknessInPixels*1.0, TextDecorationUnit.Pixel, TextDecorationUnit.Pixel));
                        break;
                }
            }

            if (strikeThrough)
            {
                // When superscript or subscript has shifted the text, the strikethrough is offset
                // by the same pixel amount so that it stays on the moved glyphs.
                if (superSubAdjustment != 0)
                {
                    if (textDecos == null)
                        textDecos = new TextDecorationCollection(1);

                    textDecos.Add(new TextDecoration(TextDecorationLocation.Strikethrough, null, superSubAdjustment, TextDecorationUnit.Pixel, TextDecorationUnit.FontRecommended));
                }
                else if (textDecos == null)
                    textDecos = System.Windows.TextDecorations.Strikethrough;
                else
                    textDecos.Add(new TextDecoration() { Location = TextDecorationLocation.Strikethrough });
            }

            if (textDecos != null)
                textDecos.Freeze();

            return textDecos;
        }

        /// <summary>
        /// The em size is the twips height divided by 15, so 220 twips gives about 14.67 pixels.
        /// The default underline thickness comes from the typeface at this full size, before any
        /// superscript or subscript shrink.
        /// </summary>
        internal static IGTextRunProperties CreateTextRunProperties(string fontName, int fontHeightInTwips, bool italic, bool bold, bool strikeThrough, FontSuperscriptSubscriptStyle superSubStyle, Brush foreground, FontUnderlineStyle underlineStyle, double? underlineThickness, bool useDoubleLineOffset)
        {
            int fontHeight = 0;
            double emSize = 0d;
            double adjustment = 0d;
            fontHeight = fontHeightInTwips;
            emSize = fontHeight / TwipsPerLogicalPixel;
            Typeface typeface = new Typeface(GetFontFamily(fontName), italic ? FontStyles.Italic : FontStyles.Normal, bold ? FontWeights.Bold : FontWeights.Normal, FontStretches.Normal);
            // A thickness supplied by the caller overrides this default derived from the typeface.
            if (underlineThickness == null)
                underlineThickness = typeface.UnderlineThickness * emSize;
            var superAlignment = BaselineAlignment.Baseline;
            TextEffectCollection effects = null;
            // Only one of the two techniques is used, either a baseline alignment or a transform
            // effect, never both. In the baseline case adjustment stays 0, so the strikethrough is
            // not offset.
            if (superSubStyle != FontSuperscriptSubscriptStyle.None)
            {
                if (UseBaselineAlignmentForSuperSubscript)
                {
                    // GetBaselineAlignment shrinks emSize through ref and returns Superscript or
                    // Subscript, which leaves effects null.
                    superAlignment = GetBaselineAlignment(superSubStyle, ref emSize);
                }
                else
                {
                    effects = CreateSuperSubscriptEffects(typeface, ref emSize, superSubStyle, out adjustment);
                }
            }
            // The decorations receive the shift computed from the reduced size, so a strikeout
            // follows the shifted glyphs. The foreground may be null, as WpfTextMetricsProvider
            // passes it.
            TextDecorationCollection textDecos = CreateTextDecorations(strikeThrough, underlineStyle, foreground, underlineThickness.Value, useDoubleLineOffset, adjustment);
            // The run is tagged with the current thread's culture.
            return new IGTextRunProperties(typeface, emSize, foreground, System.Globalization.CultureInfo.CurrentCulture, textDecorations: textDecos,
               baselineAlignment: superAlignment, textEffects: effects);
        }

        /// <summary>
        /// Shrinks emSize by 0.66 and maps the style to the matching WPF alignment only for
        /// superscript or subscript. Any other style returns Baseline with emSize unchanged.
        /// </summary>
        internal static BaselineAlignment GetBaselineAlignment(FontSuperscriptSubscriptStyle style, ref double emSize)
        {
            switch (style)
            {
                case FontSuperscriptSubscriptStyle.Superscript:
                    emSize *= SubscriptSuperscriptFontFactor;
                    return System.Windows.BaselineAlignment.Superscript;
                case FontSuperscriptSubscriptStyle.Subscript:
                    emSize *= SubscriptSuperscriptFontFactor;
                    return System.Windows.BaselineAlignment.Subscript;
            }

            return BaselineAlignment.Baseline;
        }

        /// <summary>
        /// A new FontFamily is built on each call, with no caching here.
        /// </summary>
        internal static FontFamily GetFontFamily(string fontName)
        {
            return new FontFamily(fontName);
        }

        #endregion
    }
}
