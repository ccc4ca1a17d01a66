// Stands in for the vendor core's brush blending (BrushUtil, InterpolationMode), which no part holds;
// written from TreemapNodeFrame, which blends node brushes in OKLCH while a frame animates.
using System;
using System.Windows.Media;

namespace Infragistics.Reveal
{
    internal enum InterpolationMode
    {
        OKLCH
    }

    internal static class BrushUtil
    {
        // Blends from (p = 0) to (p = 1) in OKLCH: lightness, chroma and hue (the short way round) and alpha.
        // A null brush counts as the other colour made transparent; brushes that are not solid colours
        // switch over at p = 0.5.
        public static Brush GetInterpolation(Brush from, double p, Brush to, InterpolationMode mode)
        {
            if (from == null && to == null)
                return null;
            SolidColorBrush a = from as SolidColorBrush, b = to as SolidColorBrush;
            if ((from != null && a == null) || (to != null && b == null))
                return p < 0.5 ? from : to;

            Color ca = a != null ? a.Color : Color.FromArgb(0, b.Color.R, b.Color.G, b.Color.B);
            Color cb = b != null ? b.Color : Color.FromArgb(0, ca.R, ca.G, ca.B);
            double[] x = ToOklch(ca), y = ToOklch(cb);
            if (x[1] < 1e-4) x[2] = y[2];
            if (y[1] < 1e-4) y[2] = x[2];
            double dh = y[2] - x[2];
            if (dh > Math.PI) dh -= 2 * Math.PI;
            if (dh < -Math.PI) dh += 2 * Math.PI;
            byte alpha = ToByte((ca.A + (cb.A - ca.A) * p) / 255.0);
            return new SolidColorBrush(FromOklch(alpha, x[0] + (y[0] - x[0]) * p, x[1] + (y[1] - x[1]) * p, x[2] + dh * p));
        }

        private static double[] ToOklch(Color c)
        {
            double r = ToLinear(c.R), g = ToLinear(c.G), b = ToLinear(c.B);
            double l = Cbrt(0.4122214708 * r + 0.5363325363 * g + 0.0514459929 * b);
            double m = Cbrt(0.2119034982 * r + 0.6806995451 * g + 0.1073969566 * b);
            double s = Cbrt(0.0883024619 * r + 0.2817188376 * g + 0.6299787005 * b);
            double L = 0.2104542553 * l + 0.7936177850 * m - 0.0040720468 * s;
            double A = 1.9779984951 * l - 2.4285922050 * m + 0.4505937099 * s;
            double B = 0.0259040371 * l + 0.7827717662 * m - 0.8086757660 * s;
            return new[] { L, Math.Sqrt(A * A + B * B), Math.Atan2(B, A) };
        }

        private static Color FromOklch(byte alpha, double L, double C, double h)
        {
            double A = C * Math.Cos(h), B = C * Math.Sin(h);
            double l = Math.Pow(L + 0.3963377774 * A + 0.2158037573 * B, 3);
            double m = Math.Pow(L - 0.1055613458 * A - 0.0638541728 * B, 3);
            double s = Math.Pow(L - 0.0894841775 * A - 1.2914855480 * B, 3);
            return Color.FromArgb(alpha,
                ToByte(FromLinear(4.0767416621 * l - 3.3077115913 * m + 0.2309699292 * s)),
                ToByte(FromLinear(-1.2684380046 * l + 2.6097574011 * m - 0.3413193965 * s)),
                ToByte(FromLinear(-0.0041960863 * l - 0.7034186147 * m + 1.7076147010 * s)));
        }

        private static double ToLinear(byte v)
        {
            double c = v / 255.0;
            return c <= 0.04045 ? c / 12.92 : Math.Pow((c + 0.055) / 1.055, 2.4);
        }

        private static double FromLinear(double c)
        {
            return c <= 0.0031308 ? 12.92 * c : 1.055 * Math.Pow(c, 1 / 2.4) - 0.055;
        }

        private static double Cbrt(double v)
        {
            return Math.Sign(v) * Math.Pow(Math.Abs(v), 1.0 / 3);
        }

        private static byte ToByte(double v)
        {
            return (byte)Math.Round(Math.Max(0, Math.Min(1, v)) * 255);
        }
    }
}
