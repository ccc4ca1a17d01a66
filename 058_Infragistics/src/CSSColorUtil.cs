/*
 * Turns CSS color text (named colors, 'transparent', rgb(), rgba() and 3-, 6- or 8-digit hex) into
 * renderer colors and solid brushes, turns gradient text into a linear gradient brush, and writes
 * brushes back out as CSS text. StringToBrush picks the gradient path or the solid path. The
 * gradient path splits the text into parameters with a regex and turns an optional leading
 * direction into start and end points on a unit square. It then parses each color stop through
 * StringToColor and fills in missing stop offsets by interpolation. BrushToString reverses this:
 * it recovers the angle from the brush points and writes every color as rgba().
 */
namespace Infragistics
{
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Text;
using System.Text.RegularExpressions;

/// <summary>
/// Converts CSS color text and linear-gradient text to renderer brushes and back; parsing uses
/// invariant culture for integers, rgba alpha, gradient offsets and degree angles.
/// </summary>
internal class CSSColorUtil
{
		/// <summary>
		/// Lazily filled lookup from a lowercase color name to six hex digits without '#'. Values
		/// are stored as object and cast back to string on lookup.
		/// </summary>
		static Dictionary<string, object> _wellKnownColors = new Dictionary<string, object>();
		static void EnsureKnownColors()
		{
			if (_wellKnownColors.Count != 0)
			{
				return;
			}
			_wellKnownColors["aliceblue"] = "f0f8ff";
			_wellKnownColors["antiquewhite"] = "faebd7";
			_wellKnownColors["aqua"] = "00ffff";
			_wellKnownColors["aquamarine"] = "7fffd4";
			_wellKnownColors["azure"] = "f0ffff";
			_wellKnownColors["beige"] = "f5f5dc";
			_wellKnownColors["bisque"] = "ffe4c4";
			_wellKnownColors["black"] = "000000";
			_wellKnownColors["blanchedalmond"] = "ffebcd";
			_wellKnownColors["blue"] = "0000ff";
			_wellKnownColors["blueviolet"] = "8a2be2";
			_wellKnownColors["brown"] = "a52a2a";
			_wellKnownColors["burlywood"] = "deb887";
			_wellKnownColors["cadetblue"] = "5f9ea0";
			_wellKnownColors["chartreuse"] = "7fff00";
			_wellKnownColors["chocolate"] = "d2691e";
			_wellKnownColors["coral"] = "ff7f50";
			_wellKnownColors["cornflowerblue"] = "6495ed";
			_wellKnownColors["cornsilk"] = "fff8dc";
			_wellKnownColors["crimson"] = "dc143c";
			_wellKnownColors["cyan"] = "00ffff";
			_wellKnownColors["darkblue"] = "00008b";
			_wellKnownColors["darkcyan"] = "008b8b";
			_wellKnownColors["darkgoldenrod"] = "b8860b";
			_wellKnownColors["darkgray"] = "a9a9a9";
			_wellKnownColors["darkgreen"] = "006400";
			_wellKnownColors["darkkhaki"] = "bdb76b";
			_wellKnownColors["darkmagenta"] = "8b008b";
			_wellKnownColors["darkolivegreen"] = "556b2f";
			_wellKnownColors["darkorange"] = "ff8c00";
			_wellKnownColors["darkorchid"] = "9932cc";
			_wellKnownColors["darkred"] = "8b0000";
			_wellKnownColors["darksalmon"] = "e9967a";
			_wellKnownColors["darkseagreen"] = "8fbc8f";
			_wellKnownColors["darkslateblue"] = "483d8b";
			_wellKnownColors["darkslategray"] = "2f4f4f";
			_wellKnownColors["darkturquoise"] = "00ced1";
			_wellKnownColors["darkviolet"] = "9400d3";
			_wellKnownColors["deeppink"] = "ff1493";
			_wellKnownColors["deepskyblue"] = "00bfff";
			_wellKnownColors["dimgray"] = "696969";
			_wellKnownColors["dodgerblue"] = "1e90ff";
			_wellKnownColors["feldspar"] = "d19275";
			_wellKnownColors["firebrick"] = "b22222";
			_wellKnownColors["floralwhite"] = "fffaf0";
			_wellKnownColors["forestgreen"] = "228b22";
			_wellKnownColors["fuchsia"] = "ff00ff";
			_wellKnownColors["gainsboro"] = "dcdcdc";
			_wellKnownColors["ghostwhite"] = "f8f8ff";
			_wellKnownColors["gold"] = "ffd700";
			_wellKnownColors["goldenrod"] = "daa520";
			_wellKnownColors["gray"] = "808080";
			_wellKnownColors["green"] = "008000";
			_wellKnownColors["greenyellow"] = "adff2f";
			_wellKnownColors["honeydew"] = "f0fff0";
			_wellKnownColors["hotpink"] = "ff69b4";
			_wellKnownColors["indianred"] = "cd5c5c";
			_wellKnownColors["indigo"] = "4b0082";
			_wellKnownColors["ivory"] = "fffff0";
			_wellKnownColors["khaki"] = "f0e68c";
			_wellKnownColors["lavender"] = "e6e6fa";
			_wellKnownColors["lavenderblush"] = "fff0f5";
			_wellKnownColors["lawngreen"] = "7cfc00";
			_wellKnownColors["lemonchiffon"] = "fffacd";
			_wellKnownColors["lightblue"] = "add8e6";
			_wellKnownColors["lightcoral"] = "f08080";
			_wellKnownColors["lightcyan"] = "e0ffff";
			_wellKnownColors["lightgoldenrodyellow"] = "fafad2";
			_wellKnownColors["lightgrey"] = "d3d3d3";
			_wellKnownColors["lightgreen"] = "90ee90";
			_wellKnownColors["lightpink"] = "ffb6c1";
			_wellKnownColors["lightsalmon"] = "ffa07a";
			_wellKnownColors["lightseagreen"] = "20b2aa";
			_wellKnownColors["lightskyblue"] = "87cefa";
			_wellKnownColors["lightslateblue"] = "8470ff";
			_wellKnownColors["lightslategray"] = "778899";
			_wellKnownColors["lightsteelblue"] = "b0c4de";
			_wellKnownColors["lightyellow"] = "ffffe0";
			_wellKnownColors["lime"] = "00ff00";
			_wellKnownColors["limegreen"] = "32cd32";
			_wellKnownColors["linen"] = "faf0e6";
			_wellKnownColors["magenta"] = "ff00ff";
			_wellKnownColors["maroon"] = "800000";
			_wellKnownColors["mediumaquamarine"] = "66cdaa";
			_wellKnownColors["mediumblue"] = "0000cd";
			_wellKnownColors["mediumorchid"] = "ba55d3";
			_wellKnownColors["mediumpurple"] = "9370d8";
			_wellKnownColors["mediumseagreen"] = "3cb371";
			_wellKnownColors["mediumslateblue"] = "7b68ee";
			_wellKnownColors["mediumspringgreen"] = "00fa9a";
			_wellKnownColors["mediumturquoise"] = "48d1cc";
			_wellKnownColors["mediumvioletred"] = "c71585";
			_wellKnownColors["midnightblue"] = "191970";
			_wellKnownColors["mintcream"] = "f5fffa";
			_wellKnownColors["mistyrose"] = "ffe4e1";
			_wellKnownColors["moccasin"] = "ffe4b5";
			_wellKnownColors["navajowhite"] = "ffdead";
			_wellKnownColors["navy"] = "000080";
			_wellKnownColors["oldlace"] = "fdf5e6";
			_wellKnownColors["olive"] = "808000";
			_wellKnownColors["olivedrab"] = "6b8e23";
			_wellKnownColors["orange"] = "ffa500";
			_wellKnownColors["orangered"] = "ff4500";
			_wellKnownColors["orchid"] = "da70d6";
			_wellKnownColors["palegoldenrod"] = "eee8aa";
			_wellKnownColors["palegreen"] = "98fb98";
			_wellKnownColors["paleturquoise"] = "afeeee";
			_wellKnownColors["palevioletred"] = "d87093";
			_wellKnownColors["papayawhip"] = "ffefd5";
			_wellKnownColors["peachpuff"] = "ffdab9";
			_wellKnownColors["peru"] = "cd853f";
			_wellKnownColors["pink"] = "ffc0cb";
			_wellKnownColors["plum"] = "dda0dd";
			_wellKnownColors["powderblue"] = "b0e0e6";
			_wellKnownColors["purple"] = "800080";
			_wellKnownColors["red"] = "ff0000";
			_wellKnownColors["rosybrown"] = "bc8f8f";
			_wellKnownColors["royalblue"] = "4169e1";
			_wellKnownColors["saddlebrown"] = "8b4513";
			_wellKnownColors["salmon"] = "fa8072";
			_wellKnownColors["sandybrown"] = "f4a460";
			_wellKnownColors["seagreen"] = "2e8b57";
			_wellKnownColors["seashell"] = "fff5ee";
			_wellKnownColors["sienna"] = "a0522d";
			_wellKnownColors["silver"] = "c0c0c0";
			_wellKnownColors["skyblue"] = "87ceeb";
			_wellKnownColors["slateblue"] = "6a5acd";
			_wellKnownColors["slategray"] = "708090";
			_wellKnownColors["snow"] = "fffafa";
			_wellKnownColors["springgreen"] = "00ff7f";
			_wellKnownColors["steelblue"] = "4682b4";
			_wellKnownColors["tan"] = "d2b48c";
			_wellKnownColors["teal"] = "008080";
			_wellKnownColors["thistle"] = "d8bfd8";
			_wellKnownColors["tomato"] = "ff6347";
			_wellKnownColors["turquoise"] = "40e0d0";
			_wellKnownColors["violet"] = "ee82ee";
			_wellKnownColors["violetred"] = "d02090";
			_wellKnownColors["wheat"] = "f5deb3";
			_wellKnownColors["white"] = "ffffff";
			_wellKnownColors["whitesmoke"] = "f5f5f5";
			_wellKnownColors["yellow"] = "ffff00";
			_wellKnownColors["yellowgreen"] = "9acd32";
		}
		static int ParseInvariantInt(string str)
		{
			return int.Parse(str, CultureInfo.InvariantCulture);
		}
		static double ParseInvariantDouble(string str)
		{
			return double.Parse(str, CultureInfo.InvariantCulture);
		}

