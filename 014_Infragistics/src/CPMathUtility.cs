/*
 * Static geometry and number helpers for hit testing, rotation, linear interpolation, axis range
 * rounding, "nice" tick steps, angle range checks and easing. Rectangles are given as origin plus
 * size. Interpolation helpers compute from + (to - from) * percent. Angles are in degrees for the
 * range helpers and in radians for the rotation helpers.
 */
using System;

namespace Infragistics
{
	public class CPMathUtility
	{
		/// <summary>
		/// The left and top edges count as inside, but the right and bottom edges do not. Example:
		/// (0,0,10,10) contains (0,0) but not (10,5).
		/// </summary>
		public static bool RectContainsPoint(double x,
		  double y, double w, double h, double px, double py)
		{
			if ((w < 0) || (h < 0)) {
				// At least one of the dimensions is negative...
				return false;
			}
			// Note: if either dimension is zero, tests below must return false...
			if (px < x || py < y) {
				return false;
			}
			w += x;
			h += y;
			//    overflow || intersect
			return ((w < x || w > px) &&
					(h < y || h > py));
		}

		public static bool CircleContainsPoint(double centerX, double centerY, double radius, double hitX, double hitY)
		{
			if ((hitX - centerX) * (hitX - centerX) + (hitY - centerY) * (hitY - centerY) <= radius * radius) {
				return true;
			}
			return false;
		}

		/// <summary>
		/// Strict comparisons mean rectangles that only share an edge do not intersect. Example:
		/// (0,0,10,10) and (10,0,5,5) give 10 &gt; 10, which is false.
		/// </summary>
		public static bool RectsIntersect(double x1, double y1, double w1, double h1,
		  double x2, double y2, double w2, double h2)
		{
			return x1 < x2 + w2 &&
					x1 + w1 > x2 &&
					y1 < y2 + h2 &&
					y1 + h1 > y2;
		}

		public static bool RectsIntersect(NativeRect rect1, NativeRect rect2)
		{
			return CPMathUtility.RectsIntersect((double)rect1.X, (double)rect1.Y, (double)rect1.Width, (double)rect1.Height, (double)rect2.X, (double)rect2.Y, (double)rect2.Width, (double)rect2.Height);
		}

		public static float ConvertDegreesToRadians(float degrees)
		{
			return degrees * ((float)Math.PI / 180);
		}

		public static float ConvertRadiansToDegrees(float radians)
		{
			return radians / ((float)Math.PI / 180);
		}

		public static float TranslateX(float x, float distance, float radians)
		{
			return x + distance * (float)(Math.Cos(radians));
		}

		public static float TranslateY(float y, float distance, float radians)
		{
			return y + distance * (float)(Math.Sin(radians));
		}

		/// <summary>
		/// Standard 2D rotation about (centerX, centerY); RotateY is its counterpart for the y
		/// coordinate.
		/// </summary>
		public static float RotateX(float x, float y, float radians, float centerX, float centerY)
		{
			return (float)Math.Cos(radians) * (x - centerX) - (float)Math.Sin(radians) * (y - centerY) + centerX;
		}

		public static float RotateY(float x, float y, float radians, float centerX, float centerY)
		{
			return (float)Math.Sin(radians) * (x - centerX) + (float)Math.Cos(radians) * (y - centerY) + centerY;
		}

		/// <summary>
		/// Values at or below zero map to 0. Example: 1000 in base 10 gives 3.
		/// </summary>
		public static double ConvertToLogarithmic(double value, float logBase)
		{
			if (value <= 0) {
				return 0;
			}

			return Math.Log(value) / Math.Log(logBase);
		}

		public static float MidPointBetween(float p1, float p2)
		{
			return (p1 + p2) / 2;
		}

		public static float TransitionNativeNumber(float from, float to, double percent)
		{
			return (float)(from + (to - from) * percent);
		}

		public static double TransitionDouble(double from, double to, double percent)
		{
			return from + (to - from) * percent;
		}

		public static long TransitionLong(long from, long to, double percent)
		{
			return (long)(from + (to - from) * percent);
		}

		public static NativePoint TransitionPoint(NativePoint from, NativePoint to, double percent)
		{
			NativePoint transition = new NativePoint((float)TransitionNativeNumber(from.X, to.X, percent), (float)TransitionNativeNumber(from.Y, to.Y, percent));
			return transition;
		}

