/*
 * Works on colors packed into an int as 0xAARRGGBB, one byte per channel. It offers channel
 * access, blending, lightening and darkening, a luminance test and grayscale conversion on that
 * form. Conversions to and from the platform Color type and hex strings are handed to
 * NativeColorUtility, and the native variants convert to the int form, work there and convert
 * back.
 */
using System;
using System.Windows.Media;

namespace Infragistics
{
    public class ColorUtility
    {
        /// <summary>
        /// The &amp; 0xFF mask matters: a color with alpha of 128 or more is a negative int, and
        /// &gt;&gt; sign-extends. For example, CreateColor(128, 16, 32, 48) is negative, yet
        /// getAlpha returns 128.
        /// </summary>
        public static int getAlpha(int color) { return (color >> 24) & 0xFF; }
        public static int getRed(int color) { return (color >> 16) & 0xFF; }
        public static int getGreen(int color) { return (color >> 8) & 0xFF; }
        public static int getBlue(int color) { return color & 0xFF; }
        /// <summary>
        /// Each part is expected to be in 0..255. A larger value spills into the neighbouring
        /// channel's bits; for example, r = 256 sets the lowest alpha bit.
        /// </summary>
        public static int CreateColor(int a, int r, int g, int b) { return (a << 24) | (r << 16) | (g << 8) | (b); }
        public static int CreateColor(int r, int g, int b) { return CreateColor(255, r, g, b); }

        public static int TransitionColor(int from, int to, double percent)
        {
            // Each channel is interpolated separately with CPMathUtility.TransitionDouble and
            // truncated to int.
            int alpha = (int)CPMathUtility.TransitionDouble(getAlpha(from), getAlpha(to), percent);
            int red = (int)CPMathUtility.TransitionDouble(getRed(from), getRed(to), percent);
            int green = (int)CPMathUtility.TransitionDouble(getGreen(from), getGreen(to), percent);
            int blue = (int)CPMathUtility.TransitionDouble(getBlue(from), getBlue(to), percent);
            return CreateColor(alpha, red, green, blue);
        }

        //Color utility methods
        public static bool IsDarkColor(int color)
        {
            // 0 (TransparentColor) counts as not dark. Otherwise alpha is ignored, and the
            // weighted luminance 0.299R + 0.587G + 0.114B is compared against 200. Pure red gives
            // 76.2 (dark); gray 200,200,200 gives 200 (not dark).
            if (color == 0)
            {
                return false;
            }
            int r = getRed(color);
            int g = getGreen(color);
            int b = getBlue(color);
            double result = ((r * 299) + (g * 587) + (b * 114)) / 1000.0;
            return result < 200.0;
        }

        /// <summary>
        /// Opaque black for light colors and opaque white for dark ones. Transparent 0 counts as
        /// light, so it gets black.
        /// </summary>
        public static int ResolveForgroundColorForColor(int color)
        {

            if (!IsDarkColor(color))
            {
                return CreateColor(255, 0, 0, 0);
            }
            else
            {
                return CreateColor(255, 255, 255, 255);
            }
        }

        /// <summary>
        /// Moves the color toward contrast: dark colors are lightened and light ones darkened by
        /// the same percent.
        /// </summary>
        public static int LightenOrDarkenColor(int color, double percent)
        {
            if (IsDarkColor(color))
            {
                return LightenColor(color, percent);
            }
            else
            {
                return DarkenColor(color, percent);
            }
        }

        public static int LightenColor(int color, double percent)
        {
            int alpha = getAlpha(color);
            int red = getRed(color);
            int green = getGreen(color);
            int blue = getBlue(color);

            red = LightenColorPart(red, percent);
            green = LightenColorPart(green, percent);
            blue = LightenColorPart(blue, percent);

            return CreateColor(alpha, red, green, blue);
        }

        private static int LightenColorPart(int part, double percent)
        {
            // Adds percent of 255, capped at 255. If that leaves the part unchanged (already 255,
            // or a step under 1), it subtracts part * percent instead. For example, 255 at 0.2
            // gives 255 - 51 = 204, so a saturated channel moves down rather than staying put.
            int result = (int)Math.Min(255, part + ((255) * percent));
            if (result == part)
            {
                result -= (int)(part * percent);
            }
            return result;
        }

        public static int DarkenColor(int color, double percent)
        {
            int alpha = getAlpha(color);
            int red = getRed(color);
            int green = getGreen(color);
            int blue = getBlue(color);

            red = DarkenColorPart(red, percent);
            green = DarkenColorPart(green, percent);
            blue = DarkenColorPart(blue, percent);

            return CreateColor(alpha, red, green, blue);
        }

        private static int DarkenColorPart(int part, double percent)
        {
            // Subtracts percent of 255, floored at 0. If that leaves the part unchanged, it adds
            // part * percent instead. For example, 100 at 0.2 gives 49; a channel at 0 stays 0
            // because part * percent is 0.
            int result = (int)Math.Max(0, part - ((255) * percent));
            if (result == part)
            {
                result += (int)(part * percent);
            }
            return result;
        }

