/*
 * Converts between CSS-style color and gradient strings and the portable Color and Brush types. On
 * input, StringToBrush sends strings containing a gradient keyword to BrushFromGradientString and
 * everything else through StringToRGBA and StringToColor. The gradient parser splits the string
 * into an optional direction piece plus color stops, turns the direction into start and end points
 * on a unit square, and fills in missing stop offsets with FixUnsetOffsets. On output,
 * BrushToString writes either a linear-gradient string, with the angle recovered from the brush's
 * points, or a single rgba() value. The only shared state is the static named-color table, which
 * this code only reads.
 */
using System;
using System.Collections.Generic;


using System.Globalization;
using System.Text;
using System.Text.RegularExpressions;
using Infragistics.Portable.Graphics.Media;
using Infragistics.Portable;

namespace Infragistics
{
    /// <summary>
    /// Provides read/write access to various color arrays and properties.
    /// </summary>        
    internal class CSSColorUtil
    {
        /// <summary>
        /// Maps a lowercase, space-free color name to six hex digits in RRGGBB order. StringToRGBA
        /// looks a name up by exact key and then swaps in the hex string, so a named color is
        /// decoded by the six-digit hex branch.
        /// </summary>
        private static Dictionary<string, string> _wellKnownColors = new Dictionary<string, string>
        {
            {"aliceblue", "f0f8ff"},
            {"antiquewhite", "faebd7"},
            {"aqua", "00ffff"},
            {"aquamarine", "7fffd4"},
            {"azure", "f0ffff"},
            {"beige", "f5f5dc"},
            {"bisque", "ffe4c4"},
            {"black", "000000"},
            {"blanchedalmond", "ffebcd"},
            {"blue", "0000ff"},
            {"blueviolet", "8a2be2"},
            {"brown", "a52a2a"},
            {"burlywood", "deb887"},
            {"cadetblue", "5f9ea0"},
            {"chartreuse", "7fff00"},
            {"chocolate", "d2691e"},
            {"coral", "ff7f50"},
            {"cornflowerblue", "6495ed"},
            {"cornsilk", "fff8dc"},
            {"crimson", "dc143c"},
            {"cyan", "00ffff"},
            {"darkblue", "00008b"},
            {"darkcyan", "008b8b"},
            {"darkgoldenrod", "b8860b"},
            {"darkgray", "a9a9a9"},
            {"darkgreen", "006400"},
            {"darkkhaki", "bdb76b"},
            {"darkmagenta", "8b008b"},
            {"darkolivegreen", "556b2f"},
            {"darkorange", "ff8c00"},
            {"darkorchid", "9932cc"},
            {"darkred", "8b0000"},
            {"darksalmon", "e9967a"},
            {"darkseagreen", "8fbc8f"},
            {"darkslateblue", "483d8b"},
            {"darkslategray", "2f4f4f"},
            {"darkturquoise", "00ced1"},
            {"darkviolet", "9400d3"},
            {"deeppink", "ff1493"},
            {"deepskyblue", "00bfff"},
            {"dimgray", "696969"},
            {"dodgerblue", "1e90ff"},
            {"feldspar", "d19275"},
            {"firebrick", "b22222"},
            {"floralwhite", "fffaf0"},
            {"forestgreen", "228b22"},
            {"fuchsia", "ff00ff"},
            {"gainsboro", "dcdcdc"},
            {"ghostwhite", "f8f8ff"},
            {"gold", "ffd700"},
            {"goldenrod", "daa520"},
            {"gray", "808080"},
            {"green", "008000"},
            {"greenyellow", "adff2f"},
            {"honeydew", "f0fff0"},
            {"hotpink", "ff69b4"},
            {"indianred", "cd5c5c"},
            {"indigo", "4b0082"},
            {"ivory", "fffff0"},
            {"khaki", "f0e68c"},
            {"lavender", "e6e6fa"},
            {"lavenderblush", "fff0f5"},
            {"lawngreen", "7cfc00"},
            {"lemonchiffon", "fffacd"},
            {"lightblue", "add8e6"},
            {"lightcoral", "f08080"},
            {"lightcyan", "e0ffff"},
            {"lightgoldenrodyellow", "fafad2"},
            {"lightgrey", "d3d3d3"},
            {"lightgreen", "90ee90"},
            {"lightpink", "ffb6c1"},
            {"lightsalmon", "ffa07a"},
            {"lightseagreen", "20b2aa"},
            {"lightskyblue", "87cefa"},
            {"lightslateblue", "8470ff"},
            {"lightslategray", "778899"},
            {"lightsteelblue", "b0c4de"},
            {"lightyellow", "ffffe0"},
            {"lime", "00ff00"},
            {"limegreen", "32cd32"},
            {"linen", "faf0e6"},
            {"magenta", "ff00ff"},
            {"maroon", "800000"},
            {"mediumaquamarine", "66cdaa"},
            {"mediumblue", "0000cd"},
            {"mediumorchid", "ba55d3"},
            {"mediumpurple", "9370d8"},
            {"mediumseagreen", "3cb371"},
            {"mediumslateblue", "7b68ee"},
            {"mediumspringgreen", "00fa9a"},
            {"mediumturquoise", "48d1cc"},
            {"mediumvioletred", "c71585"},
            {"midnightblue", "191970"},
            {"mintcream", "f5fffa"},
            {"mistyrose", "ffe4e1"},
            {"moccasin", "ffe4b5"},
            {"navajowhite", "ffdead"},
            {"navy", "000080"},
            {"oldlace", "fdf5e6"},
            {"olive", "808000"},
            {"olivedrab", "6b8e23"},
            {"orange", "ffa500"},
            {"orangered", "ff4500"},
            {"orchid", "da70d6"},
            {"palegoldenrod", "eee8aa"},
            {"palegreen", "98fb98"},
            {"paleturquoise", "afeeee"},
            {"palevioletred", "d87093"},
            {"papayawhip", "ffefd5"},
            {"peachpuff", "ffdab9"},
            {"peru", "cd853f"},
            {"pink", "ffc0cb"},
            {"plum", "dda0dd"},
            {"powderblue", "b0e0e6"},
            {"purple", "800080"},
            {"red", "ff0000"},
            {"rosybrown", "bc8f8f"},
            {"royalblue", "4169e1"},
            {"saddlebrown", "8b4513"},
            {"salmon", "fa8072"},
            {"sandybrown", "f4a460"},
            {"seagreen", "2e8b57"},
            {"seashell", "fff5ee"},
            {"sienna", "a0522d"},
            {"silver", "c0c0c0"},
            {"skyblue", "87ceeb"},
            {"slateblue", "6a5acd"},
            {"slategray", "708090"},
            {"snow", "fffafa"},
            {"springgreen", "00ff7f"},
            {"steelblue", "4682b4"},
            {"tan", "d2b48c"},
            {"teal", "008080"},
            {"thistle", "d8bfd8"},
            {"tomato", "ff6347"},
            {"turquoise", "40e0d0"},
            {"violet", "ee82ee"},
            {"violetred", "d02090"},
            {"wheat", "f5deb3"},
            {"white", "ffffff"},
            {"whitesmoke", "f5f5f5"},
            {"yellow", "ffff00"},
            {"yellowgreen", "9acd32"},
        };

