/*
 * Draws the radial gauge's scale for one precomputed frame, and checks values for near-equality.
 * RenderScale reads everything from the frame's ScaleFrame and writes it onto elements the control
 * already owns. It fills the scale path with a band or a ring, then rebuilds the labels, title,
 * subtitle, highlight label, major and minor ticks, and range shapes. Each group of those text and
 * path elements follows the same cycle: DeferDisactivate is set true, last frame's elements are
 * pushed back onto their pool, and one element is popped per item to draw. The displayed lists
 * then record what is on screen for the next call. The Sanitize helpers and ValueCloseEnough are
 * small numeric guards over double settings.
 */
namespace Infragistics.Reveal.Controls.Gauges
{
    using System;
    using System.Linq;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Media;
    using System.Windows.Media.Animation;
    using System.Windows.Shapes;

    /// <summary>
    /// The <see cref="XamRadialGauge"/> is a general-purpose gauge control that displays the value of a data source against a series of ranges. 
    /// </summary>
    /// <remarks>
    /// <para class="body">
    /// This gauge is a highly customizable control designed to support a variety of use cases and scenarios and is suitable for displaying values in studies, 
    /// analytics, visualizations, dashboards, scorecards, or business intelligence applications.
    /// </para>
    /// </remarks>
    public partial class XamRadialGauge : System.Windows.Controls.Control
    {
        /// <summary>
        /// Maps positive or negative infinity to NaN and returns every other value unchanged,
        /// including NaN itself, so callers only ever see finite values or NaN.
        /// </summary>
        private double SanitizeScaleSetting(double value)
        {
            if (double.IsInfinity(value))
            {
                return double.NaN;
            }

            return value;
        }

        /// <summary>
        /// Replaces only infinities with defaultValue; a NaN input is returned as NaN, unlike
        /// SanitizeScaleSettingToDefault.
        /// </summary>
        private double SanitizeBackingSettingToDefault(double value, double defaultValue)
        {
            if (double.IsInfinity(value))
            {
                return defaultValue;
            }
            return value;
        }

        /// <summary>
        /// Replaces both infinities and NaN with defaultValue, so the result is finite whenever
        /// defaultValue is finite.
        /// </summary>
        private double SanitizeScaleSettingToDefault(double value, double defaultValue)
        {
            if (double.IsInfinity(value) || double.IsNaN(value))
            {
                return defaultValue;
            }
            return value;
        }

