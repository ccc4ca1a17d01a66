/*
 * Static helpers for chart controls: pie-slice geometry worked out from a bounding box, angle and
 * distance math, value labels handed to CPMKFormattingUtils, reordering keyed items between two
 * lists, mapping series-type enums onto CombinedDataItemType, cubic Bezier spline math,
 * array-length equalizing, and legend and crosshair choices per series type. The class holds no
 * fields, so calls share no state and need no set order. All slice helpers find the point the same
 * way: the center is the box's middle, and the radius is the smaller half-dimension scaled by
 * outerRadius.
 */
using System;

namespace Infragistics
{
	/// <summary>
	/// A class of chart control related class methods to be used for building viz controls.
	/// </summary>
	public class ChartsUtility
	{
		/// <summary>
		/// Nothing is returned, so any result can only come back through the passed bounds object;
		/// the call is forwarded unchanged to CPMathUtility.
		/// </summary>
		public static void CalculateBoundsOfRect(RectRotationBounds bounds, float x, float y, float width, float height, float radians) 
		{
			CPMathUtility.CalculateBoundsOfRect(bounds, x, y, width, height, radians);
		}

		/// <summary>
		/// Gives the x of the outer point at the start angle. Example radius: a 200 by 100 box with
		/// outerRadius 0.8 gives r = min(100, 50) * 0.8 = 40. The parameters endDegrees, y and
		/// innerRadius are not read here; they only keep the signature the same as the other slice
		/// helpers.
		/// </summary>
		public static float SliceOuterStartPointX(float startDegrees, float endDegrees, float x, float y, float w, float h, float innerRadius, float outerRadius)
		{
			float startRadians = CPMathUtility.ConvertDegreesToRadians(startDegrees);

			float cx = x + w / 2.0f;

			// Taking the smaller half-dimension keeps the circle inside a box that is not square;
			// outerRadius multiplies that half-size.
			float r = (float)System.Math.Min(w / 2.0f, h / 2.0f) * outerRadius;

			float outerStartX = CPMathUtility.TranslateX(cx, r, startRadians);
    
			return outerStartX;
		}
		
		/// <summary>
		/// Gives the y of the outer point at the end angle, with the center taken from y + h / 2
		/// and the same radius rule.
		/// </summary>
		public static float SliceOuterEndPointY(float startDegrees, float endDegrees, float x, float y, float w, float h, float innerRadius, float outerRadius) 
		{
			float endRadians = CPMathUtility.ConvertDegreesToRadians(endDegrees);

			float cy = y + h / 2.0f;

			float r = (float)System.Math.Min(w / 2.0f, h / 2.0f) * outerRadius;

			float outerEndY = CPMathUtility.TranslateY(cy, r, endRadians);

			return outerEndY;
		}

		/// <summary>
		/// Gives the x of the outer point at the end angle, with the same center and radius rule as
		/// SliceOuterStartPointX.
		/// </summary>
		public static float SliceOuterEndPointX(float startDegrees, float endDegrees, float x, float y, float w, float h, float innerRadius, float outerRadius) 
		{
			float endRadians = CPMathUtility.ConvertDegreesToRadians(endDegrees);

			float cx = x + w / 2.0f;

			float r = (float)System.Math.Min(w / 2.0f, h / 2.0f) * outerRadius;

			float outerEndX = CPMathUtility.TranslateX(cx, r, endRadians);

			return outerEndX;
		}

		/// <summary>
		/// Builds the point from the X and Y helpers; each of them converts the angles and works
		/// out the radius again on its own.
		/// </summary>
		public static NativePoint SliceOuterMidPoint(float startDegrees, float endDegrees, float x, float y, float w, float h, float innerRadius, float outerRadius) 
		{
			float outerMidPointX = SliceOuterMidPointX(startDegrees, endDegrees, x, y, w, h, innerRadius, outerRadius);
			float outerMidPointY = SliceOuterMidPointY(startDegrees, endDegrees, x, y, w, h, innerRadius, outerRadius);

			NativePoint outerMidPoint = new NativePoint(outerMidPointX, outerMidPointY);
			return outerMidPoint;
		}