        #region Utility Methods

        /// <summary>
        /// TryParse sets result to 0 when parsing fails, so bad text yields 0. The invariant
        /// culture keeps results independent of the thread culture. Callers cast the result to
        /// byte, which keeps only the low 8 bits, so 300 becomes 44.
        /// </summary>
        private static int ParseInvariantInt(string str)
        {
            int result = 0;
            Int32.TryParse(str, NumberStyles.Integer, CultureInfo.InvariantCulture, out result);
            return result;
        }

        /// <summary>
        /// Returns 0 on failure, as ParseInvariantInt does. NumberStyles.Float accepts a decimal
        /// point and an exponent, so both "0.5" and "5e-1" give 0.5.
        /// </summary>
        private static double ParseInvariantDouble(string str)
        {
            double result = 0;
            Double.TryParse(str, NumberStyles.Float, CultureInfo.InvariantCulture, out result);
            return result;
        }

        // Converts an integer value to a byte array of: [A,R,G,B]
        internal static byte[] IntToArgb(int value)
        {
            // The long mask promotes value to long, and the shift brings bits 24 to 31 down to
            // 0..255. For example, 0x80FF0000 gives A=0x80, R=0xFF, G=0, B=0.
            byte byteA = (byte)((value & 0xFF000000L) >> 24);
            byte byteR = (byte)((value & 0xFF0000) >> 16);
            byte byteG = (byte)((value & 0xFF00) >> 8);
            byte byteB = (byte)((value & 0xFF));
            return new byte[] { byteA, byteR, byteG, byteB };
        }