		/// <summary>
		/// Splits a packed 32-bit value into [alpha, red, green, blue], high byte first; e.g.
		/// 0x80FF0000 gives [128, 255, 0, 0]. This order differs from the [r, g, b, a] arrays that
		/// StringToRGBA returns.
		/// </summary>
		internal static byte[] IntToArgb(int value)
		{
			byte a = (byte)((value >> 24) & 0xff);
			byte r = (byte)((value >> 16) & 0xff);
			byte g = (byte)((value >> 8) & 0xff);
			byte b = (byte)((value & 0xff));
			return new byte[] { a, r, g, b };
		}

/// <summary>
/// StringToRGBA yields [r, g, b, a], so the alpha at index 3 is moved to the front for FromArgb.
/// </summary>
internal static RVColor StringToColor(string str)
{
  byte[] rgba = CSSColorUtil.StringToRGBA(str);
  return RVColor.FromArgb(rgba[3], rgba[0], rgba[1], rgba[2]);
}

/// <summary>
/// Returns [r, g, b, a], with alpha 255 when the text carries none. Text that fits no format,
/// including hex of a length other than 3, 6 or 8, leaves opaque black.
/// </summary>
internal static byte[] StringToRGBA(string str)
{
  byte a = 255;
  byte r = 0;
  byte g = 0;
  byte b = 0;
  // The space-free lowercase copy is used only for the 'transparent' test and the name lookup. The
  // prefix checks and parsing below work on the original text, so 'rgb' and 'rgba' are matched
  // case-sensitively.
  string str2 = str.Replace(" ", "").ToLower();
  // Transparent gives all four bytes zero, alpha included.
  if (str2 == "transparent")
    return new byte[4];
  CSSColorUtil.EnsureKnownColors();
  // A known name is replaced by its hex digits, which then fall through to the hex branch; e.g.
  // 'red' becomes 'ff0000'.
  if (CSSColorUtil._wellKnownColors.ContainsKey(str2))
    str = (string) CSSColorUtil._wellKnownColors[str2];
  // 'rgba' is tested before 'rgb' because every rgba text also starts with rgb.
  if (str.StartsWith("rgba"))
  {
    str = str.Replace("rgba", "").Replace(" ", "").Replace("(", "").Replace(")", "");
    string[] strArray = str.Split(',');
    r = (byte) CSSColorUtil.ParseInvariantInt(strArray[0]);
    g = (byte) CSSColorUtil.ParseInvariantInt(strArray[1]);
    b = (byte) CSSColorUtil.ParseInvariantInt(strArray[2]);
    // Alpha is a 0-1 fraction scaled to 0-255 and truncated by the cast; e.g. 0.5 gives 127.5 and
    // so 127.
    a = (byte) (CSSColorUtil.ParseInvariantDouble(strArray[3]) * 255);
  }
  else if (str.StartsWith("rgb"))
  {
    str = str.Replace("rgb", "").Replace(" ", "").Replace("(", "").Replace(")", "");
    string[] strArray = str.Split(',');
    r = (byte) CSSColorUtil.ParseInvariantInt(strArray[0]);
    g = (byte) CSSColorUtil.ParseInvariantInt(strArray[1]);
    b = (byte) CSSColorUtil.ParseInvariantInt(strArray[2]);
  }
  else
  {
    str = str.Replace("#", "").Replace(" ", "");
    // Eight digits are read as AARRGGBB; e.g. '80ff0000' gives alpha 128 and pure red.
    if (str.Length == 8)
    {
      a = (byte) Convert.ToInt32(str.Substring(0, 2), 16);
      r = (byte) Convert.ToInt32(str.Substring(2, 2), 16);
      g = (byte) Convert.ToInt32(str.Substring(4, 2), 16);
      b = (byte) Convert.ToInt32(str.Substring(6, 2), 16);
    }
    if (str.Length == 6)
    {
      r = (byte) Convert.ToInt32(str.Substring(0, 2), 16);
      g = (byte) Convert.ToInt32(str.Substring(2, 2), 16);
      b = (byte) Convert.ToInt32(str.Substring(4, 2), 16);
    }
    else if (str.Length == 3)
    {
      // Three-digit shorthand doubles each digit; e.g. 'f0a' reads as 'ff00aa', giving 255, 0 and
      // 170.
      r = (byte) Convert.ToInt32(str.Substring(0, 1) + str.Substring(0, 1), 16);
      g = (byte) Convert.ToInt32(str.Substring(1, 1) + str.Substring(1, 1), 16);
      b = (byte) Convert.ToInt32(str.Substring(2, 1) + str.Substring(2, 1), 16);
    }
  }
  return new byte[4]{ r, g, b, a };
}