		/// <summary>
		/// The bisecting angle is the plain average of start and end, with no wrapping. For 0 to 90
		/// degrees it is 45. A slice that crosses 0 degrees needs an end greater than its start,
		/// for example 350 to 370, which gives 360.
		/// </summary>
		public static float SliceOuterMidPointY(float startDegrees, float endDegrees, float x, float y, float w, float h, float innerRadius, float outerRadius)
		{
			float startRadians = CPMathUtility.ConvertDegreesToRadians(startDegrees);
			float endRadians = CPMathUtility.ConvertDegreesToRadians(endDegrees);

			float cy = y + h / 2.0f;

			float r = (float)System.Math.Min(w / 2.0f, h / 2.0f) * outerRadius;

			// get the angle that bisects the slice...
			float theta = startRadians + (endRadians - startRadians) / 2.0f;
			float outerMidPointY = CPMathUtility.TranslateY(cy, r, theta);

			return outerMidPointY;
		}

		public static float SliceOuterMidPointX(float startDegrees, float endDegrees, float x, float y, float w, float h, float innerRadius, float outerRadius) 
		{
			float startRadians = CPMathUtility.ConvertDegreesToRadians(startDegrees);
			float endRadians = CPMathUtility.ConvertDegreesToRadians(endDegrees);

			float cX = x + w / 2.0f;

			float r = (float)System.Math.Min(w / 2.0f, h / 2.0f) * outerRadius;

			// get the angle that bisects the slice...
			float theta = startRadians + (endRadians - startRadians) / 2.0f;
			float outerMidPointX = CPMathUtility.TranslateX(cX, r, theta);

			return outerMidPointX;
		}
		
		/// <summary>
		/// Returns the straight-line (chord) length between the outer start and end points, not the
		/// arc length. Both points use the same center and radius as the other slice helpers, and
		/// innerRadius has no effect.
		/// </summary>
		public static float SliceWidth(float startDegrees, float endDegrees, float x, float y, float w, float h, float innerRadius, float outerRadius) 
		{
			float startRadians = CPMathUtility.ConvertDegreesToRadians(startDegrees);
			float endRadians = CPMathUtility.ConvertDegreesToRadians(endDegrees);

			float cx = x + w / 2.0f;
			float cy = y + h / 2.0f;

			float r = (float)System.Math.Min(w / 2.0f, h / 2.0f) * outerRadius;

			float outerStartX = CPMathUtility.TranslateX(cx, r, startRadians);
			float outerStartY = CPMathUtility.TranslateY(cy, r, startRadians);
			float outerEndX = CPMathUtility.TranslateX(cx, r, endRadians);
			float outerEndY = CPMathUtility.TranslateY(cy, r, endRadians);

			return (float)System.Math.Sqrt(System.Math.Pow(outerEndX - outerStartX, 2) + System.Math.Pow(outerEndY - outerStartY, 2));
		}

		/* 
			this gets the distance between two points, where:
			point1.x = x1
			point1.y = y1
			point2.x = x2
			point2.y = y2
		*/
		public static float DistanceBetweenPoints(float x1, float y1, float x2, float y2) 
		{
			float xDist = x2 - x1;
			float yDist = y2 - y1;

			// Plain Euclidean distance; for example (0,0) to (3,4) gives sqrt(9 + 16) = 5.
			return (float)System.Math.Sqrt(xDist * xDist + yDist * yDist);
		}

		/*
			this gets the angle to point toPoint.x, toPoint.y
			relative to the center, centerPoint.x, centerPoint.y,
			where 0 degrees is a line from centerPoint.x, centerPoint.y 
			to the right side of the screen (parrallel with the x-axis)

			      270
					|
			180 ---------- 0
					|
			       90
		  */
		public static float GetAngleFromCenter(float centerX, float centerY, float toPointX, float toPointY) 
		{
			// When the point sits on the center this distance is 0, so the division below gives
			// NaN and the method returns NaN.
			float centerDistance = (float)System.Math.Sqrt(System.Math.Pow(toPointX - centerX, 2) + System.Math.Pow(toPointY - centerY, 2));

			// Acos only returns 0 to pi measured from the +x axis, which covers the points at or
			// below the center in screen terms (0 to 180 in the diagram).
			float angle = (float)System.Math.Acos((toPointX - centerX) / centerDistance);
			// A point above the center (negative dy) is reflected into pi to 2 pi. Example: dx =
			// 0, dy = -10 gives acos(0) = pi/2, which becomes 3pi/2, that is 270 degrees, as in
			// the diagram.
			if ((toPointY - centerY) < 0) 
			{
				angle = 2.0f * (float)System.Math.PI - angle; 
			}

			return CPMathUtility.ConvertRadiansToDegrees((float)angle);
		}