        #endregion // Utility Methods

        /// <summary>
        /// StringToRGBA returns [R,G,B,A], but Color.FromArgb takes alpha first, so index 3 goes
        /// first.
        /// </summary>
        internal static Color StringToColor(string str)
        {
            byte[] colorBytes = StringToRGBA(str);
            return Color.FromArgb(colorBytes[3], colorBytes[0], colorBytes[1], colorBytes[2]);
        }

        /// <summary>
        /// Starts from opaque black, so any string that no branch recognizes, or that has the wrong
        /// number of parts, comes back as [0,0,0,255]. The result is ordered R, G, B, A.
        /// </summary>
        internal static byte[] StringToRGBA(string str)
        {
            byte r = 0, g = 0, b = 0, a = 255;

            // If its a transparent color value
            string lowerStr = str.Replace(" ", "").ToLower();
            // "transparent" becomes four zero bytes, which is black with zero alpha. The prefix
            // tests below check str rather than lowerStr, so only lowercase "rgb"/"rgba" at the
            // very start of the string are recognized.
            if (lowerStr == "transparent")
            {
                return new byte[4];
            }
            // If its using a well-known color string.
            if (_wellKnownColors.ContainsKey(lowerStr))
            {
                // The name is replaced by its hex digits, which then fall through to the hex
                // branch with a length of six.
                str = _wellKnownColors[lowerStr];
            }

            // If it has rgba notation
            if (str.StartsWith("rgba"))
            {
                // This branch needs exactly four comma-separated parts. Alpha is read as a 0..1
                // fraction and scaled, so 0.5 * 255 = 127.5 truncates to 127.
                str = str.Replace("rgba", "").Replace(" ", "").Replace("(", "").Replace(")", "");
                string[] pieces = str.Split(',');
                if (pieces.Length == 4)
                {
                    r = (byte)ParseInvariantInt(pieces[0]);
                    g = (byte)ParseInvariantInt(pieces[1]);
                    b = (byte)ParseInvariantInt(pieces[2]);
                    a = (byte)(ParseInvariantDouble(pieces[3]) * 255);
                }
            }

            // If it has rbg notation            
            else if (str.StartsWith("rgb"))
            {
                // This is reached only when the rgba test failed, because "rgba" also starts with
                // "rgb". Exactly three parts are needed, and alpha stays at 255.
                str = str.Replace("rgb", "").Replace(" ", "").Replace("(", "").Replace(")", "");
                string[] pieces = str.Split(',');
                if (pieces.Length == 3)
                {
                    r = (byte)ParseInvariantInt(pieces[0]);
                    g = (byte)ParseInvariantInt(pieces[1]);
                    b = (byte)ParseInvariantInt(pieces[2]);
                }
            }

            // Assuming hex notation
            else
            {
                // Any other string is treated as hex with '#' and spaces removed. The length picks
                // the layout, and lengths other than 8, 6 or 3 leave the default opaque black.
                str = str.Replace("#", "").Replace(" ", "");
                // AARRGGBB
                if (str.Length == 8)
                {
                    // In eight-digit form alpha comes first: "80ff0000" gives A=128, R=255, G=0,
                    // B=0. Because the next test is a separate if on a different length, it cannot
                    // also fire.
                    a = (byte)(HexToInt(str.Substring(0, 2)));
                    r = (byte)(HexToInt(str.Substring(2, 2)));
                    g = (byte)(HexToInt(str.Substring(4, 2)));
                    b = (byte)(HexToInt(str.Substring(6, 2)));
                }
                // RRGGBB
                if (str.Length == 6)
                {
                    r = (byte)(HexToInt(str.Substring(0, 2)));
                    g = (byte)(HexToInt(str.Substring(2, 2)));
                    b = (byte)(HexToInt(str.Substring(4, 2)));
                }
                else if (str.Length == 3)
                {
                    // Three-digit shorthand doubles each digit: "f80" becomes "ff", "88", "00",
                    // which is 255, 136, 0.
                    r = (byte)(HexToInt(str.Substring(0, 1) + str.Substring(0, 1)));
                    g = (byte)(HexToInt(str.Substring(1, 1) + str.Substring(1, 1)));
                    b = (byte)(HexToInt(str.Substring(2, 1) + str.Substring(2, 1)));
                }
            }
            return new byte[] { r, g, b, a };
        }