		public static NativeRect TransitionRect(NativeRect from, NativeRect to, double percent)
		{
			NativeRect transition = new NativeRect(TransitionNativeNumber(from.X, to.X, percent), TransitionNativeNumber(from.Y, to.Y, percent), TransitionNativeNumber(from.Width, to.Width, percent), TransitionNativeNumber(from.Height, to.Height, percent));
			return transition;
		}

		public static NativeSize TransitionSize(NativeSize from, NativeSize to, double percent)
		{
			NativeSize transition = new NativeSize(TransitionNativeNumber(from.Width, to.Width, percent), TransitionNativeNumber(from.Height, to.Height, percent));
			return transition;
		}

		public static double[] CalculateRoundRange(double min, double max, bool fixedMin, bool fixedMax)
		{
			return CalculateRoundRange(min, max, fixedMin, fixedMax, false, 0);
		}

		public static double[] CalculateRoundRange(double min, double max, bool fixedMin, bool fixedMax, bool isLog, float logBase)
		{
			double[] roundedRange = new double[2];
			roundedRange[0] = min;
			roundedRange[1] = max;
			if (min == max) {
				return roundedRange;
			}

			// In log mode the result holds exponents, not values. Example: min 5, max 2000, base
			// 10 gives [0, 4].
			if (isLog) {
				if (min != 0) {
					roundedRange[0] = Math.Floor(CPMathUtility.ConvertToLogarithmic(min, logBase));
				}
				if (max != 0) {
					roundedRange[1] = Math.Ceiling(CPMathUtility.ConvertToLogarithmic(max, logBase));
				}
				return roundedRange;
			}

			// The exponent of the span sets the rounding unit. Example: min 123, max 987 gives a
			// span of 864, an exponent of 2 and a range of 1. The min becomes 1.23, is floored to
			// 1.2 and gives 120. The max becomes 9.87, is ceiled to 9.9 and gives about 990. A
			// positive min whose exponent is below range, such as 5, snaps to 0.
			double exponent = (int)Math.Floor(Math.Log10(Math.Abs(max - min)));

			//check whether real value is positive or negative
			bool positiveMin = min < 0;
			// Despite their names, both flags are true for negative inputs; they restore the sign
			// on the magnitudes at the end.
			bool positiveMax = max < 0;
			// Always reduce range

			double range = exponent < 0 ? exponent + 1 : exponent - 1;
			double absoluteMin = Math.Abs(min);
			double absoluteMax = Math.Abs(max);
			if (min != 0 && !fixedMin) {
				if ((int)Math.Floor(Math.Log10(absoluteMin)) < range) {
					if (min > 0) {
						absoluteMin = 0;
					} else {
						absoluteMin = Math.Pow(10, range);
					}
				} else {
					absoluteMin /= Math.Pow(10, exponent);

					int intPart = (int)absoluteMin;
					if (min > 0) {
						absoluteMin = intPart + Math.Floor((absoluteMin - intPart) * 10) / 10;
					} else {
						absoluteMin = intPart + Math.Ceiling((absoluteMin - intPart) * 10) / 10;
					}
					absoluteMin = Math.Pow(10, exponent) * absoluteMin;
				}
			}

			if (max != 0 && !fixedMax) {
				if ((int)Math.Floor(Math.Log10(absoluteMax)) < range) {
					if (max < 0) {
						absoluteMax = 0;
					} else {
						absoluteMax = Math.Pow(10, range);
					}
				} else {
					absoluteMax /= Math.Pow(10, exponent);
					int intPart = (int)absoluteMax;
					if (max < 0) {
						absoluteMax = intPart + Math.Floor((absoluteMax - intPart) * 10) / 10;
					} else {
						absoluteMax = intPart + Math.Ceiling((absoluteMax - intPart) * 10) / 10;
					}
					absoluteMax = Math.Pow(10, exponent) * absoluteMax;
				}
			}

			roundedRange[0] = absoluteMin * (positiveMin ? -1 : 1);
			roundedRange[1] = absoluteMax * (positiveMax ? -1 : 1);

			return roundedRange;
		}

