/*
 * Geometry helpers over longitude/latitude points, with X as longitude and Y as latitude, bounded
 * by the constants below. ShiftCoordinate is the core: it moves one value and wraps it once around
 * its range. ShiftPoints, ShiftShapes and ShapeRecordUtils build on it to pan polygons, splitting
 * a ring that ends up straddling the ±180 seam. The bounds helpers compute clamped bounding
 * rectangles, and the remaining methods scale, offset, measure or centre them.
 */
using System;
using System.Windows;
using System.Collections.Generic;
using Reveal.Sdk.Data.Core;
using System.Linq;
using Import = Infragistics.Reveal.Controls.Maps;
using Infragistics.Reveal.Controls.Maps;
using Infragistics.Reveal;
using System.IO;
using Shared.Models;
using Path = System.Windows.Shapes.Path;
using Shape = System.Windows.Shapes.Shape;

namespace Infragistics
{
    public static class ShapeUtils
    {
        #region Geo Data

        /// <summary>
        /// The latitude range for the world
        /// </summary>
        public const double MinLatitude = -85.05112878;
        /// <summary>
        /// ±85.05112878 is the latitude limit of the Web Mercator projection.
        /// </summary>
        public const double MaxLatitude = 85.05112878;

        /// <summary>
        /// The longitude range for the world
        /// </summary>
        public const double MinLongitude = -180;
        public const double MaxLongitude = 180;


        #endregion


        #region Points

        /// <summary>
        /// Latitude is checked against ±90 here, not against the narrower Mercator range.
        /// </summary>
        public static bool IsValidGeoPoint(Point coord)
        {
            if (coord.X < MinLongitude || coord.X > MaxLongitude)
                return false;
            if (coord.Y < -90 || coord.Y > 90)
                return false;

            return true;
        }
        #endregion Points
        #region Shapes
        /// <summary>
        /// Fewer than three points cannot form a polygon, and a single out-of-range point rejects
        /// the whole ring.
        /// </summary>
        public static bool IsValidGeoShape(List<Point> shapePoints)
        {
            if (shapePoints.Count < 3)
                return false;
            foreach (var point in shapePoints)
            {
                if (!IsValidGeoPoint(point))
                    return false;
            }
            return true;
        }
        #endregion Shapes

        #region Rectangle

        /// <summary>
        /// The height 170.10225756 is twice 85.05112878, spanning MinLatitude to MaxLatitude.
        /// </summary>
        public static Rect GetWorldBounds()
        {
            return new Rect(MinLongitude, MinLatitude, 360, 170.10225756);
        }


        public static double ShiftLongitude(double longitude, double offset)
        {
            return ShiftCoordinate(longitude, offset, MinLongitude, MaxLongitude);
        }

        public static double ShiftLatitude(double latitude, double offset)
        {
            return ShiftCoordinate(latitude, offset, MinLatitude, MaxLatitude);
        }

        /// <summary>
        /// Wraps once, using 2 * max as the period, which assumes a range symmetric about 0 like
        /// both ranges here. Longitude -170 shifted by -20 gives -190, which is below -180, so the
        /// result is -170 + 360 - 20 = 170. A single wrap keeps an in-range value in range only for
        /// offsets no larger than 2 * max. A NaN or zero offset returns the input unchanged.
        /// </summary>
        public static double ShiftCoordinate(double latOrLongitude, double offset, double min, double max)
        {
            double retVal = latOrLongitude;
            if (double.IsNaN(offset) || offset == 0)
                return retVal;


            if (retVal + offset < min)
            {
                retVal += 2 * max;
                retVal += offset;
            } 
            else if (retVal + offset > max)
            {
                retVal -= 2 * max;
                retVal += offset;
            }
            else
            {
                retVal += offset;
            }
            return retVal;
        }