        /// <summary>
        /// Returns 0 for text that is not valid hex, so a bad digit pair yields a zero channel
        /// instead of an exception.
        /// </summary>
        private static int HexToInt(string val)
        {
            int retVal;
            if (Int32.TryParse(val, NumberStyles.HexNumber, CultureInfo.InvariantCulture, out retVal))
            {
                return retVal;
            }
            return 0;
        }

        /// <summary>
        /// Gradient strings may produce null when the stop regex finds nothing. Otherwise the
        /// result is a plain Brush whose Color comes from StringToColor.
        /// </summary>
        public static Brush StringToBrush( string str )
        {
            if ( IsGradient( str ) )
            {
                return BrushFromGradientString( str );
            }
            else
            {
                return new Brush() { Color = StringToColor( str ) };
            }
        }

        public static bool IsGradient( string value )
        {
            // This is a case-sensitive substring test, so the keyword can appear anywhere in the
            // string.
            return value.Contains("linear-gradient") || value.Contains("radial-gradient");
        }

        /// <summary>
        /// Parses a CSS gradient into a LinearGradientBrush, and radial-gradient input gives the
        /// same brush type. For "linear-gradient(to right, red, blue 80%)", the matches are "to
        /// right,", " red," and " blue 80%)". The "linear-gradient(" prefix is skipped because no
        /// piece may contain a parenthesis unless it is an hsl(), rgb() or rgba() group. Those
        /// groups are matched whole, so the commas inside them do not split a stop.
        /// </summary>
        public static Brush BrushFromGradientString(string value)
        {
            Regex matchStops = new Regex("hsl\\([\\s\\S]+?\\)[\\s\\S]*?[,\\)]|rgba?\\([\\s\\S]+?\\)[\\s\\S]*?[,\\)]|[^\\(\\)]*?[,\\)]", RegexOptions.IgnoreCase|RegexOptions.Multiline);
            Regex matchOffset = new Regex("\\s*\\d*\\.?\\d*%\\s*$");
            Regex matchLTrim = new Regex("^\\s\\s*");
            Regex matchRTrim = new Regex("\\s\\s*$");
            Regex matchDelim = new Regex("[,\\)]?$");
            string val;

            MatchCollection matches = matchStops.Matches(value);
            int startstop = 1;
            int stopindex = 0;
            int offsetindex;
            int matchcount;
            bool allStopsSet = false;
            GradientStop[] stops;

            // No matched pieces means nothing could be parsed, so the method returns null instead
            // of a brush.
            if (matches == null || matches.Count == 0)
            {
                return null;
            }
            LinearGradientBrush brush = new LinearGradientBrush();
            matchcount = matches.Count;
            
            // The first piece counts as a direction only if it contains the word "to" or the text
            // "deg". In that case it becomes the brush's start and end points and is left out of
            // the stops array. Otherwise every piece is a stop, and the start and end points keep
            // whatever the LinearGradientBrush constructor sets.
            val = matches[0].Groups[0].Value;
            if(Regex.IsMatch(val, "\\bto\\b") || val.Contains("deg")) {
                // First match was angle.
                Point[] angle = CalculatePointsFromAngle( AngleFromString(val) );
                brush.StartX = angle[0].X;
                brush.StartY = angle[0].Y;
                brush.EndX = angle[1].X;
                brush.EndY = angle[1].Y;
                stops = new GradientStop[matchcount-1];
            } else {
                // Result didnt start with angle, angle was left out, stops follow
                stops = new GradientStop[matchcount];
                startstop = 0;
            }

            // Each stop piece is trimmed of surrounding whitespace and of its trailing comma or
            // parenthesis before its offset is looked for.
            for (int i = startstop; i < matchcount; i++)
            {
                GradientStop stop = new GradientStop();
                val = matches[i].Groups[0].Value;
                // If leading white space, remove
				val = matchLTrim.Replace(val, "");
				// If trailing white space, remove
				val = matchRTrim.Replace(val, "");
				// Trailing comma and paren
				val = matchDelim.Replace(val, "");

				// matchOffset finds a trailing percentage together with the whitespace before it.
				// For "red 25%" the match starts at index 3 (the space), so the color is "red" and
				// Substring(4) gives "25%", which becomes 0.25.
				Match offSet = matchOffset.Match(val);
				if (!offSet.Success)
				{
					offsetindex = -1;
				}
				else
				{
					offsetindex = offSet.Index;
				}
                if (offsetindex != -1)
                {
                    stop.Color = StringToColor(val.Substring(0, offsetindex ));
                    stop.Offset = (Double.Parse(val.Substring(offsetindex + 1).Replace("%", "")) / 100);                    
                } else {
                    stop.Color = StringToColor(val);
                    stop.Offset = -1;
                    // -1 marks an offset the string did not give. The flag records that at least
                    // one stop needs filling in after the loop.
                    allStopsSet = true;
                }
                stops[stopindex] = stop;
                stopindex++;
            }
            if (allStopsSet)
            {
                // An unset first stop gets 0 and an unset last stop gets 1, so FixUnsetOffsets has
                // fixed ends to interpolate between.
                if (stops[0].Offset == -1)
                {
                    stops[0].Offset = 0;
                }
                if (stops[stops.Length - 1].Offset == -1)
                {
                    stops[stops.Length - 1].Offset = 1;
                }
                FixUnsetOffsets(stops);
            }
            brush.GradientStops = stops;
            return brush;
        }

