/*
 * Describes the backdrop behind a radial gauge as plain angle, extent and brush settings.
 * Interpolate blends two such frames for animation, and GetPathGeometry turns one frame into a
 * closed WPF PathGeometry. GetPathGeometry draws either a full disc (DoCircle) or a fitted band
 * (DoFitted): an outer arc with rounded corners, straight end edges and an inner arc. Angles are
 * in radians and extents are fractions of the radius passed to GetPathGeometry, so a frame holds
 * no pixel sizes of its own.
 */
using System;
using System.Windows;
using System.Windows.Media;
using Infragistics.Reveal;
using System.ComponentModel;

namespace Infragistics.Reveal.Controls.Gauges
{
    [EditorBrowsable(EditorBrowsableState.Never)]
    public class BackingFrame
    {
        public BackingFrame()
        {
        }

        public Brush Brush
        {
            get;
            set;
        }

        public Brush Outline
        {
            get;
            set;
        }

        public double StrokeThickness
        {
            get;
            set;
        }

        /// <summary>
        /// Radians. When it equals EndAngle, GetPathGeometry draws a full circle whatever Oversweep
        /// is.
        /// </summary>
        public double StartAngle
        {
            get;
            set;
        }

        public double EndAngle
        {
            get;
            set;
        }

        /// <summary>
        /// Radians added beyond both ends. DoFitted subtracts it from StartAngle and adds it to
        /// EndAngle before building the outline.
        /// </summary>
        public double Oversweep
        {
            get;
            set;
        }

        /// <summary>
        /// Fraction of the radius given to GetPathGeometry: radius 100 and OuterExtent 0.9 put the
        /// outer edge 90 units from the center.
        /// </summary>
        public double OuterExtent
        {
            get;
            set;
        }

        /// <summary>
        /// Only DoFitted reads it. The full-circle path has no inner edge.
        /// </summary>
        public double InnerExtent
        {
            get;
            set;
        }

        /// <summary>
        /// In the units of the radius argument, not a fraction. DoFitted cuts it to half the band
        /// thickness when it is larger.
        /// </summary>
        public double CornerRadius
        {
            get;
            set;
        }

        /// <summary>
        /// Linear blend where p = 0 copies previous and p = 1 copies next; StartAngle 0 and 1 with
        /// p 0.25 gives 0.25. p is not clamped, and both keyframes must be non-null.
        /// </summary>
        public void Interpolate(double p, BackingFrame previous, BackingFrame next)
        {
            StrokeThickness = previous.StrokeThickness + (next.StrokeThickness - previous.StrokeThickness) * p;
            this.Brush = BrushUtil.GetInterpolation(previous.Brush, p, next.Brush);
            this.Outline = BrushUtil.GetInterpolation(previous.Outline, p, next.Outline);
            this.StartAngle = previous.StartAngle + (next.StartAngle - previous.StartAngle) * p;
            this.EndAngle = previous.EndAngle + (next.EndAngle - previous.EndAngle) * p;
            this.OuterExtent = previous.OuterExtent + (next.OuterExtent - previous.OuterExtent) * p;
            this.InnerExtent = previous.InnerExtent + (next.InnerExtent - previous.InnerExtent) * p;
            this.CornerRadius = previous.CornerRadius + (next.CornerRadius - previous.CornerRadius) * p;
            this.Oversweep = previous.Oversweep + (next.Oversweep - previous.Oversweep) * p;
        }

        /// <summary>
        /// Full circle of radius radius * OuterExtent, built from two half-circle arcs: rightmost
        /// point to leftmost point and back again.
        /// </summary>
        private void DoCircle(PathFigure pf, double radius, double centerX, double centerY)
        {
            pf.StartPoint = new Point(radius * OuterExtent + centerX, 0 + centerY);
            ArcSegment arcSegment = new ArcSegment();
            arcSegment.Point = new Point(-1 * radius * OuterExtent + centerX, 0 + centerY);
            arcSegment.IsLargeArc = false;
            arcSegment.SweepDirection = SweepDirection.Clockwise;
            arcSegment.Size = new Size(radius * OuterExtent, radius * OuterExtent);

            ArcSegment arcSegment2 = new ArcSegment();
            arcSegment2.Point = new Point(radius * OuterExtent + centerX, 0 + centerY);
            arcSegment2.IsLargeArc = false;
            arcSegment2.SweepDirection = SweepDirection.Clockwise;
            arcSegment2.Size = new Size(radius * OuterExtent, radius * OuterExtent);
            pf.Segments.Add(arcSegment);
            pf.Segments.Add(arcSegment2);
            pf.IsClosed = true;
        }