		/// <summary>
		/// Text containing either gradient keyword goes to the gradient parser; anything else is
		/// parsed as a single color.
		/// </summary>
		public static RVBrush StringToBrush(string str)
		{
			if (IsGradient(str))
				return BrushFromGradientString(str);
			else
				return new RVSolidColorBrush(StringToColor(str));
		}

		public static bool IsGradient(string value)
		{
			// The test is case-sensitive, and a radial gradient is still built into a linear brush
			// by BrushFromGradientString.
			return value.Contains("linear-gradient") || value.Contains("radial-gradient");
		}

		public static RVBrush BrushFromGradientString(string value)
		{
			// Each match is one parameter ending at its comma or closing parenthesis: either an
			// hsl() or rgb()/rgba() call plus any text after it, or a run without parentheses. The
			// function name is skipped because it is followed by '('. E.g. 'linear-gradient(90deg,
			// red 0%, blue 100%)' yields '90deg,', ' red 0%,' and ' blue 100%)'.
			Regex gradientParamsRegex = new Regex(@"hsl\([\s\S]+?\)[\s\S]*?[,\)]|rgba?\([\s\S]+?\)[\s\S]*?[,\)]|[^\(\)]*?[,\)]", RegexOptions.IgnoreCase | RegexOptions.Multiline);
			// Matches a trailing percentage with optional spaces before it, such as ' 40%', to
			// split a stop into color and offset.
			Regex rightPartExpr = new Regex(@"\s*[\d.]*%\s*$");
			Regex trimStartExpr = new Regex(@"^\s\s*");
			Regex trimEndExpr = new Regex(@"\s\s*$");
			Regex trimLastCommaExpr = new Regex(@"[,\)]?$");

			MatchCollection gradientParamMatches = gradientParamsRegex.Matches(value);

			if (gradientParamMatches == null || gradientParamMatches.Count < 0)
				return null;

			string tmpStr;
			int i = 1;
			int temp;
			RVLinearGradientBrush gradientBrush;
			int count = gradientParamMatches.Count;
			int stopIndex = 0;
			bool fixUnsetOffsets = false;
			gradientBrush = new RVLinearGradientBrush();

			RVPoint[] points;
			RVGradientStop[] stops;

			tmpStr = gradientParamMatches[0].Groups[0].Value;

			// A first parameter containing 'to' or 'deg' is a direction, not a stop. It sets the
			// start and end points, so the stop array is one shorter and the loop starts at match
			// 1. Otherwise every parameter is a stop and the brush points keep their defaults.
			if (tmpStr.Contains("to") || tmpStr.Contains("deg"))
			{
				points = CalculatePointsFromAngle(AngleFromString(tmpStr));
				gradientBrush.StartX = points[0].X;
				gradientBrush.StartY = points[0].Y;
				gradientBrush.EndX = points[1].X;
				gradientBrush.EndY = points[1].Y;
				stops = new RVGradientStop[count - 1];
			}
			else
			{
				stops = new RVGradientStop[count];
				i = 0;
			}			

			while (i < count)
			{
				RVGradientStop stop = new RVGradientStop();
				tmpStr = gradientParamMatches[i].Groups[0].Value;

				tmpStr = trimStartExpr.Replace(tmpStr, "");
				tmpStr = trimEndExpr.Replace(tmpStr, "");
				tmpStr = trimLastCommaExpr.Replace(tmpStr, "");


				// For 'red 0%' the match starts at index 3, so the color is 'red' and the text
				// from index 4 is '0%', giving offset 0; 'blue 100%' gives 1. Skipping one
				// character after the match start expects a single space before the number.
				Match match = rightPartExpr.Match(tmpStr);

				if (!match.Success)
					temp = -1;
				else
					temp = match.Index;

				if (temp != -1)
				{
					stop.Color = StringToColor(tmpStr.Substring(0, temp));
					stop.Offset = ParseInvariantDouble(tmpStr.Substring(temp + 1).Replace("%", "")) / 100;
				}
				else
				{
					// A stop without a percentage gets the marker -1, which triggers the fill-in
					// pass below.
					stop.Color = StringToColor(tmpStr);
					stop.Offset = -1D;
					fixUnsetOffsets = true;
				}

				stops[stopIndex] = stop;
				stopIndex++;
				i++;
			}


			if (fixUnsetOffsets)
			{
				// Assumes that the offsets of the first and the last gradient stop have been set.
				if (stops[0].Offset == -1D)
					stops[0].Offset = 0D;
				// The ends default to 0 and 1 so every unset run lies between two set offsets
				// before interpolation.
				if (stops[stops.Length - 1].Offset == -1D)
					stops[stops.Length - 1].Offset = 1D;

				FixUnsetOffsets(stops);
			}

			gradientBrush.GradientStops.Clear();
			gradientBrush.GradientStops.AddRange(stops);

			return gradientBrush;
		}