        /// <summary>
        /// A ring that spans more than 180 degrees of longitude after wrapping is treated as
        /// crossing the seam and is split by sign: points from -180 up to 0 go to one list and the
        /// rest to the other. Shifting longitudes 170 and 178 by 5 gives 175 and -177, a width of
        /// 352, so the two points are separated.
        /// </summary>
        public static List<List<Point>> ShiftPoints(List<Point> shapePoints, double offsetX, double offsetY)
        {
            List<Point> shiftedPoints = new List<Point>();
            foreach (var point in shapePoints)
            {
                double shiftedLongitude = ShiftCoordinate(point.X, offsetX, MinLongitude, MaxLongitude);
                double shiftedLatitude = ShiftCoordinate(point.Y, offsetY, MinLatitude, MaxLatitude);
                shiftedPoints.Add(new Point(shiftedLongitude, shiftedLatitude));
            }

            var shiftedShapes = new List<List<Point>>();
            // These bounds are clamped to the world ranges by GetPointsBounds.
            Rect bounds = GetPointsBounds(shiftedPoints);

            if (bounds.Left >= MinLongitude && bounds.Right <= MaxLongitude && bounds.Width > MaxLongitude)
            {
                List<Point> positivePoints = new List<Point>();
                List<Point> negativePoints = new List<Point>();
                foreach (var point in shiftedPoints)
                {
                    if (point.X >= MinLongitude && point.X < 0)
                    {
                        positivePoints.Add(point);
                        continue;
                    }
                    negativePoints.Add(point);
                }
                // Each part is kept only if it still forms a valid ring of at least three points,
                // so a split ring can shrink to one part or vanish entirely.
                if(IsValidGeoShape(positivePoints))
                    shiftedShapes.Add(positivePoints);
                if(IsValidGeoShape(negativePoints))
                    shiftedShapes.Add(negativePoints);
            }
            else
            {
                if (IsValidGeoShape(shiftedPoints))
                    shiftedShapes.Add(shiftedPoints);
            }

            return shiftedShapes;
        }


        /// <summary>
        /// Flattens the parts from every ring, so the result can hold more or fewer rings than the
        /// input.
        /// </summary>
        public static List<List<Point>> ShiftShapes(List<List<Point>> shapes, double offsetX, double offsetY)
        {
            List<List<Point>> shiftedShapes = new List<List<Point>>();

            foreach(var group in shapes)
            {
                var shifted = ShiftPoints(group, offsetX, offsetY);
                foreach (var s in shifted)
                    shiftedShapes.Add(s);
            }

            return shiftedShapes;
        }

        /// <summary>
        /// Moves the rectangle without changing its size.
        /// </summary>
        public static Rect GetBoundsOffset(Rect rect, double offsetX, double offsetY)
        {
            double retLeft = rect.Left + offsetX;
            double retTop = rect.Top + offsetY;
            double retRight = rect.Right + offsetX;
            double retBottom = rect.Bottom + offsetY;
            double retWidth = retRight - retLeft;
            double retHeight = retBottom - retTop;
            return new Rect(retLeft, retTop, retWidth, retHeight);
        }

        /// <summary>
        /// Grows the rectangle by the given fractions, moving the left and top edges out by one
        /// delta and the right and bottom edges by two, then clamps it to the world. Rect (0, 0,
        /// 10, 10) with 0.1 becomes left -1, right 12, width 13, and the same on the vertical axis.
        /// </summary>
        public static Rect GetBoundsScaled(Rect rect, double percentWidth, double percentHeight)
        {
            double deltaWidth = rect.Width * percentWidth;
            double deltaHeight = rect.Height * percentHeight;

            double retLeft = rect.X - deltaWidth;
            double retTop = rect.Y - deltaHeight;
            double retRight = rect.Right + deltaWidth * 2;
            double retBottom = rect.Bottom + deltaHeight * 2;

            retTop = Math.Max(retTop, MinLatitude);
            retBottom = Math.Min(retBottom, MaxLatitude);

            retLeft = Math.Max(retLeft, MinLongitude);
            retRight = Math.Min(retRight, MaxLongitude);

            double retWidth = retRight - retLeft;
            double retHeight = retBottom - retTop;
            return new Rect(retLeft, retTop, retWidth, retHeight);
        }

        /// <summary>
        /// Returns the largest X strictly below toLongitude, or fromLongitude if no X is larger. X
        /// values 10, 50 and 170 with from 0 and to 100 give 50.
        /// </summary>
        public static double GetLongitudeLargest(List<Point> points, double fromLongitude, double toLongitude)
        {
            double retLongitude = fromLongitude;
            foreach(Point point in points)
            {
                if (point.X < toLongitude)
                    retLongitude = Math.Max(retLongitude, point.X);
            }
            return retLongitude;
        }

