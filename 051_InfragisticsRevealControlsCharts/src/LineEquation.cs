using System;
using System.Windows;

namespace Infragistics.Reveal.Controls.Charts
{
    /// <summary>
    /// Service class for break even series generations
    /// </summary>
    internal class LineEquation
    {
        /// <summary>
        /// LineEquation constructor
        /// </summary>
        /// <param name="x1">start x position</param>
        /// <param name="y1">start y posiotion</param>
        /// <param name="x2">end x position</param>
        /// <param name="y2">end y position</param>
        internal LineEquation(double x1, double y1, double x2, double y2)
            : this(new Point(x1,y1),new Point(x2,y2))
        { }
        internal LineEquation(Point start, Point end)
        {
            Start = start;
            End = end;
            // The slope divides by the X run, so a vertical line yields an infinite or NaN M and
            // IsVertical must be checked before using M, A or C.
            this.M = (End.Y - Start.Y) / (End.X - Start.X);
            this.A = -M;
            this.B = 1;
            // Written as -M·x + 1·y = C, so C is the Y intercept, e.g. from (0,2) to (2,6) M is 2
            // and C is 2.
            this.C = Start.Y - M * Start.X;
            // The float tolerance counts near-vertical lines as vertical so they take the explicit
            // X path in Intersection.
            IsVertical = Math.Abs(End.X - Start.X) < .00001f;
        }

        /// <summary>
        /// Indicate if the line is vertical
        /// </summary>
        public bool IsVertical { get; private set; }
        /// <summary>
        /// The slope of the the line = rise/run
        /// </summary>
        public Double M { get; private set; }
        /// <summary>
        /// The starting point of the line.
        /// </summary>
        public Point Start { get; private set; }
        /// <summary>
        /// The end point of the line.
        /// </summary>
        public Point End { get; private set; }
        /// <summary>
        /// The A value of the line equation Ax + By = C, which equals -M
        /// for the equation Y = XM + C
        /// </summary>
        public double A { get; private set; }
        /// <summary>
        /// The B value of the line equation Ax + By = C, which equals 1
        /// for the equation Y = XM + C
        /// </summary>
        public double B { get; private set; }
        /// <summary>
        /// The C value of the line equation Ax + By = C, which is the
        /// intercept of the equation Y = XM + C
        /// </summary>
        public double C { get; private set; }
    }

    /// <summary>
    /// Compute class
    /// </summary>
    internal static class Compute
    {
        /// <summary>
        /// Method that calculates intersection between two lines defined by their coordinates.
        /// </summary>
        /// <param name="line1start">Slope 1 start point</param>
        /// <param name="line1end">Slope 1 end point</param>
        /// <param name="line2start">Slope 2 start point</param>
        /// <param name="line2end">Slope 2 end point</param>
        /// <returns>Intersection in a form of a point inside Slope entity</returns>
        internal static Point Intersection(Point line1start, Point line1end, Point line2start, Point line2end)
        {
            return Intersection(new LineEquation(line1start, line1end),
                                new LineEquation(line2start, line2end));


        }

        /// <summary>
        /// Method that calculates intersection between two lines defined by their line equations
        /// </summary>
        /// <param name="line1">Slope 1 line equation</param>
        /// <param name="line2">Slope 2 line equation</param>
        /// <returns>Intersection in a form of a point inside Slope entity</returns>
        internal static Point Intersection(LineEquation line1, LineEquation line2)
        {
            Point d = new Point(double.NaN, double.NaN);
            // Two vertical lines either coincide or never meet, so no single point exists and NaN
            // is returned.
            if (line1.IsVertical && line2.IsVertical)
            {
                return d;
            }
            else if (line1.IsVertical || line2.IsVertical)
            {
                LineEquation vertical = line2.IsVertical ? line2 : line1;
                LineEquation notvertical = line2.IsVertical ? line1 : line2;
                // The non-vertical line is evaluated at the vertical line's X, e.g. a line from
                // (0,0) to (2,4) at X 1 gives Y 2.
                double temp = (vertical.Start.X - notvertical.Start.X) * (notvertical.End.Y - notvertical.Start.Y)
                    / (notvertical.End.X - notvertical.Start.X) + notvertical.Start.Y;
                return new Point(line1.IsVertical ? line1.Start.X : line2.Start.X, temp);

            }

            // This determinant is zero for parallel lines; below the tolerance the point stays
            // NaN.
            double t = line1.A * line2.B - line2.A * line1.B;
            if (Math.Abs(t - 0) > .0001f)
            {
                // Cramer's rule, e.g. y=x (A -1, C 0) with y=-x+4 (A 1, C 4) gives t -2 and the
                // point (2,2).
                double tx = (line2.B * line1.C - line1.B * line2.C) / t;
                double ty = (line1.A * line2.C - line2.A * line1.C) / t;
                d = new Point(tx, ty);
            }
            return d;

        }

    }
}