		/// <summary>
		/// Brings the angle into the range 0 to 360, and both ends are kept: 360 stays 360 because
		/// the test is strict, 725 becomes 5, and -360 becomes 0. The loops run once per full turn,
		/// and NaN passes through unchanged because both comparisons are false.
		/// </summary>
		public static float NormalizeAngle(float angle) 
		{
			while (angle > 360.0f) 
			{
				angle -= 360.0f;
			}
			while (angle < 0.0f) 
			{
				angle += 360.0f; 
			}

			return angle;
		}

		/// <summary>
		/// Defaults showGroupingSeparator to true.
		/// </summary>
		public static string LabelForValue(double value, CPMKFormattingType mKFormattingType, FormatSettingsNegativeNumberMode negativeFormatting, 
						FormatSettingsNumberType valueFormatType, int fractionDigits, string currencySymbol, string locale)
		{
			return LabelForValue(value, mKFormattingType, negativeFormatting, valueFormatType, fractionDigits, true, currencySymbol, locale);
		}
		/// <summary>
		/// Defaults the positive-number mode to FormatSettingsPositiveNumberMode.Default.
		/// </summary>
		public static string LabelForValue(double value, CPMKFormattingType mKFormattingType, FormatSettingsNegativeNumberMode negativeFormatting, 
						FormatSettingsNumberType valueFormatType, int fractionDigits, bool showGroupingSeparator, string currencySymbol, string locale)
		{
			return LabelForValue(value, mKFormattingType, negativeFormatting, 
					FormatSettingsPositiveNumberMode.Default, valueFormatType, fractionDigits, showGroupingSeparator, 
					currencySymbol, locale);
		}
		/// <summary>
		/// All the overloads end here; the formatting itself is done wholly by
		/// CPMKFormattingUtils.FormatValue.
		/// </summary>
		public static string LabelForValue(double value, CPMKFormattingType mKFormattingType, FormatSettingsNegativeNumberMode negativeFormatting,
			FormatSettingsPositiveNumberMode positiveFormatting, FormatSettingsNumberType valueFormatType, int fractionDigits, bool showGroupingSeparator, string currencySymbol, string locale)
		{
			return CPMKFormattingUtils.FormatValue(value, mKFormattingType, negativeFormatting, positiveFormatting, valueFormatType, fractionDigits, showGroupingSeparator, currencySymbol, locale);
		}