        /// <summary>
        /// Empty input gives Rect.Empty. Otherwise the extremes are clamped into the world ranges
        /// before the rectangle is built.
        /// </summary>
        public static Rect GetPointsBounds(List<Point> points)
        {
            if (points.Count == 0)
                return Rect.Empty;

            double minLongitude = double.MaxValue;
            double maxLongitude = double.MinValue;
            double minLatitude = double.MaxValue;
            double maxLatitude = double.MinValue;
            foreach (var point in points)
            {
                minLatitude = Math.Min(minLatitude, point.Y);
                maxLatitude = Math.Max(maxLatitude, point.Y);

                minLongitude = Math.Min(minLongitude, point.X);
                maxLongitude = Math.Max(maxLongitude, point.X);
            }
            minLatitude = Math.Min(Math.Max(minLatitude, MinLatitude), MaxLatitude);
            maxLatitude = Math.Max(Math.Min(maxLatitude, MaxLatitude), MinLatitude);
            minLongitude = Math.Max(minLongitude, MinLongitude);
            maxLongitude = Math.Min(maxLongitude, MaxLongitude);

            double retWidth = maxLongitude - minLongitude;
            double retHeight = maxLatitude - minLatitude;
            return new Rect(minLongitude, minLatitude, retWidth, retHeight);
        }

        /// <summary>
        /// Only the first ring is checked for emptiness; a later empty ring simply adds no points.
        /// </summary>
        public static Rect GetShapesBounds(List<List<Point>> points)
        {
            if (points.Count == 0)
                return Rect.Empty;
            if (points[0].Count == 0)
                return Rect.Empty;

            double minLongitude = double.MaxValue;
            double maxLongitude = double.MinValue;
            double minLatitude = double.MaxValue;
            double maxLatitude = double.MinValue;
            foreach (var shape in points)
            {
                foreach (var point in shape)
                {
                    minLatitude = Math.Min(minLatitude, point.Y);
                    maxLatitude = Math.Max(maxLatitude, point.Y);

                    minLongitude = Math.Min(minLongitude, point.X);
                    maxLongitude = Math.Max(maxLongitude, point.X);
                }
            }
            minLatitude = Math.Min(Math.Max(minLatitude, MinLatitude), MaxLatitude);
            maxLatitude = Math.Max(Math.Min(maxLatitude, MaxLatitude), MinLatitude);
            minLongitude = Math.Max(minLongitude, MinLongitude);
            maxLongitude = Math.Min(maxLongitude, MaxLongitude);

            double retWidth = maxLongitude - minLongitude;
            double retHeight = maxLatitude - minLatitude;
            return new Rect(minLongitude, minLatitude, retWidth, retHeight);
        }

        /// <summary>
        /// Ranks rings by bounding-box area and skips empty ones. Ties keep the earlier ring, and a
        /// zero-area ring can still win because the best size starts at double.MinValue. With no
        /// non-empty ring an empty new list is returned; otherwise the winning list itself is
        /// returned, not a copy.
        /// </summary>
        public static List<Point> GetShapeWithBiggestSize(List<List<Point>> points)
        {
            List<Point> ret = new List<Point>();
            double bestSize = double.MinValue;

            foreach (var shape in points)
            {
                double minLongitude = double.MaxValue;
                double maxLongitude = double.MinValue;
                double minLatitude = double.MaxValue;
                double maxLatitude = double.MinValue;
                foreach (var point in shape)
                {
                    minLatitude = Math.Min(minLatitude, point.Y);
                    maxLatitude = Math.Max(maxLatitude, point.Y);

                    minLongitude = Math.Min(minLongitude, point.X);
                    maxLongitude = Math.Max(maxLongitude, point.X);
                }
                if (shape.Count == 0)
                    continue;
                double retWidth = maxLongitude - minLongitude;
                double retHeight = maxLatitude - minLatitude;
                Rect rect = new Rect(minLongitude, minLatitude, retWidth, retHeight);
                double size = rect.Width * rect.Height;
                if (size > bestSize)
                {
                    bestSize = size;
                    ret = shape;
                }
            }

            return ret;
        }

        /// <summary>
        /// An empty rectangle gives (NaN, NaN), and the world bounds give (0, 0).
        /// </summary>
        public static Point GetBoundsCenter(Rect rect)
        {
            if (rect.IsEmpty)
                return new Point(double.NaN, double.NaN);

            double kx = (rect.X + rect.Width / 2);
            double ky = (rect.Y + rect.Height / 2);

            return new Point(kx, ky);
        }
        #endregion
    }

}