        /// <summary>
        /// Spreads unset (-1) offsets evenly between the nearest set neighbours, and raises any set
        /// offset that is below an earlier one to the running maximum. For offsets [0, -1, -1,
        /// 0.9], delta is (0.9 - 0) / 3 = 0.3, so the middle stops get 0.3 and 0.6. For [0, 0.5,
        /// 0.3], the last offset becomes 0.5.
        /// </summary>
        private static void FixUnsetOffsets(GradientStop[] stops)
        {
            int unset = -1;
            double prevoffset = -1;
            double newoffset = 0;
            double delta;
            int i;
            bool inTransit = false;
            for (i = unset + 1; i < stops.Length; i++)
            {
                GradientStop stop = stops[i];
                if (stop.Offset != -1)
                {
                    prevoffset = Math.Max(prevoffset, stop.Offset);
                    stop.Offset = prevoffset;
                    if (inTransit)
                    {
                        int j = 1;
                        // unset holds the index of the last set stop, so i - unset is the number
                        // of steps across the gap. The j-th stop in the gap gets newoffset + delta
                        // * j.
                        delta = (prevoffset - newoffset) / (i - unset);
                        for (int k = unset + 1; k < i; k++)
                        {
                            stops[k].Offset = newoffset + (delta * j);
                            j++;
                        }
                        inTransit = false;
                    }
                    unset = i;
                    newoffset = prevoffset;
                }
                else
                {
                    inTransit = true;
                }
            }
        }

        // Render angle from string value
        private static double AngleFromString(string value)
        {
            // Each pattern allows any whitespace between the words and ignores case. Angles follow
            // CSS, where 0 means "to top" and angles increase clockwise.
            Regex to_top = new Regex("to\\s*top\\s*", RegexOptions.IgnoreCase);
            Regex to_right_top = new Regex("to\\s*right\\s*top\\s*", RegexOptions.IgnoreCase);
            Regex to_right = new Regex("to\\s*right\\s*", RegexOptions.IgnoreCase);
            Regex to_right_bottom = new Regex("to\\s*right\\s*bottom\\s*", RegexOptions.IgnoreCase);
            Regex to_bottom = new Regex("to\\s*bottom\\s*", RegexOptions.IgnoreCase);
            Regex to_left_bottom = new Regex("to\\s*left\\s*bottom\\s*", RegexOptions.IgnoreCase);
            Regex to_left = new Regex("to\\s*left\\s*", RegexOptions.IgnoreCase);
            Regex to_left_top = new Regex("to\\s*left\\s*top\\s*", RegexOptions.IgnoreCase);

            // Any string containing "deg" is parsed as a number once "deg" is removed.
            if (value.Contains("deg"))
            {
                return Double.Parse(value.Replace("deg", ""));
            }
            else if (to_top.IsMatch(value))
            {
                return 0;
            }
            else if (to_right_top.IsMatch(value))
            {
                return 45;
            }
            else if (to_right_bottom.IsMatch(value))
            {
                return 135;
            }
            else if (to_right.IsMatch(value))
            {
                return 90;
            }
            else if (to_bottom.IsMatch(value))
            {
                return 180;
            }
            else if (to_left_bottom.IsMatch(value))
            {
                return 225;
            }
            else if (to_left_top.IsMatch(value))
            {
                return 315;
            }
            else if (to_left.IsMatch(value))
            {
                return 270;
            }
            else
            {
                // Assume its turned bottom
                return 180;
            }
        }