		/// <summary>
		/// Returns a list indexed like toList. Each slot holds the fromList item with the same key,
		/// a CreateNew copy for an item counted as new, or "" otherwise. The first fromCount
		/// entries of lookup map each from index to its to index, or -1. The entries after them
		/// list the to indices of new items, and there are at most toCount of those, so the array
		/// size is enough. Example: from [A,B], to [B,C], keyLookup {A,B} gives lookup [-1, 0, 1]
		/// and the result [B, new C]; A is dropped.
		/// </summary>
		public static CPList CalculateOrder(CPList fromList, CPDictionary keyLookup, CPList toList) 
		{
			int fromCount = fromList.Count;
			int toCount = toList.Count;

			int[] lookup = new int[fromCount + toCount];
    
			// determine how to match from to to lists based on keys
			for (int fromIndex = 0; fromIndex < fromCount; fromIndex++) 
			{
				int toIndex = -1;
				KeyedObject fromObject = (KeyedObject)fromList[fromIndex];
				for (int toI = 0; toI < toCount; toI++) 
				{
					KeyedObject to = (KeyedObject)toList[toI];
					// The first match wins, so a key that appears twice in toList only ever
					// receives the earlier slot.
					if (fromObject.key.Equals(to.key)) 
					{
						toIndex = toI;
						break;
					}
				}
				lookup[fromIndex] = toIndex;
			}

			int lookupCount = fromCount;
			// determine how to match new items
			for (int toIndex = 0; toIndex < toCount; toIndex++) 
			{
				KeyedObject to = (KeyedObject)toList[toIndex];
				// Whether an item is new is decided by keyLookup, not by the matching loop above.
				// The two agree only when keyLookup holds exactly the keys of fromList.
				if (!keyLookup.ContainsKey(to.key)) 
				{
					lookup[lookupCount] = toIndex;
					lookupCount++;
				}
			}

			// now populate
			CPList orderedList = new CPList();
			for (int toIndex = 0; toIndex < toCount; toIndex++) 
			{
				// The placeholders make it possible to assign by index below. A to item that was
				// neither matched nor counted as new keeps "".
				orderedList.Add("");
			}

			for (int orderedIndex = 0; orderedIndex < lookupCount; orderedIndex++) 
			{
				int toIndex = lookup[orderedIndex];
				// Indices at or past fromCount come from the new-items section of lookup.
				if (orderedIndex >= fromCount) 
				{
					// new item created from existing item.
					KeyedObject newItem = ((KeyedObject)toList[toIndex]).CreateNew();
					orderedList[toIndex] = newItem;
				}
				else 
				{
					// A -1 marks a from item with no counterpart in toList, so it is left out.
					if (toIndex != -1) 
					{
						orderedList[toIndex] = fromList[orderedIndex];
					}
				}
			}

			return orderedList;
		}

		/// <summary>
		/// Any value not listed falls back to Column; the same fallback applies in the three
		/// converters below.
		/// </summary>
		public static CombinedDataItemType ConvertCategoryType(CategoryDataItemType type) 
		{
			switch ( type )
			{
				case CategoryDataItemType.Area:
					return CombinedDataItemType.Area;
				case CategoryDataItemType.Column:
					return CombinedDataItemType.Column;
				case CategoryDataItemType.Line:
					return CombinedDataItemType.Line;
				case CategoryDataItemType.Point:
					return CombinedDataItemType.Point;
				case CategoryDataItemType.OutlierPoint:
					return CombinedDataItemType.OutlierPoint;
				case CategoryDataItemType.Spline:
					return CombinedDataItemType.Spline;
				case CategoryDataItemType.SplineArea:
					return CombinedDataItemType.SplineArea;
				case CategoryDataItemType.StepArea:
					return CombinedDataItemType.StepArea;
				case CategoryDataItemType.StepLine:
					return CombinedDataItemType.StepLine;
				case CategoryDataItemType.Waterfall:
					return CombinedDataItemType.Waterfall;
			}
			return CombinedDataItemType.Column;
		}
    
		public static CombinedDataItemType ConvertRangeCategoryType(RangeCategoryDataItemType type) 
		{
			switch ( type )
			{
				case RangeCategoryDataItemType.RangeColumn:
					return CombinedDataItemType.RangeColumn;
				case RangeCategoryDataItemType.RangeArea:
					return CombinedDataItemType.RangeArea;
			}
			return CombinedDataItemType.Column;
		}

		public static CombinedDataItemType ConvertScatterType(ScatterDataItemType type) 
		{
			switch ( type )
			{
				case ScatterDataItemType.Bubble:
					return CombinedDataItemType.Bubble;
				case ScatterDataItemType.Scatter:
					return CombinedDataItemType.Scatter;
				case ScatterDataItemType.ScatterLine:
					return CombinedDataItemType.ScatterLine;
				case ScatterDataItemType.ScatterOutlier:
					return CombinedDataItemType.ScatterOutlier;
			}
			return CombinedDataItemType.Column;
		}

		public static CombinedDataItemType ConvertFinancialType(FinancialDataItemType type) 
		{
			switch ( type )
			{
				case FinancialDataItemType.Ohlc:
					return CombinedDataItemType.Ohlc;
				case FinancialDataItemType.Candlestick:
					return CombinedDataItemType.Candlestick;
			}
			return CombinedDataItemType.Column;
		}

