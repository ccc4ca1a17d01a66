/*
 * Describes an inclusive rectangle by its start corner and its lengths along X and Y, with helpers
 * to build one from two corners, intersect two, and shift the X start.
 */
using System;

namespace Infragistics.ReportPlus.DataLayer.Providers.Excel.XlsxParser
{
    public class XlsxBiDimRange
    {
        public int X { get; set; }
        public int LengthX { get; set; }

        public int Y { get; set; }
        public int LengthY { get; set; }

        public XlsxBiDimRange(int x, int y, int lengthX, int lengthY)
        {
            X = x;
            Y = y;
            LengthX = lengthX;
            LengthY = lengthY;
        }

        /// <summary>
        /// Both corners are inclusive: (2,3) to (4,5) gives lengths 3 and 3.
        /// </summary>
        public static XlsxBiDimRange CreateWithTwoCoordinates(int x0, int y0, int x1, int y1)
        {
            return new XlsxBiDimRange(x0, y0, x1 - x0 + 1, y1 - y0 + 1);
        }

        public static XlsxBiDimRange EmptyBiRange()
        {
            return new XlsxBiDimRange(0, 0, 0, 0);
        }

        public int LastX => X + LengthX - 1;
        public int LastY => Y + LengthY - 1;

        /// <summary>
        /// Example: X spans 0..4 and 3..9 overlap on 3..4. When either axis has no overlap, null is
        /// returned rather than an empty range.
        /// </summary>
        public XlsxBiDimRange IntersectWithBiRange(XlsxBiDimRange other)
        {
            int fromX = Math.Max(X, other.X);
            int toX = Math.Min(LastX, other.LastX);
            int fromY = Math.Max(Y, other.Y);
            int toY = Math.Min(LastY, other.LastY);

            if (fromX > toX || fromY > toY)
            {
                return null;
            }
            else
            {
                return CreateWithTwoCoordinates(fromX, fromY, toX, toY);
            }
        }

        /// <summary>
        /// Moves the X start by movement and shortens LengthX by the same amount, so LastX is
        /// unchanged: X 2 with LengthX 5 moved by 1 gives X 3 and LengthX 4, with the last position
        /// still 6.
        /// </summary>
        public XlsxBiDimRange RangeByMovingInitialRowBy(int movement)
        {
            return new XlsxBiDimRange(X + movement, Y, LengthX - movement, LengthY);
        }
    }
}