        private static double Radians(double degrees)
        {
            // Converts degrees to radians for Math.Tan. For example, 45 becomes PI/4.
            return Math.PI * degrees / 180;
        }

        // Render LinearGradientBrush points from angle
        private static Point[] CalculatePointsFromAngle(double inputAngle)
        {
            // The points lie on a unit square where Y=1 is the bottom edge and Y=0 the top. Each
            // pair is mirrored through the centre (0.5, 0.5), and the tangent slides the points
            // along an edge. At 0 degrees, r=0 gives start (0.5,1) and end (0.5,0). At 45 degrees,
            // r=1 gives start (0,1) and end (1,0). At 90 degrees, the (45,90] branch gives start
            // (0,0.5) and end (1,0.5).
            Point[] endPoints = new Point[2];
            Point sPoint = new Point();
            Point ePoint = new Point();
            // The angle is wrapped into 0..360 first, so each branch only has to handle one eighth
            // of the circle.
            double angle = SimplifyAngle(inputAngle);

            if (angle >= 0 && angle <= 45)
            {
                // GradientStops Clockwise from top
                double r = Math.Tan(Radians(angle));
                sPoint.X = 0.5 - 0.5 * r;
                sPoint.Y = 1;
                ePoint.X = 0.5 + 0.5 * r;
                ePoint.Y = 0;
            }
            else if (angle > 180 && angle <= 225)
            {
                // Start quadrant Clockwise from Left-Bottom
                double r = Math.Tan(Radians(angle - 180));
                sPoint.X = 0.5 + 0.5 * r;
                sPoint.Y = 0;
                ePoint.X = 0.5 - 0.5 * r;
                ePoint.Y = 1;
            }
            else if (angle > 135 && angle <= 180)
            {
                // Start quadrant Clockwise from Top
                double r = Math.Tan(Radians(180 - angle));
                sPoint.X = 0.5 - 0.5 * r;
                sPoint.Y = 0;
                ePoint.X = 0.5 + 0.5 * r;
                ePoint.Y = 1;
            }
            else if (angle > 315 && angle < 360)
            {
                // Start quadrant Clockwise from Right-Top
                double r = Math.Tan(Radians(360 - angle));
                sPoint.X = 0.5 + 0.5 * r;
                sPoint.Y = 1;
                ePoint.X = 0.5 - 0.5 * r;
                ePoint.Y = 0;
            }
            else if (angle > 45 && angle <= 90)
            {
                // End quadrant Counter Clockwise from Right
                double r = Math.Tan(Radians(90 - angle));
                ePoint.Y = 0.5 - 0.5 * r;
                ePoint.X = 1;
                sPoint.Y = 0.5 + 0.5 * r;
                sPoint.X = 0;
            }
            else if (angle > 90 && angle <= 135)
            {
                // End quadrant Clockwise from Right
                double r = Math.Tan(Radians(angle - 90));
                ePoint.Y = 0.5 + 0.5 * r;
                ePoint.X = 1;
                sPoint.Y = 0.5 - 0.5 * r;
                sPoint.X = 0;
            }
            else if (angle > 225 && angle <= 270)
            {
                // End quadrant Clockwise from Left
                double r = Math.Tan(Radians(270 - angle));
                sPoint.Y = 0.5 - 0.5 * r;
                sPoint.X = 1;
                ePoint.Y = 0.5 + 0.5 * r;
                ePoint.X = 0;
            }
            else if (angle > 270 && angle <= 315)
            {
                // End quadrant Clockwise from Left
                double r = Math.Tan(Radians(angle - 270));
                sPoint.Y = 0.5 + 0.5 * r;
                sPoint.X = 1;
                ePoint.Y = 0.5 - 0.5 * r;
                ePoint.X = 0;
            }
            endPoints[0] = sPoint;
            endPoints[1] = ePoint;
            return endPoints;
        }