		/// <summary>
		/// For n values this returns 2(n - 1) numbers, the two inner Bezier control values for each
		/// segment. For two or fewer values the input array itself is returned, not in that layout.
		/// It solves a tridiagonal system with diagonal 4: a forward sweep builds p2 (coefficients)
		/// and p1 (right side), then back substitution runs. Example: [0,3,0] gives offsets
		/// [1,0,-1] and the result [1,3,3,1].
		/// </summary>
		public static double[] CalculateSplineControlPoints(double[] values)
		{
			int valueCount = values.Length;
			if (valueCount <= 2)
			{
				return values;
			}

			int lastIndex = valueCount - 1;
			int controlPointCount = lastIndex * 2;

			double[] firstControlPoints = new double[valueCount];
			double[] p1 = new double[valueCount];
			double[] p2 = new double[valueCount];
			double[] result = new double[controlPointCount];

			/*Computation of first control points*/
			firstControlPoints[0] = (values[1] - values[0]) / 3;
			// The two end offsets are fixed at a third of the first and last differences and do
			// not go into the solve.
			firstControlPoints[lastIndex] = (values[lastIndex] - values[lastIndex - 1]) / 3;
			/*Right hand side maker for triadiagonal matrix solver*/
			p1[1] = (values[2] - values[0] - firstControlPoints[0]) / 4;
			// Row 1 divided through by its diagonal of 4.
			p2[1] = -0.25;

			for (int i = 2; i < lastIndex; i++)
			{
				// p2 settles near -0.268 (-1/3.75, then -1/3.733 and so on), so the divisor stays
				// near 3.73 and never reaches zero.
				p2[i] = (-1 / (4 + p2[i - 1]));
				p1[i] = -(values[i + 1] - values[i - 1] - p1[i - 1]) * p2[i];
			}
			// Back substitution runs from the second-to-last index down to 1; indices 0 and
			// lastIndex keep their fixed values.
			for (int i = valueCount - 2; i > 0; i-- ) 
			{
				firstControlPoints[i] = p1[i] + firstControlPoints[i + 1] * p2[i];
			}
			for (int i = 0; i < lastIndex; i ++)
			{
				// Segment i writes its first control value at 2i and its second at 2i + 1.
				int index = i * 2;

				result[index] = values[i] + firstControlPoints[i];
				result[index + 1] = values[i + 1] - firstControlPoints[i + 1];
			}
			return result;
		}

		/// <summary>
		/// For each segment, this solves B'(t) = A t^2 + B t + C = 0 for the cubic Bezier and
		/// stores the curve's value at each root that lies in [0, 1], or NaN. controlPoints must
		/// use the pair layout of CalculateSplineControlPoints. Example: segment 0, 1, 3, 3 gives a
		/// = 3, b = 12, c = 0, so A = -9, B = 6, C = 3. Then t1 = -1/3 is rejected and t2 = 1 gives
		/// 3, so the pair is [NaN, 3].
		/// </summary>
		public static double[] CalculateSplineTangents(double[] values, double[] controlPoints)
		{
			double[] result = new double[controlPoints.Length];
			for (int cubic = 0; cubic < values.Length - 1; cubic++)
			{
				double p0 = values[cubic];
				double p1 = controlPoints[2 * cubic];
				double p2 = controlPoints[2 * cubic + 1];
				double p3 = values[cubic + 1];

				double a = 3 * (p1 - p0);
				double b = 6 * (p2 - p1);
				double c = 3 * (p3 - p2);

				double A = a - b + c;
				double B = b - 2 * a;
				double C = a;

				double dX1 = Double.NaN;
				double dX2 = Double.NaN;

				// A negative discriminant makes Sqrt return NaN. When A is 0 the roots come out as
				// NaN or infinite. Either way the range tests fail and the slots stay NaN.
				double t1 = (-B + Math.Sqrt(B * B - 4 * A * C)) / (2 * A);
				double t2 = (-B - Math.Sqrt(B * B - 4 * A * C)) / (2 * A);

				if (0 <= t1 && t1 <= 1)
				{
					dX1 = Math.Pow(1 - t1, 3) * p0 + 3 * Math.Pow(1 - t1, 2) * t1 * p1 + 3 * (1 - t1) * Math.Pow(t1, 2) * p2 + Math.Pow(t1, 3) * p3;
				}
				if (0 <= t2 && t2 <= 1)
				{
					dX2 = Math.Pow(1 - t2, 3) * p0 + 3 * Math.Pow(1 - t2, 2) * t2 * p1 + 3 * (1 - t2) * Math.Pow(t2, 2) * p2 + Math.Pow(t2, 3) * p3;
				}

				result[2 * cubic] = dX1;
				result[2 * cubic + 1] = dX2;
			}
			return result;
		}