        /// <summary>
        /// Returns a new geometry on each call. With StartAngle 0, EndAngle 6.0 and Oversweep 0.2,
        /// the widened span is 6.0 + 0.2 - (0 - 0.2) = 6.4, which is more than 2π, so a full circle
        /// is drawn instead of a band.
        /// </summary>
        public PathGeometry GetPathGeometry(double radius, double centerX, double centerY)
        {
            PathGeometry pathGeometry = new PathGeometry();
            PathFigure pathFigure = new PathFigure();
            if (this.StartAngle == this.EndAngle)
            {
                this.DoCircle(pathFigure, radius, centerX, centerY);
            }
            else
            {
                double startAngle = this.StartAngle;
                double endAngle = this.EndAngle;
                double oversweep = this.Oversweep;
                startAngle -= oversweep;
                if (endAngle + oversweep - startAngle > 6.283185307179586)
                {
                    this.DoCircle(pathFigure, radius, centerX, centerY);
                }
                else
                {
                    this.DoFitted(pathFigure, radius, centerX, centerY);
                }
            }
            // Set here so both branches end up closed, because DoFitted does not set IsClosed
            // itself.
            pathFigure.IsClosed = true;
            pathGeometry.Figures.Add(pathFigure);
            return pathGeometry;
        }

        /// <summary>
        /// Tolerance of 1e-5 in layout units. DoFitted uses it to detect a projected inner-edge
        /// point landing on its outer point.
        /// </summary>
        private bool CloseEnough(double value1, double value2)
        {
            return Math.Abs(value1 - value2) < 0.000010;
        }