		/// <summary>
		/// Walks the stops once, keeping set offsets non-decreasing and spacing each run of unset
		/// (-1) offsets evenly between the set offsets around it. E.g. for [0, -1, -1, 0.9], at
		/// index 3 the step is (0.9 - 0) / (3 - 0) = 0.3, so the middle stops become 0.3 and 0.6. A
		/// set offset below an earlier one is raised to it, so [0, 0.5, 0.3, 1] becomes [0, 0.5,
		/// 0.5, 1].
		/// </summary>
		private static void FixUnsetOffsets(RVGradientStop[] stops)
		{
			int j;
			int l = -1; // index of the last stop with offset specified.
			double stepToSet;
			double lastOffset = -1D;
			double lastOffsetSpecified = 0D;
			bool unsetOffsetsBeforeThis = false;

			for (int k = l + 1; k < stops.Length; k++)
			{
				RVGradientStop stop = stops[k];
				if (stop.Offset != -1)
				{
					lastOffset = Math.Max(lastOffset, stop.Offset);
					stop.Offset = lastOffset;

					if (unsetOffsetsBeforeThis)
					{
						j = 1;
						stepToSet = (lastOffset - lastOffsetSpecified) / (k - l);
						for (int m = l + 1; m < k; m++)
						{
							stops[m].Offset = lastOffsetSpecified + stepToSet * j;
							j++;
						}

						unsetOffsetsBeforeThis = false;
					}

					l = k;
					lastOffsetSpecified = lastOffset;
				}
				else
				{
					unsetOffsetsBeforeThis = true;
				}
			}
		}