		/* 
			this gets the interection point of line1 whose endpoints are: 
			(line1x1, line1y1) and (line1x2, line1y2) and line 2 whose endpoints are:
			(line2x1, line2y1) and (line2x2, line2y2)
		  */
		public static NativePoint GetIntersectionPointOfTwoLines(float line1x1, float line1y1, float line1x2, float line1y2, 
					float line2x1, float line2y1, float line2x2, float line2y2) 
		{
			// Uses the determinant formula for the infinite lines through each pair of points, not
			// the segments. Parallel lines make the denominator 0, and float division then gives
			// infinity or NaN rather than throwing.
			float x = 	((line1x1 * line1y2 - line1y1 * line1x2) * (line2x1 - line2x2) - (line1x1 - line1x2) * (line2x1 * line2y2 - line2y1 * line2x2)) 
						/ 
						((line1x1 - line1x2) * (line2y1 - line2y2) - (line1y1 - line1y2) * (line2x1 - line2x2));
    
			float y = 	((line1x1 * line1y2 - line1y1 * line1x2) * (line2y1 - line2y2) - (line1y1 - line1y2) * (line2x1 * line2y2 - line2y1 * line2x2)) 
						/ 
						((line1x1 - line1x2) * (line2y1 - line2y2) - (line1y1 - line1y2) * (line2x1 - line2x2));

			return new NativePoint(x, y);
		}

		/// <summary>
		/// Sorts in place between inclusive bounds, so a whole array is sorted with (array, 0,
		/// length - 1). The pivot is read before any bounds check, so the range must hold at least
		/// one element.
		/// </summary>
		public static void QuickSort(float[] array, int left, int right)
		{
			int i = left, j = right;
			float tmp;
			float pivot = array[(left + right) / 2];

			while (i <= j)
			{                        
				while (array[i] < pivot) i++;
				while (array[j] > pivot) j--;
				if (i <= j)
				{
					tmp = array[i];
					array[i] = array[j];
					array[j] = tmp;
					i++;
					j--;
				}
			}
        
			if (left < j) QuickSort(array, left, j);
			if (i < right) QuickSort(array, i, right);
		}

		public static float AreaOfTriangle(float x1, float y1, float x2, float y2, float x3, float y3) 
		{
			// Shoelace formula; for example (0,0), (4,0), (0,3) gives |12| / 2 = 6.
			return ((float)(Math.Abs(x1 * y2 + x2 * y3 + x3 * y1 - x2 * y1 - x3 * y2 - x1 * y3))) / 2;
		}

		public static float AreaOfQuadrilateral(float x1, float y1, float x2, float y2, float x3, float y3, float x4, float y4) 
		{
			// Shoelace formula for four points, which must be given in order around the outline
			// for the result to be the enclosed area.
			return ((float)(Math.Abs(x1 * y2 + x2 * y3 + x3 * y4 + x4 * y1 - x2 * y1 - x3 * y2 - x4 * y3 - x1 * y4))) / 2;
		}

		public static float Max(float value1, float value2, float value3)
		{
			return Math.Max(value1, Math.Max(value2, value3));
		}

		public static double Max(double value1, double value2, double value3)
		{
			return Math.Max(value1, Math.Max(value2, value3));
		}

