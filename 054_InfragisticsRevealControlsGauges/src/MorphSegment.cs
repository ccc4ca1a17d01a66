/*
 * Holds one piece of a gauge outline as points in radius-relative units, and blends two such
 * pieces for shape animation. InterpolateSegment fills this segment from a previous and a next
 * segment at a fraction p. When the two differ in kind or arc flags, GenerateTween first resamples
 * both into 20-point polylines so their points can be paired. RenderSegment then scales the points
 * by a radius around a center and appends an ArcSegment or PolyLineSegment to a PathFigure. Reset
 * clears the points and the phase flags so an instance can be refilled.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Media;

namespace Infragistics.Reveal.Controls.Gauges
{
    [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
    public class MorphSegment
    {
        public MorphSegment()
        {
            this.SegmentPoints = new List<Point>();
            this.TweenPoints = new List<Point>();
        }
        /// <summary>
        /// Resamples the segment into exactly 20 TweenPoints from its first point toward its
        /// second, stopping one step short of the end. For a line from (0,0) to (10,0), n = 5 gives
        /// (2.5,0) and the last point, n = 19, is (9.5,0). With no points both ends are the origin,
        /// giving 20 copies of (0,0). Setting HasTweenPoints lets InterpolateSegment reuse the
        /// result instead of resampling.
        /// </summary>
        internal void GenerateTween(double otherArc)
        {
            this.TweenPoints.Clear();
            int tweenSegments = 20;
            if (this.IsArcPhase)
            {
                Point p0, p1;
                if (this.SegmentPoints.Count == 0)
                {
                    p0 = new Point(0, 0);
                    p1 = new Point(0, 0);
                }
                else
                {
                    p0 = this.SegmentPoints[0];
                    p1 = this.SegmentPoints[1];
                }
                Point center = GeometryUtil.GetCenterFromArcSegment(p0, p1, this.ArcRadius, !this.IsClockwise, this.IsLargeArc);
                double aStart = GeometryUtil.GetAngleTo(center, p0);
                double aEnd = GeometryUtil.GetAngleTo(center, p1);
                // The end angle is shifted by whole turns so the sweep runs in the arc's
                // direction: clockwise needs aEnd at or above aStart, and counterclockwise needs
                // it at or below. For aStart = 1.5 and aEnd = 0.5 clockwise, aEnd becomes about
                // 6.78, so the points travel the long way round.
                while (this.IsClockwise && aEnd < aStart)
                    aEnd += Math.PI * 2;
                while (!this.IsClockwise && aEnd > aStart)
                    aEnd -= Math.PI * 2;
                double angleTween = 0;
                double p = 0;
                // render points along the line
                for (int n = 0; n < tweenSegments; n++)
                {
                    p = (double)n / tweenSegments;
                    // Both branches give the same linear blend of the two angles; each point then
                    // lies on the circle of ArcRadius around the computed center.
                    if (this.IsClockwise)
                        angleTween = aStart + (aEnd - aStart) * p;
                    else
                        angleTween = aStart - (aStart - aEnd) * p;
                    this.TweenPoints.Add(new Point(center.X + Math.Cos(angleTween) * this.ArcRadius, center.Y + Math.Sin(angleTween) * this.ArcRadius));
                }
            }
            else
            {
                Point p0;
                Point p1;
                if (this.SegmentPoints.Count == 0)
                {
                    p0 = new Point(0, 0);
                    p1 = new Point(0, 0);
                }
                else
                {
                    p0 = this.SegmentPoints[0];
                    p1 = this.SegmentPoints[1];
                }
                double x0 = p0.X;
                double y0 = p0.Y;
                double x1 = p1.X;
                double y1 = p1.Y;
                double p;
                // render points along the polyline
                for (int n = 0; n < tweenSegments; n++)
                {
                    p = (double)n / tweenSegments;
                    this.TweenPoints.Add(new Point(x0 + (x1 - x0) * p, y0 + (y1 - y0) * p));
                }
            }
            this.HasTweenPoints = true;
        }
        /// <summary>
        /// Points are mapped to pixels as the center plus radius times the stored coordinate, so
        /// (0.5, 0) with radius 100 and center (150,150) lands at (200,150). Only the first segment
        /// of a figure sets its start point; later segments continue from where the previous one
        /// ended. The returned point is the new end of the figure, or lastPoint unchanged when
        /// nothing was drawn, so callers can chain segments.
        /// </summary>
        public Point RenderSegment([System.Runtime.CompilerServices.SwiftMutableParameterAttribute] Point lastPoint, PathFigure pf, double radius, double centerX, double centerY)
        {
            // render a segment within a path figure
            var ms = this;
            var ps = (PathSegment)null;
            var sp = ms.SegmentPoints;
            var cnt = sp.Count;
            if (cnt == 0)
                return lastPoint;
            if (pf.Segments.Count == 0)
            {
                // define start point
                var p = sp[0];
                pf.StartPoint = new Point(centerX + radius * p.X, centerY + radius * p.Y);
            }
            if (ms.IsArcPhase)
            {
                if (cnt > 1)
                {
                    // add arc segment
                    var arc = new ArcSegment();
                    ps = arc;
                    var p = sp[1];
                    arc.Point = new Point(centerX + radius * p.X, centerY + radius * p.Y);
                    arc.IsLargeArc = ms.IsLargeArc;
                    arc.SweepDirection = (ms.IsClockwise ? SweepDirection.Clockwise : SweepDirection.Counterclockwise);
                    // The arc radius is stored in relative units too, so it is scaled by the same
                    // radius as the points.
                    arc.Size = new System.Windows.Size(ms.ArcRadius * radius, ms.ArcRadius * radius);
                    lastPoint = arc.Point;
                }
            }
            else
            {
                // add polyline segment
                PolyLineSegment lineSegment = new PolyLineSegment();
                ps = lineSegment;
                if (cnt > 1)
                {
                    var pc = lineSegment.Points;
                    // Index 0 is skipped because that point is already the figure's start or the
                    // previous segment's end.
                    for (int n = 1; n < cnt; n++)
                    {
                        var p = sp[n];
                        pc.Add(new Point(centerX + radius * p.X, centerY + radius * p.Y));
                    }
                    lastPoint = lineSegment.Points[lineSegment.Points.Count - 1];
                }
            }
            pf.Segments.Add(ps);
            return lastPoint;
        }
        /// <summary>
        /// If both sources are empty, the segment keeps its current state. Otherwise, when the two
        /// sides differ in arc phase, large-arc or direction, or either is already a tween, both
        /// sides are read from their TweenPoints. The result is then marked as a tween and drawn as
        /// a polyline.
        /// </summary>
        public void InterpolateSegment(double p, MorphSegment previous, MorphSegment next)
        {
            var ms = this;
            var sp0 = previous.SegmentPoints;
            var spt0 = false;
            var sp1 = next.SegmentPoints;
            var spt1 = false;
            
            if (sp0.Count == 0 && sp1.Count == 0)
                return;

            ms.IsArcPhase = false;
            ms.IsTween = false;
            ms.HasTweenPoints = false;
            ms.IsLargeArc = false;
            ms.IsClockwise = false;

            if (previous.IsTween)
                spt0 = true;
            if (next.IsTween)
                spt1 = true;
            if (previous.IsArcPhase != next.IsArcPhase ||
                (previous.IsTween) || next.IsTween ||
                previous.IsLargeArc != next.IsLargeArc ||
                previous.IsClockwise != next.IsClockwise)
            {
                spt0 = true;
                spt1 = true;
                ms.IsTween = true;
            }
            if (spt0)
            {
                // Tween points are generated at most once per source, because HasTweenPoints stays
                // set until Reset or another interpolation clears it. A side that is itself a
                // tween already holds its blended points.
                if (previous.IsTween == false && previous.HasTweenPoints == false)
                    previous.GenerateTween(next.ArcRadius);
                sp0 = previous.TweenPoints;
            }
            if (spt1)
            {
                if (next.IsTween == false && next.HasTweenPoints == false)
                    next.GenerateTween(previous.ArcRadius);
                sp1 = next.TweenPoints;
            }
            if (previous.IsTween)
                sp0 = previous.TweenPoints;
            if (next.IsTween)
                sp1 = next.TweenPoints;
            ms.TweenPoints.Clear();
            // The result stays an arc only when both sides are arcs and no tween was forced
            // above; a tween is drawn as a polyline.
            if (previous.IsArcPhase && next.IsArcPhase && !ms.IsTween)
                ms.IsArcPhase = true;
            InterpolationUtil.InterpolatePoints(ms.SegmentPoints, p, sp0, sp1);
            // A tween result copies its blended points into TweenPoints and sets HasTweenPoints.
            // When it later becomes the previous or next segment of another blend, those points
            // are used directly.
            if (ms.IsTween)
            {
                var cnt = ms.SegmentPoints.Count;
                for (int n = 0; n < cnt; n++)
                {
                    var pnt = ms.SegmentPoints[n];
                    ms.TweenPoints.Add(new Point(pnt.X, pnt.Y));
                }
                ms.HasTweenPoints = true;
            }
            // Flags on which the two sides disagree stay false, as reset above.
            if (previous.IsLargeArc == next.IsLargeArc)
                ms.IsLargeArc = next.IsLargeArc;
            if (previous.IsClockwise == next.IsClockwise)
                ms.IsClockwise = next.IsClockwise;
            if (ms.IsArcPhase)
            {
                // Linear blend: a previous radius of 0.5, a next radius of 0.8 and p = 0.25 give
                // 0.575.
                ms.ArcRadius = previous.ArcRadius + ((next.ArcRadius - previous.ArcRadius) * p);
            }
        }
        /// <summary>
        /// Leaves IsLargeArc, IsClockwise and ArcRadius as they were; InterpolateSegment resets the
        /// first two itself.
        /// </summary>
        internal void Reset()
        {
            this.SegmentPoints.Clear();
            this.TweenPoints.Clear();
            this.IsTween = false;
            this.HasTweenPoints = false;
            this.IsArcPhase = false;
        }
        /// <summary>
        /// For arcs, the first two points are the start and end of the arc; for polylines, the
        /// first is the start and the rest are vertices.
        /// </summary>
        public List<Point> SegmentPoints;
        public List<Point> TweenPoints;
        public bool IsArcPhase;
        public double ArcRadius;
        public bool IsTween;
        public bool HasTweenPoints;
        public bool IsLargeArc;
        public bool IsClockwise;
    }
}