		/// <summary>
		/// Returns a CSS angle in degrees, 0 pointing up and increasing clockwise. A 'deg' value is
		/// parsed directly; e.g. '90deg,' becomes 90 once 'deg' and the trailing comma are removed.
		/// Direction keywords map to multiples of 45, and anything else falls back to 180.
		/// </summary>
		private static double AngleFromString(string value)
		{
			// The lookaheads stop 'to top' and 'to bottom' from claiming corner directions. The
			// corner patterns are tested before 'to right' and 'to left' because those also match
			// inside corners such as 'to right top'.
			Regex rtExpr = new Regex(@"to\s*top(?!\s*(left|right))\s*", RegexOptions.IgnoreCase);
			Regex rteExpr = new Regex(@"to\s*(right\s*top|top\s*right)\s*", RegexOptions.IgnoreCase);
			Regex rExpr = new Regex(@"to\s*right\s*", RegexOptions.IgnoreCase);
			Regex rbExpr = new Regex(@"to\s*(right\s*bottom|bottom\s*right)\s*", RegexOptions.IgnoreCase);
			Regex bExpr = new Regex(@"to\s*bottom(?!\s*(left|right))\s*", RegexOptions.IgnoreCase);
			Regex lbExpr = new Regex(@"to\s*(left\s*bottom|bottom\s*left)\s*", RegexOptions.IgnoreCase);
			Regex lExpr = new Regex(@"to\s*left\s*", RegexOptions.IgnoreCase);
			Regex ltExpr = new Regex(@"to\s*(left\s*top|top\s*left)\s*", RegexOptions.IgnoreCase);

			if (value.Contains("deg"))
				return ParseInvariantDouble(value.Replace("deg", "").TrimEnd(','));
			else if (rtExpr.IsMatch(value)) // to top
				return 0;
			else if (rteExpr.IsMatch(value)) // to right top
				return 45;
			else if (rbExpr.IsMatch(value)) // to right bottom
				return 135;
			else if (rExpr.IsMatch(value)) // to right
				return 90;
			else if (bExpr.IsMatch(value)) // to bottom
				return 180;
			else if (lbExpr.IsMatch(value)) // to left bottom
				return 225;
			else if (ltExpr.IsMatch(value)) // to left top
				return 315;
			else if (lExpr.IsMatch(value)) // to left
				return 270;
			else
				// to bottom
				return 180;
		}