        public static int ApplyAlphaToColor(int alpha, int c)
        {
            return CreateColor(alpha, getRed(c), getGreen(c), getBlue(c));
        }

        public static Color ApplyAlphaToNativeColor(int alpha, Color c)
        {
            int cInt = NativeColorUtility.ConvertNativeColorToInt(c);
            return CreateNativeColor(alpha, getRed(cInt), getGreen(cInt), getBlue(cInt));

        }

        public static int TransitionAlpha(int c, double percent)
        {
            int currentAlpha = getAlpha(c);
            // The new alpha is about currentAlpha * percent. For example, alpha 200 at 0.25 gives
            // 200 - 150 = 50; percent 1 keeps the alpha.
            int newAlpha = currentAlpha - (int)((currentAlpha) * (1.0 - percent));
            return CreateColor(newAlpha, getRed(c), getGreen(c), getBlue(c));
        }

        public static Color ConvertToNative(int color)
        {
            return NativeColorUtility.ConvertIntToNativeColor(color);
        }

        public static Color CreateNativeColor(int a, int r, int g, int b)
        {
            return NativeColorUtility.ConvertIntToNativeColor(CreateColor(a, r, g, b));
        }

        public static int ConvertToInt(Color color)
        {
            return NativeColorUtility.ConvertNativeColorToInt(color);
        }

        public static bool ColorsAreEqual(int color, int compareTo)
        {
            return NativeColorUtility.ColorsAreEqual(color, compareTo);
        }

        public static string ConvertColorIntToRGBHexString(int color)
        {
            return NativeColorUtility.ConvertColorIntToRGBHexString(color);
        }

        public static string ConvertNativeToRGBHexString(Color color)
        {
            return NativeColorUtility.ConvertColorIntToRGBHexString(NativeColorUtility.ConvertNativeColorToInt(color));
        }

        public static int ConvertHexStringToColorInt(string hex)
        {
            return NativeColorUtility.ConvertHexStringToColorInt(hex);
        }

        public static int ConvertColorToGrayScale(int c)
        {
            // Luma-weighted gray. The three-argument CreateColor makes the result opaque whatever
            // the input alpha; pure red gives gray 76.
            int gray = (int)(0.2989 * getRed(c) + 0.587 * getGreen(c) + 0.114 * getBlue(c));

            return CreateColor(gray, gray, gray);
        }

        public static int DesaturateColor(int color, double percent)
        {
            // The result is always gray (r = g = b) with the input alpha kept. Its level is V * (1
            // - S * percent) * 255, where V is the largest channel and S = (max - min) / max. For
            // example, pure red at percent 0.5 gives 1 * (1 - 0.5) * 255 = 127.
            double r = getRed(color) / 255.0;
            double g = getGreen(color) / 255.0;
            double b = getBlue(color) / 255.0;

            // Desaturate the color (from http://www.easyrgb.com/index.php?X=MATH&H=18#text18)
            double S2 = 0.0, V2;
            double min1 = Math.Min(r, g);
            min1 = Math.Min(min1, b);
            double max1 = Math.Max(r, g);
            max1 = Math.Max(max1, b);
            V2 = max1;
            double delta = max1 - min1;
            if (max1 != 0)
            {
                S2 = delta / max1;
                S2 *= percent;
                int newCompR = (int)(V2 * (1.0 - S2) * 255.0);
                return CreateColor(getAlpha(color), newCompR, newCompR, newCompR);
            }
            else
            {
                // r = g = b = 0
                return color;
            }
        }

        public static int TransparentColor
        {
            // All channels zero, including alpha.
            get { return 0; }
        }

        /// <summary>
        /// Standard over-blend per channel with alpha in 0..1; the result is opaque. For example,
        /// foreground 255 over background 0 at alpha 0.5 gives 127.
        /// </summary>
        public static int CalcluateColorOverColorWithAlpha(int foreground, int background, double alpha)
        {
            return CreateColor(255, ApplyAlphaForPart(getRed(foreground), getRed(background), alpha), ApplyAlphaForPart(getGreen(foreground), getGreen(background), alpha), ApplyAlphaForPart(getBlue(foreground), getBlue(background), alpha));
        }

        private static int ApplyAlphaForPart(int p0, int p1, double alpha)
        {
            return (int)((p0 * alpha + p1 * (1 - alpha)));
        }

        /// <summary>
        /// Works in place: each to[i] is replaced by the transition from from[i] to the old to[i].
        /// The loop runs over from.Length, so to must be at least that long. A null in either array
        /// makes it return without changes.
        /// </summary>
        public static void TransitionColorArray(int[] from, int[] to, double percent)
        {
            if (from == null || to == null)
            {
                return;
            }

            int length = from.Length;
            for (int i = 0; i < length; ++i)
            {
                to[i] = TransitionColor(from[i], to[i], percent);
            }
        }
    }
}