        // Calculurate renderable angle from LinearGradient points
        private static double CalculateAngleFromPoints(Point[] points)
        {
            Point sPoint = points[0];
            Point ePoint = points[1];
            // A NaN coordinate is replaced by the 0-degree default point, which is (0.5,1) for the
            // start and (0.5,0) for the end.
            if (double.IsNaN(sPoint.X) || double.IsNaN(sPoint.Y))
            {
                sPoint = new Point(0.5, 1);
            }
            if (double.IsNaN(ePoint.X) || double.IsNaN(ePoint.Y))
            {
                ePoint = new Point(0.5, 0);
            }
            // The atan2 of the end minus the start is shifted by PI/2 so that pointing up reads as
            // 0. From (0.5,1) to (0.5,0), atan2(-1,0) = -PI/2, and adding PI/2 gives 0. From
            // (0,0.5) to (1,0.5), the sum is PI/2, which is the 90-degree direction. SimplifyAngle
            // then wraps the result.
            double angle = MathUtil.Degrees(Math.Atan2(ePoint.Y - sPoint.Y, ePoint.X - sPoint.X) + Math.PI / 2);
            return SimplifyAngle(angle);
        }

        public static string BrushToString(Brush value)
        {
            // Only a LinearGradientBrush is written as a gradient. Any other Brush is written
            // through its Color alone.
            if (value is LinearGradientBrush)
            {
                return LinearGradientBrushToString((LinearGradientBrush)value);
            }
            return SolidColorBrushToString(value);
        }

        private static double SimplifyAngle(double angle)
        {
            // NaN and infinity are returned unchanged, because subtracting 360 from infinity
            // leaves infinity and the loop would never end.
            if (double.IsNaN(angle) || double.IsInfinity(angle))
            {
                return angle;
            }
            // Wraps into 0..360 with 360 itself kept, since the loop runs only while the angle is
            // above 360. For example, 450 becomes 90 and -90 becomes 270.
            while (angle > 360)
            {
                angle -= 360;
            }
            while (angle < 0)
            {
                angle += 360;
            }
            return angle;
        }


        private static string LinearGradientBrushToString(LinearGradientBrush value)
        {
            // The output looks like "linear-gradient( 90deg, rgba(255, 0, 0, 1) 0%, ...)". Its
            // first piece contains "deg", so BrushFromGradientString reads it back as the
            // direction.
            double angle = CalculateAngleFromPoints(new Point[]{ new Point(value.StartX, value.StartY), new Point( value.EndX, value.EndY )});
            StringBuilder sb = new StringBuilder();
            sb.Append("linear-gradient( ");
            sb.Append(angle.ToString(CultureInfo.InvariantCulture));
            sb.Append("deg");
            // A null or empty stop list writes only the angle and the closing parenthesis.
            if ( value.GradientStops != null && value.GradientStops.Length != 0 )
            {
                foreach (var stop in value.GradientStops)
                {
                    sb.Append(", ");
                    sb.Append(ColorToString(stop.Color));
                    // Offsets are written as percentages from 0 to 100. For example,
                    // 0.25 is written as " 25%".
                    if (!double.IsNaN(stop.Offset))
                    {
                        sb.Append(" ");
                        sb.Append((stop.Offset * 100).ToString( CultureInfo.InvariantCulture ) );
                        sb.Append("%");
                    }
                }
            }
            sb.Append(")");
            return sb.ToString();
        }

        private static string SolidColorBrushToString(Brush value)
        {
            return ColorToString(value.Color);
        }

        public static string ColorToString(Color color)
        {
            // Channels are written as 0..255 integers, and alpha as a fraction of 255 in invariant
            // culture: alpha 51 gives "0.2". The rgba branch of StringToRGBA reads this form back.
            return "rgba(" + color.R.ToString() + ", " + color.G.ToString() + ", " + color.B.ToString() + ", " + ((double)color.A / 255d).ToString(CultureInfo.InvariantCulture) + ")";
        }
    }
}