		/// <summary>
		/// Stops a nice step from falling below the smallest visible decimal; 100%-stacked mode
		/// always uses 2 decimals. Example: 0.004 with 2 decimals rounds to 0.005, which is raised
		/// to 0.01.
		/// </summary>
		public static double NiceNumber(double x, bool round, int decimalPlaces, bool isStack100)
		{
			double roundNumber = NiceNumber(x, round);

			int decimals = isStack100 ? 2 : decimalPlaces;
			double roundTo = Math.Pow(10, -decimals);

			if (roundNumber < 1 && roundNumber < roundTo) {
				return roundTo;
			}

			return roundNumber;
		}

		/// <summary>
		/// Scales x into a fraction between 1 and 10 and snaps it to 1, 2, 5 or 10. Rounding uses
		/// midpoints, while the other mode takes the next value up. Example: 2.5 gives 2 when
		/// rounding and 5 otherwise. Non-positive input gives 0.
		/// </summary>
		public static double NiceNumber(double x, bool round)
		{
			if (x <= 0) {
				return 0;
			}

			int exponent = (int)Math.Floor(Math.Log10(x));
			double fraction = x / Math.Pow(10, exponent);
			double niceFraction;

			if (round) {
				niceFraction = fraction < 1.5 ? 1 : fraction < 3 ? 2 : fraction < 7 ? 5 : 10;
			} else {
				niceFraction = fraction <= 1 ? 1 : fraction <= 2 ? 2 : fraction <= 5 ? 5 : 10;
			}

			return niceFraction * Math.Pow(10, exponent);
		}

		/// <summary>
		/// Maps value linearly from [min, max] onto an arc that begins at start and spans span
		/// degrees.
		/// </summary>
		public static float CalculateDegree(float value, float min, float max, float start, float span)
		{
			float valueFromMinMaxSpan = (value - min) / (max - min);
			return start + span * valueFromMinMaxSpan;
		}

		public static bool IsDegreeWithinRange(float degree, float start, float end)
		{
			if (start <= degree && end >= degree) {
				return true;
			}

			// The bounds are truncated to whole degrees and reduced mod 360. Equal bounds count as
			// a full circle. When the range wraps past 0, start is shifted negative. Example:
			// start 300 and end 30 give -60 to 30, so degree 10 is inside and 350 becomes -10,
			// also inside.
			float startDegrees = (int)start % 360;
			float endDegrees = (int)end % 360;

			if (endDegrees == startDegrees) {
				return true;
			}

			if (startDegrees > endDegrees) {
				startDegrees -= 360;
				degree %= 360;
				if (degree > endDegrees) {
					degree -= 360;
				}
			}

			return startDegrees <= degree && endDegrees >= degree;
		}

		/// <summary>
		/// Example: 300 gives 360 - 300 + 90 = 150, and 45 gives 45.
		/// </summary>
		public static float DistanceFrom90(float degrees)
		{
			float nativeDegrees = (int)degrees % 360;

			if (nativeDegrees > 90 && nativeDegrees < 270) {
				return nativeDegrees - 90;
			} else if (nativeDegrees >= 270) {
				return 360 - nativeDegrees + 90;
			} else {
				return 90 - nativeDegrees;
			}
		}

		/// <summary>
		/// Example: 270 gives 90, and 100 gives 100.
		/// </summary>
		public static float DistanceFrom0(float degrees)
		{
			float nativeDegrees = (int)degrees % 360;

			if (nativeDegrees > 180 && nativeDegrees <= 360) {
				return 360 - nativeDegrees;
			} else {
				return nativeDegrees;
			}
		}

		/// <summary>
		/// An angle already in range is kept. Otherwise it is replaced with the endpoint farther
		/// from 90 (vertical) or from 0. reverseDirection swaps which endpoint is picked.
		/// </summary>
		public static float FindUmpMostDegree(float mostDegree, float startDegrees, float endDegrees, bool reverseDirection, bool vertical)
		{
			if (!CPMathUtility.IsDegreeWithinRange(mostDegree, startDegrees, endDegrees)) {
				float startDistance = vertical ? CPMathUtility.DistanceFrom90(startDegrees) : CPMathUtility.DistanceFrom0(startDegrees);
				float endDistance = vertical ? CPMathUtility.DistanceFrom90(endDegrees) : CPMathUtility.DistanceFrom0(endDegrees);

				if (startDistance > endDistance) {
					mostDegree = reverseDirection ? endDegrees : startDegrees;
				} else {
					mostDegree = reverseDirection ? startDegrees : endDegrees;
				}
			}
			return mostDegree;
		}