		/// <summary>
		/// Only null and "" count as empty; a string of whitespace does not.
		/// </summary>
		public static bool StringIsNullOrEmpty(string value)
        {
			if ( value == null || value.Equals("") )
            {
				return true;
            }
			return false;
        }

		/// <summary>
		/// NiceNumber only ever receives the size of the number, and the sign is put back
		/// afterwards, so -7 is treated as a mirror of 7. Zero is not counted as negative.
		/// </summary>
		public static double NextRoundNumber(double number)
		{
			bool wasNegative = number < 0;
			var niceNum = CPMathUtility.NiceNumber(Math.Abs(number), true);
			if ( wasNegative ) return niceNum * -1.0;
			return niceNum;
		}

		public static float EaseOutCubic(double t)
		{
			// The assignment only changes the local copy of t, so the result is (t - 1)^3 + 1: 0
			// gives 0, 0.5 gives 0.875, and 1 gives 1.
			double ts = (t-=1)*t;
			double tc = ts*t;
			return (float)(tc+1.0);
		}
		/// <summary>
		/// Only d is read. With qc fixed at 0 the square root equals |qa|, so one of qn and qm is 0
		/// and the other is -d. The sum then reduces to the real cube root of -d: d = 8 gives -2,
		/// and d = -27 gives 3.
		/// </summary>
		public static float CalculateDecelerationTime(float a, float b, float c, float d)
		{
			float qa = -d / 2f;
			
			int qc = 0;
			double qn = qa + Math.Sqrt((qa * qa) + Math.Pow(qc, 3));
			double qm = qa - Math.Sqrt((qa * qa) + Math.Pow(qc, 3));

			int qnSign = qn > 0 ? 1 : -1;
			int qmSign = qm > 0 ? 1 : -1;

			float t = (float)(qnSign * Math.Pow(Math.Abs(qn), 1.0 / 3.0) + qmSign * Math.Pow(Math.Abs(qm), 1.0 / 3.0) - (0.0 / 3.0));

			return t;
		}

		// these Equalize functions ensure the resulting arrays are the same length
		// using the values from either to or from if the length don't match

		public static double[] EqualizeDoubleArrays(double[] from, double[] to)
		{
			// When both arrays are non-null and their lengths differ, the result always takes to's
			// length: the leading entries come from from and the rest from to. Example: from [1,2]
			// with to [5,6,7] gives [1,2,7], and from [1,2,3] with to [9] gives [1]. In every
			// other case from is returned as the same reference.
			if ( from != null && to != null)
            {
				int fromCount = from.Length;
				int toCount = to.Length;
				if (fromCount != toCount)
				{
					// needs to be adjusted in case they're not the same size
					// build a new array if the sizes are different - should anyone go backwards in time
					double[] newStarts = new double[toCount];
					for (int i = 0; i < toCount; i++)
					{
						newStarts[i] = i < fromCount ? from[i] : to[i];
					}
					from = newStarts;
				}
			}
			return from;
		}

		public static long[] EqualizeLongArrays(long[] from, long[] to)
		{
			// Same rule as EqualizeDoubleArrays, for long values.
			if (from != null && to != null)
			{
				int fromCount = from.Length;
				int toCount = to.Length;
				if (fromCount != toCount)
				{
					// needs to be adjusted in case they're not the same size
					// build a new array if the sizes are different - should anyone go backwards in time
					long[] newStarts = new long[toCount];
					for (int i = 0; i < toCount; i++)
					{
						newStarts[i] = i < fromCount ? from[i] : to[i];
					}
					from = newStarts;
				}
			}
			return from;
		}

		public static int[] EqualizeIntArrays(int[] from, int[] to)
		{
			// Same rule as EqualizeDoubleArrays, for int values.
			if (from != null && to != null)
			{
				int fromCount = from.Length;
				int toCount = to.Length;
				if (fromCount != toCount)
				{
					// needs to be adjusted in case they're not the same size
					// build a new array if the sizes are different - should anyone go backwards in time
					int[] newStarts = new int[toCount];
					for (int i = 0; i < toCount; i++)
					{
						newStarts[i] = i < fromCount ? from[i] : to[i];
					}
					from = newStarts;
				}
			}
			return from;
		}