        /// <summary>
        /// Angles are in radians and points are computed as center plus radius times extent times
        /// cos/sin. Because screen y grows downward, increasing angles run clockwise on screen,
        /// which matches the Clockwise sweeps used below. The label, font, brush and offset arrays
        /// are indexed by the same index as labelAngles, so each must be at least as long as
        /// labelAngles.
        /// </summary>
        private void RenderScale(RadialGaugeFrame frame)
        {
            Rect viewport = this.Viewport;
            RadialGaugeScaleFrame scaleFrame = frame.ScaleFrame;
            string[] labels = scaleFrame.Labels;
            double[] labelAngles = scaleFrame.LabelAngles;
            double[] labelXOffsets = scaleFrame.LabelXOffsets;
            double[] labelYOffsets = scaleFrame.LabelYOffsets;
            double[] labelWidths = scaleFrame.LabelWidths;
            double[] labelHeights = scaleFrame.LabelHeights;
            double labelExtent = scaleFrame.LabelExtent;
            FontInfo[] labelFonts = scaleFrame.LabelFonts;
            Brush[] labelBrushes = scaleFrame.LabelBrushes;
            double scaleStartExtent = scaleFrame.ScaleStartExtent;
            double scaleEndExtent = scaleFrame.ScaleEndExtent;
            double[] tickAngles = scaleFrame.TickAngles;
            double[] minorTickAngles = scaleFrame.MinorTickAngles;
            double tickStartExtent = scaleFrame.TickStartExtent;
            double tickEndExtent = scaleFrame.TickEndExtent;
            double scaleStartAngle = scaleFrame.ScaleStartAngle;
            double scaleEndAngle = scaleFrame.ScaleEndAngle;
            Brush scaleBrush = scaleFrame.ScaleBrush;
            Brush tickBrush = scaleFrame.TickBrush;
            double tickStrokeThickness = scaleFrame.TickStrokeThickness;
            Brush minorTickBrush = scaleFrame.MinorTickBrush;
            double minorTickStartExtent = scaleFrame.MinorTickStartExtent;
            double minorTickEndExtent = scaleFrame.MinorTickEndExtent;
            double minorTickStrokeThickness = scaleFrame.MinorTickStrokeThickness;

            Path scalePath = this.View.GetScalePath();
            double scaleOversweep = scaleFrame.ScaleOversweep;
            // Negative extents are clamped to zero so the inner and outer edge points are never
            // mirrored through the center and the arc sizes never go negative.
            scaleStartExtent = Math.Max(0.0, scaleStartExtent);
            scaleEndExtent = Math.Max(0.0, scaleEndExtent);
            bool useStraightOversweep = true;
            // Straight-cut ends are used unless the oversweep shape is Circular, or the shape is
            // None while the backing is a Circle; in those cases the oversweep simply extends the
            // arcs.
            if (this.ScaleOversweepShape == RadialGaugeScaleOversweepShape.Circular || (this.ScaleOversweepShape == RadialGaugeScaleOversweepShape.None && this.BackingShape == RadialGaugeBackingShape.Circle))
            {
                useStraightOversweep = false;
            }
            // The radius is half the smaller viewport side scaled by the frame multiplier; for
            // example a 400x300 viewport with a multiplier of 0.9 gives min(200, 150) * 0.9 = 135.
            double radius = Math.Min(viewport.Width / 2.0, viewport.Height / 2.0) * frame.RadiusMultiplier;
            Point gaugeCenter = this.GetGaugeCenter();
            double centerX = gaugeCenter.X;
            double centerY = gaugeCenter.Y;
            // The angles are saved before the oversweep widens them because the straight-cut logic
            // needs the direction of the original radial edges.
            double unsweptStartAngle = scaleStartAngle;
            double unsweptEndAngle = scaleEndAngle;
            scaleStartAngle -= scaleOversweep;
            scaleEndAngle += scaleOversweep;
            bool isFullCircle = false;
            // Once the widened sweep covers at least 2π, the band is drawn as a closed ring; for
            // example a start of 0.1 and an end of 6.4 span 6.3, which exceeds 2π. The angles are
            // reset to 0 and π so the ring can be drawn as two half arcs.
            if (scaleEndAngle - scaleStartAngle >= 6.2831853071795862)
            {
                isFullCircle = true;
                scaleStartAngle = 0.0;
                scaleEndAngle = 3.1415926535897931;
            }
            PathGeometry pathGeometry = new PathGeometry();
            PathFigure outerFigure = new PathFigure();
            double startCos = Math.Cos(scaleStartAngle);
            double startSin = Math.Sin(scaleStartAngle);
            double endCos = Math.Cos(scaleEndAngle);
            double endSin = Math.Sin(scaleEndAngle);
            // These are the four corners of the band: inner points sit on the radius *
            // scaleStartExtent circle and outer points on the radius * scaleEndExtent circle, at
            // the start and end angles.
            double innerStartX = centerX + radius * scaleStartExtent * startCos;
            double innerStartY = centerY + radius * scaleStartExtent * startSin;
            double outerStartX = centerX + radius * scaleEndExtent * startCos;
            double outerStartY = centerY + radius * scaleEndExtent * startSin;
            double innerEndX = centerX + radius * scaleStartExtent * endCos;
            double innerEndY = centerY + radius * scaleStartExtent * endSin;
            double outerEndX = centerX + radius * scaleEndExtent * endCos;
            double outerEndY = centerY + radius * scaleEndExtent * endSin;
            // Records whether the ring was already chosen, so that corners are recomputed below
            // only when the oversweep checks switch to a ring.
            bool wasFullCircle = isFullCircle;
            // With a straight oversweep, each end edge is a line through the oversweep outer
            // corner, parallel to the original radial edge. It is cut where it meets the inner
            // circle, instead of following the radius at the widened angle.
            if (scaleOversweep != 0.0 && !isFullCircle && useStraightOversweep)
            {
                double unsweptStartCos = Math.Cos(unsweptStartAngle);
                double unsweptStartSin = Math.Sin(unsweptStartAngle);
                double unsweptEndCos = Math.Cos(unsweptEndAngle);
                double unsweptEndSin = Math.Sin(unsweptEndAngle);
                double unsweptInnerStartX = centerX + radius * scaleStartExtent * unsweptStartCos;
                double unsweptInnerStartY = centerY + radius * scaleStartExtent * unsweptStartSin;
                double unsweptOuterStartX = centerX + radius * scaleEndExtent * unsweptStartCos;
                double unsweptOuterStartY = centerY + radius * scaleEndExtent * unsweptStartSin;
                double unsweptInnerEndX = centerX + radius * scaleStartExtent * unsweptEndCos;
                double unsweptInnerEndY = centerY + radius * scaleStartExtent * unsweptEndSin;
                double unsweptOuterEndX = centerX + radius * scaleEndExtent * unsweptEndCos;
                double unsweptOuterEndY = centerY + radius * scaleEndExtent * unsweptEndSin;
                // A second point on the start cut line is found at x = centerX using the slope of
                // the unswept radial edge. When that edge is vertical (zero x change), the line
                // becomes vertical at outerStartX, and the fallback point shares that x.
                double startLineY = innerStartY;
                double startLineX = outerStartX;
                if (unsweptOuterStartX - unsweptInnerStartX != 0.0)
                {
                    startLineX = centerX;
                    startLineY = (unsweptOuterStartY - unsweptInnerStartY) / (unsweptOuterStartX - unsweptInnerStartX) * (centerX - outerStartX) + outerStartY;
                }
                // Intersects the start cut line with the inner circle, whose radius is radius *
                // scaleStartExtent; the result is a pair of candidate points.
                Tuple<Point, Point> startIntersection = GeometryUtil.GetCircleIntersection(new Point(startLineX, startLineY), new Point(outerStartX, outerStartY), new Point(centerX, centerY), radius * scaleStartExtent);
                double endLineY = innerEndY;
                double endLineX = outerEndX;
                // Same construction for the end edge: the slope of the unswept end edge is carried
                // through the oversweep outer end corner, with a vertical line when that edge has
                // no x change.
                if (unsweptOuterEndX - unsweptInnerEndX != 0.0)
                {
                    endLineX = centerX;
                    endLineY = (unsweptOuterEndY - unsweptInnerEndY) / (unsweptOuterEndX - unsweptInnerEndX) * (centerX - outerEndX) + outerEndY;
                }
                Tuple<Point, Point> endIntersection = GeometryUtil.GetCircleIntersection(new Point(endLineX, endLineY), new Point(outerEndX, outerEndY), new Point(centerX, centerY), radius * scaleStartExtent);
                // Every coordinate of both intersection pairs must be non-NaN for the cut to be
                // used; otherwise the else branch falls back to drawing a full ring.
                if (!double.IsNaN(startIntersection.Item1.X) && !double.IsNaN(startIntersection.Item1.Y) && !double.IsNaN(startIntersection.Item2.X) && !double.IsNaN(startIntersection.Item2.Y) && !double.IsNaN(endIntersection.Item1.X) && !double.IsNaN(endIntersection.Item1.Y) && !double.IsNaN(endIntersection.Item2.X) && !double.IsNaN(endIntersection.Item2.Y))
                {
                    // Of the two intersections, the one closer by squared distance to the
                    // oversweep outer corner becomes the cut point; on a tie Item2 is chosen. The
                    // end cut is picked the same way against the outer end corner.
                    Point startCut = (Math.Pow(startIntersection.Item1.X - outerStartX, 2.0) + Math.Pow(startIntersection.Item1.Y - outerStartY, 2.0) >= Math.Pow(startIntersection.Item2.X - outerStartX, 2.0) + Math.Pow(startIntersection.Item2.Y - outerStartY, 2.0)) ? startIntersection.Item2 : startIntersection.Item1;
                    Point endCut = (Math.Pow(endIntersection.Item1.X - outerEndX, 2.0) + Math.Pow(endIntersection.Item1.Y - outerEndY, 2.0) >= Math.Pow(endIntersection.Item2.X - outerEndX, 2.0) + Math.Pow(endIntersection.Item2.Y - outerEndY, 2.0)) ? endIntersection.Item2 : endIntersection.Item1;
                    // When the end cut is no farther from the outer start corner than the start
                    // cut is, the two straight edges have met or crossed, so the band closes into
                    // a ring.
                    if (Math.Pow(endCut.X - outerStartX, 2.0) + Math.Pow(endCut.Y - outerStartY, 2.0) <= Math.Pow(startCut.X - outerStartX, 2.0) + Math.Pow(startCut.Y - outerStartY, 2.0))
                    {
                        isFullCircle = true;
                        scaleStartAngle = 0.0;
                        scaleEndAngle = 3.1415926535897931;
                    }
                    else
                    {
                        double startCutAngle = GeometryUtil.GetAngleTo(new Point(centerX, centerY), startCut);
                        double endCutAngle = GeometryUtil.GetAngleTo(new Point(centerX, centerY), endCut);
                        // Angles above 2π are reduced by whole turns before they are compared with
                        // the cut-point angles.
                        double normalizedStart = scaleStartAngle;
                        double normalizedEnd = scaleEndAngle;
                        while (normalizedStart > 6.2831853071795862)
                        {
                            normalizedStart -= 6.2831853071795862;
                        }
                        while (normalizedEnd > 6.2831853071795862)
                        {
                            normalizedEnd -= 6.2831853071795862;
                        }
                        double startGap = Math.Min(Math.Abs(startCutAngle - normalizedStart), Math.Abs(6.2831853071795862 - startCutAngle - normalizedStart));
                        double endGap = Math.Min(Math.Abs(endCutAngle - normalizedEnd), Math.Abs(6.2831853071795862 - endCutAngle - normalizedEnd));
                        // When the sweep plus the angular gaps taken up by both straight cuts
                        // reaches 2π, the cut ends would overlap, so a ring is drawn instead.
                        if (scaleEndAngle - scaleStartAngle + startGap + endGap >= 6.2831853071795862)
                        {
                            isFullCircle = true;
                            scaleStartAngle = 0.0;
                            scaleEndAngle = 3.1415926535897931;
                        }
                        else
                        {
                            // The inner corners move to the cut points, so the end edges drawn
                            // later run from each outer corner to its cut point, parallel to the
                            // unswept edges. The outer corners keep the widened angles.
                            innerStartX = startCut.X;
                            innerStartY = startCut.Y;
                            innerEndX = endCut.X;
                            innerEndY = endCut.Y;
                        }
                    }
                }
                else
                {
                    isFullCircle = true;
                    scaleStartAngle = 0.0;
                    scaleEndAngle = 3.1415926535897931;
                }
            }
            // The ring branches above reset the angles to 0 and π, so the corner points are
            // recomputed for those angles. When the ring was chosen at the first check, the
            // corners were already computed from 0 and π.
            if (isFullCircle && !wasFullCircle)
            {
                startCos = Math.Cos(scaleStartAngle);
                startSin = Math.Sin(scaleStartAngle);
                endCos = Math.Cos(scaleEndAngle);
                endSin = Math.Sin(scaleEndAngle);
                innerStartX = centerX + radius * scaleStartExtent * startCos;
                innerStartY = centerY + radius * scaleStartExtent * startSin;
                outerStartX = centerX + radius * scaleEndExtent * startCos;
                outerStartY = centerY + radius * scaleEndExtent * startSin;
                innerEndX = centerX + radius * scaleStartExtent * endCos;
                innerEndY = centerY + radius * scaleStartExtent * endSin;
                outerEndX = centerX + radius * scaleEndExtent * endCos;
                outerEndY = centerY + radius * scaleEndExtent * endSin;
            }
            // A single ArcSegment whose start and end points match draws nothing, so the outer
            // circle is built from two half arcs: from angle 0 to π and then back to 0.
            if (isFullCircle)
            {
                pathGeometry.FillRule = FillRule.Nonzero;
                outerFigure.StartPoint = new Point(outerStartX, outerStartY);
                outerFigure.Segments.Add(new ArcSegment
                {
                    Point = new Point(outerEndX, outerEndY),
                    IsLargeArc = false,
                    SweepDirection = SweepDirection.Clockwise,
                    Size = new Size(radius * scaleEndExtent, radius * scaleEndExtent)
                });
                outerFigure.Segments.Add(new ArcSegment
                {
                    Point = new Point(outerStartX, outerStartY),
                    IsLargeArc = false,
                    SweepDirection = SweepDirection.Clockwise,
                    Size = new Size(radius * scaleEndExtent, radius * scaleEndExtent)
                });
                // The inner circle is traced counterclockwise, opposite to the outer circle, so
                // under the Nonzero fill rule the inner disc cancels out and only the ring between
                // the two extents is filled.
                PathFigure innerFigure = new PathFigure();
                innerFigure.StartPoint = new Point(innerStartX, innerStartY);
                innerFigure.Segments.Add(new ArcSegment
                {
                    Point = new Point(innerEndX, innerEndY),
                    IsLargeArc = false,
                    SweepDirection = SweepDirection.Counterclockwise,
                    Size = new Size(radius * scaleStartExtent, radius * scaleStartExtent)
                });
                innerFigure.Segments.Add(new ArcSegment
                {
                    Point = new Point(innerStartX, innerStartY),
                    IsLargeArc = false,
                    SweepDirection = SweepDirection.Counterclockwise,
                    Size = new Size(radius * scaleStartExtent, radius * scaleStartExtent)
                });
                pathGeometry.Figures.Add(outerFigure);
                pathGeometry.Figures.Add(innerFigure);
            }
            else
            {
                // Builds a non-ring band as one figure: a line from the inner start corner out to
                // the outer start corner, a clockwise outer arc, a line in to the inner end
                // corner, then a counterclockwise inner arc back to the start.
                outerFigure.StartPoint = new Point(innerStartX, innerStartY);
                outerFigure.Segments.Add(new LineSegment
                {
                    Point = new Point(outerStartX, outerStartY)
                });
                // IsLargeArc must be true when the sweep exceeds π. Otherwise ArcSegment would
                // take the shorter of the two possible arcs between the same endpoints and draw
                // the wrong side.
                outerFigure.Segments.Add(new ArcSegment
                {
                    Point = new Point(outerEndX, outerEndY),
                    IsLargeArc = (scaleEndAngle - scaleStartAngle > 3.1415926535897931),
                    SweepDirection = SweepDirection.Clockwise,
                    Size = new Size(radius * scaleEndExtent, radius * scaleEndExtent)
                });
                outerFigure.Segments.Add(new LineSegment
                {
                    Point = new Point(innerEndX, innerEndY)
                });
                outerFigure.Segments.Add(new ArcSegment
                {
                    Point = new Point(innerStartX, innerStartY),
                    IsLargeArc = (scaleEndAngle - scaleStartAngle > 3.1415926535897931),
                    SweepDirection = SweepDirection.Counterclockwise,
                    Size = new Size(radius * scaleStartExtent, radius * scaleStartExtent)
                });
                pathGeometry.Figures.Add(outerFigure);
            }
            scalePath.Data = pathGeometry;
            scalePath.Fill = scaleBrush;
            // Last frame's label blocks are pushed back onto the Labels pool and the displayed
            // list is emptied, so the loop below can pop one block per label. Subtitles, titles
            // and highlight labels are recycled the same way next.
            this.Labels.DeferDisactivate = true;
            foreach (TextBlock textBlock in this._displayedLabels)
            {
                this.Labels.Push(textBlock);
            }
            this._displayedLabels.Clear();
            this.Subtitles.DeferDisactivate = true;
            foreach (TextBlock textBlock in this._displayedSubtitles)
            {
                this.Subtitles.Push(textBlock);
            }
            this._displayedSubtitles.Clear();
            this.Titles.DeferDisactivate = true;
            foreach (TextBlock textBlock in this._displayedTitles)
            {
                this.Titles.Push(textBlock);
            }
            this._displayedTitles.Clear();
            this.HighlightLabels.DeferDisactivate = true;
            foreach (TextBlock textBlock in this._displayedHighlightLabels)
            {
                this.HighlightLabels.Push(textBlock);
            }
            this._displayedHighlightLabels.Clear();
            // Every scale label sits on one circle of radius * labelExtent; for example, with
            // labelRadius 100 and an angle of π/2, the anchor is (centerX, centerY + 100), below
            // the center.
            double labelRadius = radius * labelExtent;
            for (int i = 0; i < labelAngles.Length; i++)
            {
                double labelX = centerX + labelRadius * Math.Cos(labelAngles[i]);
                double labelY = centerY + labelRadius * Math.Sin(labelAngles[i]);
                TextBlock labelBlock = this.Labels.Pop();
                // The Text property is assigned only when the frame's text differs from what the
                // recycled block already shows.
                if (labelBlock.Text != labels[i])
                {
                    labelBlock.Text = labels[i];
                }
                this.View.SetTextBrush(labelBlock, labelBrushes[i]);
                this.View.SetTextFont(labelBlock, labelFonts[i]);
                double actualWidth = labelWidths[i];
                double actualHeight = labelHeights[i];
                double xOffset = labelXOffsets[i];
                double yOffset = labelYOffsets[i];
                // The anchor is the polar point plus the frame's precomputed x and y offsets;
                // View.PositionLabel places the block from that adjusted point.
                View.PositionLabel(labelBlock, labelX + xOffset, labelY + yOffset);
                this._displayedLabels.Push(labelBlock);
            }
            this.Labels.DeferDisactivate = false;
            // A NaN extent or angle leaves the title undrawn, and its block stays in the pool. The
            // subtitle and highlight label below follow the same rule.
            if (!double.IsNaN(scaleFrame.Title.Extent) && !double.IsNaN(scaleFrame.Title.Angle))
            {
                double titleX = centerX + radius * scaleFrame.Title.Extent * Math.Cos(scaleFrame.Title.Angle);
                double titleY = centerY + radius * scaleFrame.Title.Extent * Math.Sin(scaleFrame.Title.Angle);
                TextBlock titleBlock = this.Titles.Pop();
                if (titleBlock.Text != scaleFrame.Title.Text)
                {
                    titleBlock.Text = scaleFrame.Title.Text;
                }
                View.SetTextBrush(titleBlock, scaleFrame.Title.Brush);
                this.View.SetTextFont(titleBlock, scaleFrame.Title.Font);
                View.PositionLabel(titleBlock, titleX + scaleFrame.Title.XOffset, titleY + scaleFrame.Title.YOffset);
                this._displayedTitles.Push(titleBlock);
            }
            this.Titles.DeferDisactivate = false;
            if (!double.IsNaN(scaleFrame.Subtitle.Extent) && !double.IsNaN(scaleFrame.Subtitle.Angle))
            {
                double subtitleX = centerX + radius * scaleFrame.Subtitle.Extent * Math.Cos(scaleFrame.Subtitle.Angle);
                double subtitleY = centerY + radius * scaleFrame.Subtitle.Extent * Math.Sin(scaleFrame.Subtitle.Angle);
                TextBlock subtitleBlock = this.Subtitles.Pop();
                if (subtitleBlock.Text != scaleFrame.Subtitle.Text)
                {
                    subtitleBlock.Text = scaleFrame.Subtitle.Text;
                }
                View.SetTextBrush(subtitleBlock, scaleFrame.Subtitle.Brush);
                this.View.SetTextFont(subtitleBlock, scaleFrame.Subtitle.Font);
                View.PositionLabel(subtitleBlock, subtitleX + scaleFrame.Subtitle.XOffset, subtitleY + scaleFrame.Subtitle.YOffset);
                this._displayedSubtitles.Push(subtitleBlock);
            }
            this.Subtitles.DeferDisactivate = false;
            // The highlight label is drawn only while the highlight needle state is not Inactive;
            // otherwise no highlight block is taken from the pool this frame.
            if (this._highlightNeedleState != HighlightState.Inactive)
            {
                if (!double.IsNaN(scaleFrame.HighlightLabel.Extent) && !double.IsNaN(scaleFrame.HighlightLabel.Angle))
                {
                    double highlightX = centerX + radius * scaleFrame.HighlightLabel.Extent * Math.Cos(scaleFrame.HighlightLabel.Angle);
                    double highlightY = centerY + radius * scaleFrame.HighlightLabel.Extent * Math.Sin(scaleFrame.HighlightLabel.Angle);
                    TextBlock highlightBlock = this.HighlightLabels.Pop();
                    if (highlightBlock.Text != scaleFrame.HighlightLabel.Text)
                    {
                        highlightBlock.Text = scaleFrame.HighlightLabel.Text;
                    }
                    View.SetTextBrush(highlightBlock, scaleFrame.HighlightLabel.Brush);
                    this.View.SetTextFont(highlightBlock, scaleFrame.HighlightLabel.Font);
                    View.PositionLabel(highlightBlock, highlightX + scaleFrame.HighlightLabel.XOffset, highlightY + scaleFrame.HighlightLabel.YOffset);
                    this._displayedHighlightLabels.Push(highlightBlock);
                }
            }
            this.HighlightLabels.DeferDisactivate = false;
            // Major tick paths shown last frame are returned to the Ticks pool before the new tick
            // set is drawn, so the number of ticks may change between frames.
            this.Ticks.DeferDisactivate = true;
            for (int j = 0; j < this._displayedTicks.Count; j++)
            {
                this.Ticks.Push(this._displayedTicks[j]);
            }
            this._displayedTicks.Clear();
            // Each major tick is a radial line segment at its angle, running from tickStartExtent
            // to tickEndExtent; for example radius 135, extents 0.5 and 0.6, and angle 0 give a
            // segment from centerX + 67.5 to centerX + 81 at y = centerY.
            for (int k = 0; k < tickAngles.Length; k++)
            {
                double tickStartX = centerX + radius * tickStartExtent * Math.Cos(tickAngles[k]);
                double tickStartY = centerY + radius * tickStartExtent * Math.Sin(tickAngles[k]);
                double tickEndX = centerX + radius * tickEndExtent * Math.Cos(tickAngles[k]);
                double tickEndY = centerY + radius * tickEndExtent * Math.Sin(tickAngles[k]);
                Path tickPath = this.Ticks.Pop();
                // A fresh PathGeometry is built for every tick on every frame, while the Path
                // element itself comes from the pool and only has its Data, Stroke and
                // StrokeThickness replaced.
                PathGeometry tickGeometry = new PathGeometry();
                PathFigure tickFigure = new PathFigure();
                tickFigure.StartPoint = new Point(tickStartX, tickStartY);
                tickFigure.Segments.Add(new LineSegment
                {
                    Point = new Point(tickEndX, tickEndY)
                });
                tickGeometry.Figures.Add(tickFigure);
                tickPath.Data = tickGeometry;
                tickPath.Stroke = tickBrush;
                tickPath.StrokeThickness = tickStrokeThickness;
                this._displayedTicks.Add(tickPath);
            }
            this.Ticks.DeferDisactivate = false;
            // Minor ticks repeat the major-tick cycle with their own pool, displayed list,
            // extents, brush and stroke thickness.
            this.MinorTicks.DeferDisactivate = true;
            for (int l = 0; l < this._displayedMinorTicks.Count; l++)
            {
                this.MinorTicks.Push(this._displayedMinorTicks[l]);
            }
            this._displayedMinorTicks.Clear();
            for (int m = 0; m < minorTickAngles.Length; m++)
            {
                double minorTickStartX = centerX + radius * minorTickStartExtent * Math.Cos(minorTickAngles[m]);
                double minorTickStartY = centerY + radius * minorTickStartExtent * Math.Sin(minorTickAngles[m]);
                double minorTickEndX = centerX + radius * minorTickEndExtent * Math.Cos(minorTickAngles[m]);
                double minorTickEndY = centerY + radius * minorTickEndExtent * Math.Sin(minorTickAngles[m]);
                Path minorTickPath = this.MinorTicks.Pop();
                PathGeometry minorTickGeometry = new PathGeometry();
                PathFigure minorTickFigure = new PathFigure();
                minorTickFigure.StartPoint = new Point(minorTickStartX, minorTickStartY);
                minorTickFigure.Segments.Add(new LineSegment
                {
                    Point = new Point(minorTickEndX, minorTickEndY)
                });
                minorTickGeometry.Figures.Add(minorTickFigure);
                minorTickPath.Data = minorTickGeometry;
                minorTickPath.Stroke = minorTickBrush;
                minorTickPath.StrokeThickness = minorTickStrokeThickness;
                this._displayedMinorTicks.Add(minorTickPath);
            }
            this.MinorTicks.DeferDisactivate = false;
            this.RangeShapes.DeferDisactivate = true;
            // Unlike the tick lists, displayed range paths are pushed back from the last one to
            // the first.
            for (int n = this._displayedRanges.Count - 1; n >= 0; n--)
            {
                this.RangeShapes.Push(this._displayedRanges[n]);
            }
            this._displayedRanges.Clear();
            // Each range frame builds its own geometry from the current radius and center, and one
            // pooled Path per range receives that geometry with the range's fill, outline and
            // stroke thickness.
            for (int rangeIndex = 0; rangeIndex < scaleFrame.Ranges.Count; rangeIndex++)
            {
                RadialGaugeRangeFrame rangeFrame = scaleFrame.Ranges[rangeIndex];
                Path rangePath = this.RangeShapes.Pop();
                rangePath.Data = rangeFrame.GetPathGeometry(radius, centerX, centerY);
                rangePath.Fill = rangeFrame.Brush;
                rangePath.Stroke = rangeFrame.Outline;
                rangePath.StrokeThickness = rangeFrame.StrokeThickness;
                this._displayedRanges.Add(rangePath);
            }
            // The full list of range paths, in frame order, is handed to the view after all of
            // them are filled, so it can set their drawing order.
            this.View.SetRangeRenderOrder(this._displayedRanges);
            this.RangeShapes.DeferDisactivate = false;
        }

        /// <summary>
        /// Treats two values as equal when they differ by less than one ten-thousandth of interval;
        /// for example an interval of 10 gives a tolerance of 0.001, so 5.0 and 5.0005 match. A NaN
        /// interval falls back to a tolerance of 0.00001. A zero or negative interval makes the
        /// tolerance zero or negative, so the check then always returns false.
        /// </summary>
        private bool ValueCloseEnough(double val1, double val2, double interval)
        {
            double num = interval / 10000.0;
            if (double.IsNaN(num))
                num = 0.00001;
            if (Math.Abs(val1 - val2) < num)
                return true;
            return false;
        }
    }
}