		/// <summary>
		/// Maps 0 to 0 and 1 to 1, decelerating: 0.5 gives 0.875.
		/// </summary>
		public static double EaseOutCubic(double t)
		{
			t--;
			return t * t * t + 1;
		}

		public static double CalculateDecelerationTime(double a, double b, double c, double d)
		{
			// With F = 0, the square root reduces to |G|, so one part is 0 and the other is 2G.
			// Example: d = 8 gives G = -4 and parts 0 and -8, and the result is -2.
			double G = -(d / 2);
			double F = 0;

			double toptCubedSquareRoot = G + Math.Sqrt(G * G + Math.Pow(F, 3));
			double bottomCubedSquareRoot = G - Math.Sqrt(G * G + Math.Pow(F, 3));
			int toptSign = toptCubedSquareRoot > 0 ? 1 : -1;
			int bottomSign = bottomCubedSquareRoot > 0 ? 1 : -1;
			// The signed cube roots of the two parts add up to the real root of t^3 + d = 0.
			double topt = (toptSign * Math.Pow(Math.Abs(toptCubedSquareRoot), 1.0 / 3.0)) + (bottomSign * Math.Pow(Math.Abs(bottomCubedSquareRoot), 1.0 / 3.0));
			return topt;
		}

		/// <summary>
		/// NaN, infinity and values at or below the minimum give smallSize. Example: range 0 to 100
		/// and sizes 10 to 20 map 25 to 12.5.
		/// </summary>
		public static double GetLinearSize(double minUnscaledValue, double maxUnscaledValue, double smallSize, double largeSize, double value)
		{
			bool valueIsValid = true;
			valueIsValid = !double.IsNaN(value) && !double.IsInfinity(value);

			if (value <= minUnscaledValue || !valueIsValid) {
				return smallSize;
			}
			if (value >= maxUnscaledValue) {
				return largeSize;
			}
			return smallSize + (largeSize - smallSize) / (maxUnscaledValue - minUnscaledValue) * (value - minUnscaledValue);
		}

		/// <summary>
		/// Two nulls are equal; otherwise obj1.Equals decides.
		/// </summary>
		public static bool IsObjectEqualToObject(object obj1, object obj2)
		{
			if (obj1 != null) {
				return obj1.Equals(obj2);
			}
			return obj2 == null;
		}

		/// <summary>
		/// Rotates all four corners about the rectangle's center and takes their extremes. Example:
		/// a 10 by 20 rectangle turned 90 degrees gives bounds about 20 wide and 10 high.
		/// </summary>
		public static void CalculateBoundsOfRect(RectRotationBounds bounds, float x, float y, float width, float height, float radians)
		{
			float centerX = x + width / 2;
			float centerY = y + height / 2;

			float x1 = CPMathUtility.RotateX(x, y, radians, centerX, centerY);
			float y1 = CPMathUtility.RotateY(x, y, radians, centerX, centerY);

			float x2 = CPMathUtility.RotateX(x + width, y, radians, centerX, centerY);
			float y2 = CPMathUtility.RotateY(x + width, y, radians, centerX, centerY);

			float x3 = CPMathUtility.RotateX(x, y + height, radians, centerX, centerY);
			float y3 = CPMathUtility.RotateY(x, y + height, radians, centerX, centerY);

			float x4 = CPMathUtility.RotateX(x + width, y + height, radians, centerX, centerY);
			float y4 = CPMathUtility.RotateY(x + width, y + height, radians, centerX, centerY);

			bounds.minX = (float)Math.Min(Math.Min(Math.Min(x1, x2), x3), x4);
			bounds.maxX = (float)Math.Max(Math.Max(Math.Max(x1, x2), x3), x4);

			bounds.minY = (float)Math.Min(Math.Min(Math.Min(y1, y2), y3), y4);
			bounds.maxY = (float)Math.Max(Math.Max(Math.Max(y1, y2), y3), y4);

			bounds.width = (float)Math.Abs(bounds.maxX - bounds.minX);
			bounds.height = (float)Math.Abs(bounds.maxY - bounds.minY);
		}
	}
}