		static double Radians(double degrees)
		{
			return Math.PI * degrees / 180;
		}
		/// <summary>
		/// Maps a CSS angle to two points in a unit square with y growing downward, placed
		/// symmetrically about (0.5, 0.5). Within 45 degrees of vertical the points lie on the top
		/// and bottom edges; otherwise they lie on the left and right edges. Each is offset from
		/// the edge middle by half the tangent of the angle's distance from the nearest axis. E.g.
		/// 0 gives (0.5, 1) to (0.5, 0), 45 gives (0, 1) to (1, 0), and 90 gives (0, 0.5) to (1,
		/// 0.5).
		/// </summary>
		static RVPoint[] CalculatePointsFromAngle(double inputAngle)
		{
			RVPoint[] points = new RVPoint[2];
			RVPoint pointA = new RVPoint();
			RVPoint pointB = new RVPoint();

			// The angle is brought into 0 to 360 first so one range test below applies; e.g. -90
			// becomes 270, which runs from (1, 0.5) to (0, 0.5).
			var angle = SimplifyAngle(inputAngle);

			if (angle >= 0 && angle <= 45)
			{
				// Bottom line vertex
				double tangent = Math.Tan(Radians(angle));
				pointA.X = 0.5 - 0.5 * tangent;
				pointA.Y = 1;

				// Top line vertex
				pointB.X = 0.5 + 0.5 * tangent;
				pointB.Y = 0;
			}
			else if (angle > 180 && angle <= 225)
			{
				// Top line vertex
				double tangent = Math.Tan(Radians(angle - 180));
				pointA.X = 0.5 + 0.5 * tangent;
				pointA.Y = 0;

				// Bottom line vertex
				pointB.X = 0.5 - 0.5 * tangent;
				pointB.Y = 1;
			}
			else if (angle > 135 && angle <= 180)
			{
				// Top line vertex
				double tangent = Math.Tan(Radians(180 - angle));
				pointA.X = 0.5 - 0.5 * tangent;
				pointA.Y = 0;

				// Bottom line vertex
				pointB.X = 0.5 + 0.5 * tangent;
				pointB.Y = 1;
			}
			else if (angle > 315 && angle < 360)
			{
				// Bottom line vertex
				double tangent = Math.Tan(Radians(360 - angle));
				pointA.X = 0.5 + 0.5 * tangent;
				pointA.Y = 1;

				// Top line vertex
				pointB.X = 0.5 - 0.5 * tangent;
				pointB.Y = 0;
			}
			else if (angle > 45 && angle <= 90)
			{
				// Right line vertex
				double tangent = Math.Tan(Radians(90 - angle));
				pointB.Y = 0.5 - 0.5 * tangent;
				pointB.X = 1;

				// Left line vertex
				pointA.Y = 0.5 + 0.5 * tangent;
				pointA.X = 0;
			}
			else if (angle > 90 && angle <= 135)
			{
				// Right line vertex
				double tangent = Math.Tan(Radians(angle - 90));
				pointB.Y = 0.5 + 0.5 * tangent;
				pointB.X = 1;

				// Left line vertex
				pointA.Y = 0.5 - 0.5 * tangent;
				pointA.X = 0;
			}
			else if (angle > 225 && angle <= 270)
			{
				// Right line vertex
				double tangent = Math.Tan(Radians(270 - angle));
				pointA.Y = 0.5 - 0.5 * tangent;
				pointA.X = 1;

				// Left line vertex
				pointB.Y = 0.5 + 0.5 * tangent;
				pointB.X = 0;
			}
			else if (angle > 270 && angle <= 315)
			{
				// Right line vertex
				double tangent = Math.Tan(Radians(angle - 270));
				pointA.Y = 0.5 + 0.5 * tangent;
				pointA.X = 1;

				// Left line vertex
				pointB.Y = 0.5 - 0.5 * tangent;
				pointB.X = 0;
			}

			points[0] = pointA;
			points[1] = pointB;

			return points;
		}