		public static int[] EqualizeColorIntArrays(int[] from, int[] to)
		{
			// Same rule as EqualizeDoubleArrays, applied to int arrays that hold colors.
			if (from != null && to != null)
			{
				int fromCount = from.Length;
				int toCount = to.Length;
				if (fromCount != toCount)
				{
					// needs to be adjusted in case they're not the same size
					// build a new array if the sizes are different - should anyone go backwards in time
					int[] newStarts = new int[toCount];
					for (int i = 0; i < toCount; i++)
					{
						newStarts[i] = i < fromCount ? from[i] : to[i];
					}
					from = newStarts;
				}
			}
			return from;
		}

		/// <summary>
		/// Rows are only adjusted when the row counts differ; with equal counts from is returned
		/// even if the row lengths disagree. When they differ, each row present in both is
		/// equalized to the length of the to row, and each extra row is the to row array itself,
		/// not a copy. Every element must be a double[].
		/// </summary>
		public static CPList EqualizeMutableListOfDoubleArrays(CPList from, CPList to)
		{
			if (from != null && to != null)
			{
				int fromCount = from.Count;
				int toCount = to.Count;
				if (fromCount != toCount)
				{
					// needs to be adjusted in case they're not the same size
					// build a new array if the sizes are different - should anyone go backwards in time
					CPList newStarts = new CPList();
					for (int i = 0; i < toCount; i++)
					{
						double[] toRow = (double[])to[i];
						if (i < fromCount)
                        {
							double[] fromRow = (double[])from[i];
							newStarts.Add(EqualizeDoubleArrays(fromRow, toRow));
						} 
						else
                        {
							// the item didn't exist in the from list, so it starts out where the other chart is
							newStarts.Add(toRow);
						}
					}
					from = newStarts;
				}
			}
			return from;
		}

		public static LegendIconShape GetIconShape(CombinedDataItemType seriesType)
		{
			// Types not listed fall through to the starting value, Circle.
			LegendIconShape shape = LegendIconShape.Circle;
			switch (seriesType) {
				case CombinedDataItemType.Line:
				case CombinedDataItemType.Area:
				case CombinedDataItemType.Spline:
				case CombinedDataItemType.SplineArea:
				case CombinedDataItemType.StepLine:
				case CombinedDataItemType.StepArea:
				case CombinedDataItemType.RangeArea:
				case CombinedDataItemType.ScatterLine:
				case CombinedDataItemType.Ohlc:
					shape = LegendIconShape.Line;
					break;
				case CombinedDataItemType.Point:
				case CombinedDataItemType.Scatter:
				case CombinedDataItemType.Bubble:
				case CombinedDataItemType.Pie:
				case CombinedDataItemType.Funnel:
				case CombinedDataItemType.OutlierPoint:
				case CombinedDataItemType.ScatterOutlier:
					shape = LegendIconShape.Circle;
					break;
				case CombinedDataItemType.Column:
				case CombinedDataItemType.Waterfall:
				case CombinedDataItemType.RangeColumn:
				case CombinedDataItemType.Candlestick:
					shape = LegendIconShape.Square;
					break;
			}
			return shape;
		}

		/// <summary>
		/// Any type not listed here, such as Line or Scatter, supports crosshairs in both
		/// directions.
		/// </summary>
		public static CrosshairsVisibility GetSupportedCrosshairsVisibility(CombinedDataItemType seriesType)
		{
			CrosshairsVisibility supportedCrosshairsVisibility;

			switch (seriesType)
			{
				case CombinedDataItemType.Ohlc:
				case CombinedDataItemType.Candlestick:
					supportedCrosshairsVisibility = CrosshairsVisibility.Horizontal;
					break;

				case CombinedDataItemType.Column:
				case CombinedDataItemType.Waterfall:
				case CombinedDataItemType.RangeColumn:
				case CombinedDataItemType.Pie:
				case CombinedDataItemType.Funnel:
					supportedCrosshairsVisibility = CrosshairsVisibility.None;
					break;

				default:
					supportedCrosshairsVisibility = CrosshairsVisibility.Both;
					break;
			}

			return supportedCrosshairsVisibility;
		}
	}
}