        /// <summary>
        /// Builds the band between the inner and outer circles from the angles widened by
        /// oversweep. The outer side runs clockwise with a rounded corner at each end. Each end
        /// edge is a straight line through the widened outer point, parallel to the radius at the
        /// unswept angle. The inner side is an arc running back the other way. If an edge's inner
        /// point cannot be placed, or the start edge's inner point is no farther from endOuter than
        /// the end edge's, the shape becomes the outer arc closed by a straight line.
        /// </summary>
        private void DoFitted(PathFigure pf, double radius, double centerX, double centerY)
        {
            double outerExtent = this.OuterExtent;
            double innerExtent = this.InnerExtent;
            double startAngle = this.StartAngle;
            double endAngle = this.EndAngle;
            double oversweep = this.Oversweep;
            double unsweptStartAngle = startAngle;
            double unsweptEndAngle = endAngle;
            startAngle -= oversweep;
            endAngle += oversweep;

            double startSin = Math.Sin(startAngle);
            double startCos = Math.Cos(startAngle);
            double endSin = Math.Sin(endAngle);
            double endCos = Math.Cos(endAngle);

            double cornerRadius = this.CornerRadius;
            double outerRadius = radius * outerExtent;
            double innerRadius = radius * innerExtent;

            // Example: radius 100, OuterExtent 1.0 and InnerExtent 0.8 leave a band 20 thick, so a
            // CornerRadius of 15 is cut to 10.
            if (cornerRadius * 2 > outerRadius - innerRadius)
            {
                cornerRadius = (outerRadius - innerRadius) / 2;
            }

            // Angle each corner trims off the outer arc. It divides by the radius argument, not by
            // outerRadius: radius 100 and corner 10 give atan(10 / 90), about 0.111 radians.
            double cornerAngle = Math.Atan(cornerRadius / (radius - cornerRadius));
            // The figure starts at this distance from the center, and the end corner finishes at
            // it, one corner radius inside the outer edge.
            double cornerCenterRadius = outerRadius - cornerRadius;

            double cornerStartSin = Math.Sin(startAngle + cornerAngle);
            double cornerStartCos = Math.Cos(startAngle + cornerAngle);
            double cornerEndSin = Math.Sin(endAngle - cornerAngle);
            double cornerEndCos = Math.Cos(endAngle - cornerAngle);

            double unsweptStartSin = Math.Sin(unsweptStartAngle);
            double unsweptEndSin = Math.Sin(unsweptEndAngle);
            double unsweptStartCos = Math.Cos(unsweptStartAngle);
            double unsweptEndCos = Math.Cos(unsweptEndAngle);

            pf.StartPoint = new Point(startCos * cornerCenterRadius + centerX, startSin * cornerCenterRadius + centerY);
            ArcSegment startCornerArc = new ArcSegment();
            startCornerArc.Point = new Point(cornerStartCos * outerRadius + centerX, cornerStartSin * outerRadius + centerY);
            startCornerArc.IsLargeArc = cornerAngle * 2 > 3.141592653589793;
            startCornerArc.SweepDirection = SweepDirection.Clockwise;
            startCornerArc.Size = new Size(cornerRadius, cornerRadius);
            ArcSegment outerArc = new ArcSegment();
            outerArc.Point = new Point(cornerEndCos * outerRadius + centerX, cornerEndSin * outerRadius + centerY);
            // Span between the trimmed angles. Start 0, end 4 and cornerAngle 0.1 give 3.8, which
            // is more than π, so the large arc is chosen.
            outerArc.IsLargeArc = endAngle - cornerAngle - (startAngle + cornerAngle) > 3.141592653589793;
            outerArc.SweepDirection = SweepDirection.Clockwise;
            outerArc.Size = new Size(outerRadius, outerRadius);
            ArcSegment endCornerArc = new ArcSegment();
            endCornerArc.Point = new Point(endCos * cornerCenterRadius + centerX, endSin * cornerCenterRadius + centerY);
            endCornerArc.IsLargeArc = cornerAngle * 2 > 3.141592653589793;
            endCornerArc.SweepDirection = SweepDirection.Clockwise;
            endCornerArc.Size = new Size(cornerRadius, cornerRadius);

            Point unsweptEndOuter = new Point(unsweptEndCos * outerRadius + centerX, unsweptEndSin * outerRadius + centerY);
            Point unsweptEndInner = new Point(unsweptEndCos * innerRadius + centerX, unsweptEndSin * innerRadius + centerY);
            Point endOuter = new Point(endCos * outerRadius + centerX, endSin * outerRadius + centerY);
            Point endInner = new Point(endCos * innerRadius + centerX, endSin * innerRadius + centerY);
            // The end edge is drawn parallel to the unswept end radius through endOuter. Its Y
            // value is taken where that line crosses x = centerX. A vertical radius has no slope,
            // so that case uses the vertical line through endOuter.
            double endInnerX = endOuter.X;
            double endInnerY = centerY;
            if (unsweptEndOuter.X - unsweptEndInner.X != 0)
            {
                endInnerX = centerX;
                endInnerY = (unsweptEndOuter.Y - unsweptEndInner.Y) / (unsweptEndOuter.X - unsweptEndInner.X) * (centerX - endOuter.X) + endOuter.Y;
            }

            endInner = new Point(endInnerX, endInnerY);
            // A projected point that lands on endOuter would give the edge line no direction, so
            // the unswept point on the inner circle is used instead.
            if (this.CloseEnough(endInner.X, endOuter.X) && this.CloseEnough(endInner.Y, endOuter.Y))
            {
                endInner = unsweptEndInner;
            }

            // The end edge's line crosses the inner circle at two points; the one nearer endOuter
            // is chosen below.
            Tuple<Point, Point> endIntersections = GeometryUtil.GetCircleIntersection(endInner, endOuter, new Point(centerX, centerY), innerRadius);
            Point unsweptStartOuter = new Point(unsweptStartCos * outerRadius + centerX, unsweptStartSin * outerRadius + centerY);
            Point unsweptStartInner = new Point(unsweptStartCos * innerRadius + centerX, unsweptStartSin * innerRadius + centerY);
            Point startOuter = new Point(startCos * outerRadius + centerX, startSin * outerRadius + centerY);
            Point startInner = new Point(startCos * innerRadius + centerX, startSin * innerRadius + centerY);
            // Unlike the end side, a vertical unswept start radius leaves startInner equal to
            // startOuter, and the CloseEnough check then replaces it with unsweptStartInner.
            double startInnerY = startOuter.Y;
            double startInnerX = startOuter.X;
            if (unsweptStartOuter.X - unsweptStartInner.X != 0)
            {
                startInnerX = centerX;
                startInnerY = (unsweptStartOuter.Y - unsweptStartInner.Y) / (unsweptStartOuter.X - unsweptStartInner.X) * (centerX - startOuter.X) + startOuter.Y;
            }

            startInner = new Point(startInnerX, startInnerY);
            if (this.CloseEnough(startInner.X, startOuter.X) && this.CloseEnough(startInner.Y, startOuter.Y))
            {
                startInner = unsweptStartInner;
            }

            Tuple<Point, Point> startIntersections = GeometryUtil.GetCircleIntersection(startInner, startOuter, new Point(centerX, centerY), innerRadius);
            // A NaN coordinate in either intersection pair sends control to the
            // outer-arc-and-chord shape in the else branch.
            if (!(double.IsNaN(endIntersections.Item1.X) || double.IsNaN(endIntersections.Item1.Y) || double.IsNaN(endIntersections.Item2.X) || double.IsNaN(endIntersections.Item2.Y) || double.IsNaN(startIntersections.Item1.X) || double.IsNaN(startIntersections.Item1.Y) || double.IsNaN(startIntersections.Item2.X) || double.IsNaN(startIntersections.Item2.Y)))
            {
                Point endInnerPoint;
                // The crossing closer to endOuter becomes the inner end of the edge. Comparing
                // squared distances is enough here.
                if (Math.Pow(endIntersections.Item1.X - endOuter.X, 2) + Math.Pow(endIntersections.Item1.Y - endOuter.Y, 2) < Math.Pow(endIntersections.Item2.X - endOuter.X, 2) + Math.Pow(endIntersections.Item2.Y - endOuter.Y, 2))
                {
                    endInnerPoint = endIntersections.Item1;
                }
                else
                {
                    endInnerPoint = endIntersections.Item2;
                }

                Point startInnerPoint;
                if (Math.Pow(startIntersections.Item1.X - startOuter.X, 2) + Math.Pow(startIntersections.Item1.Y - startOuter.Y, 2) < Math.Pow(startIntersections.Item2.X - startOuter.X, 2) + Math.Pow(startIntersections.Item2.Y - startOuter.Y, 2))
                {
                    startInnerPoint = startIntersections.Item1;
                }
                else
                {
                    startInnerPoint = startIntersections.Item2;
                }

                // If the start edge meets the inner circle no farther from endOuter than the end
                // edge does, the rounded outline is not built. The figure restarts at the outer
                // start point, follows the outer arc, and closes with a straight line.
                if (Math.Pow(startInnerPoint.X - endOuter.X, 2) + Math.Pow(startInnerPoint.Y - endOuter.Y, 2) <= Math.Pow(endInnerPoint.X - endOuter.X, 2) + Math.Pow(endInnerPoint.Y - endOuter.Y, 2))
                {
                    pf.StartPoint = new Point(startCos * outerRadius + centerX, startSin * outerRadius + centerY);
                    pf.Segments.Add(outerArc);
                    LineSegment closingLine = new LineSegment();
                    closingLine.Point = new Point(startCos * outerRadius + centerX, startSin * outerRadius + centerY);
                    pf.Segments.Add(closingLine);
                    return;
                }

                // Normal outline, clockwise: start corner, outer arc, end corner, then the
                // straight end edge down to the inner circle.
                pf.Segments.Add(startCornerArc);
                pf.Segments.Add(outerArc);
                pf.Segments.Add(endCornerArc);
                LineSegment endLine = new LineSegment();
                endLine.Point = endInnerPoint;
                pf.Segments.Add(endLine);

                double endInnerAngle = GeometryUtil.GetAngleTo(new Point(centerX, centerY), endInnerPoint);
                double startInnerAngle = GeometryUtil.GetAngleTo(new Point(centerX, centerY), startInnerPoint);
                // The end angle is raised by whole turns until it is at or above the start angle,
                // so the difference is the counterclockwise sweep of the inner arc. Example: start
                // 5.0 and end 1.0 become 7.283, a sweep of 2.283.
                while (endInnerAngle < startInnerAngle)
                {
                    endInnerAngle += 6.2831853071795862;
                }

                ArcSegment innerArc = new ArcSegment();
                innerArc.Point = startInnerPoint;
                innerArc.IsLargeArc = endInnerAngle - startInnerAngle > 3.141592653589793;
                // Runs opposite to the outer arc, from the end edge back to the start edge.
                innerArc.SweepDirection = SweepDirection.Counterclockwise;
                innerArc.Size = new Size(innerRadius, innerRadius);
                pf.Segments.Add(innerArc);

                // Ends exactly on the figure's StartPoint, so the closed figure has no extra gap.
                LineSegment startLine = new LineSegment();
                startLine.Point = new Point(startCos * cornerCenterRadius + centerX, startSin * cornerCenterRadius + centerY);
                pf.Segments.Add(startLine);
            }
            else
            {
                // Same outer-arc-and-chord shape as the early return above.
                pf.StartPoint = new Point(startCos * outerRadius + centerX, startSin * outerRadius + centerY);
                pf.Segments.Add(outerArc);
                LineSegment closingLine = new LineSegment();
                closingLine.Point = new Point(startCos * outerRadius + centerX, startSin * outerRadius + centerY);
                pf.Segments.Add(closingLine);
            }
        }
    }
}