		/// <summary>
		/// Any brush that is not a linear gradient is cast to RVSolidColorBrush, so any other brush
		/// type throws InvalidCastException.
		/// </summary>
		public static string BrushToString(RVBrush value)
		{
			if (value is RVLinearGradientBrush)
				return LinearGradientBrushToString((RVLinearGradientBrush)value);
			else
				return SolidColorBrushToString((RVSolidColorBrush)value);
		}

		private static double SimplifyAngle(double angle)
		{
			// NaN and infinities are returned unchanged, since the loops below would never bring
			// them into range.
			if (double.IsNaN(angle) || double.IsInfinity(angle))
				return angle;

			// The result lies in 0 to 360 inclusive: 720 becomes 360, not 0, because only values
			// above 360 are reduced.
			while (angle > 360)
			{
				angle -= 360;
			}

			while (angle < 0)
				angle += 360;

			return angle;
		}

		private static double CalculateAngleFromPoints(RVPoint[] points)
		{
			RVPoint start = points[0];
			// A point with a NaN coordinate falls back to bottom-center for the start and
			// top-center for the end, which together give an angle of 0.
			RVPoint end = points[1];

			if (double.IsNaN(start.X) || double.IsNaN(start.Y))
				start = new RVPoint(0.5, 1);

			if (double.IsNaN(end.X) || double.IsNaN(end.Y))
				end = new RVPoint(0.5, 0);

			// Adding a quarter turn turns the screen-space direction into the CSS angle convention,
			// e.g. (0.5,1) to (0.5,0) gives minus 90 plus 90, that is 0; a small rounding error
			// can show here.
			double angleInRadians = (Math.Atan2((end.Y - start.Y), (end.X - start.X)) + Math.PI / 2);
			return SimplifyAngle(angleInRadians * 180 / Math.PI);
		}

		private static string LinearGradientBrushToString(RVLinearGradientBrush value)
		{
			// Writes the form BrushFromGradientString reads: a leading 'deg' angle, then one color
			// per stop with its offset as a percentage, e.g. 'linear-gradient( 90deg, rgba(255, 0,
			// 0, 1) 0%)'. A NaN offset is left out, so that stop is re-read as unset.
			double angle = CalculateAngleFromPoints(new RVPoint[] { new RVPoint(value.StartX, value.StartY), new RVPoint(value.EndX, value.EndY) });
			StringBuilder result = new StringBuilder();
			result.Append("linear-gradient( ");
			result.Append(angle.ToString(CultureInfo.InvariantCulture));
			result.Append("deg");

			if (value.GradientStops != null && value.GradientStops.Count > 0)
			{
				foreach (RVGradientStop item in value.GradientStops)
				{
					result.Append(", ");
					result.Append(ColorToString(item.Color));
					if (!double.IsNaN(item.Offset))
					{
						result.Append(" ");
						result.Append((item.Offset * 100).ToString(CultureInfo.InvariantCulture));
						result.Append("%");
					}
				}
			}

			result.Append(")");

			return result.ToString();
		}

		private static string SolidColorBrushToString(RVSolidColorBrush value)
		{
			return ColorToString(value.Color);
		}

		public static string ColorToString(RVColor color)
		{
			// Alpha is written as a 0-1 fraction, the form StringToRGBA's rgba branch reads back;
			// e.g. A = 255 gives 1 and A = 0 gives 0.
			return "rgba(" + color.R.ToString() + ", " + color.G.ToString() + ", " + color.B.ToString() + ", " + (color.A / 255d).ToString(CultureInfo.InvariantCulture) + ")";
		}
}

}
