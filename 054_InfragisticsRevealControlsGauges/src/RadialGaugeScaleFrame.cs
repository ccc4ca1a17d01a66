/*
 * Holds one keyframe of a radial gauge scale: angles, extents, tick and scale brushes, per-label
 * arrays, three single labels and a list of range frames. Interpolate blends two keyframes into
 * the instance it is called on. Scalars are blended linearly, brushes and fonts through BrushUtil
 * and FontUtil, numeric arrays through InterpolateArray, and ranges through InterpolationUtil.
 * Array results are always assigned back, because a helper returns a new array whenever the length
 * changes. Text is never blended for any p: strings come from the next keyframe, falling back to
 * the previous one only where next supplies none.
 */
using System;
using System.Collections.Generic;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Media;
using Infragistics.Reveal;
using System.ComponentModel;

namespace Infragistics.Reveal.Controls.Gauges
{
    [EditorBrowsable(EditorBrowsableState.Never)]
    public class RadialGaugeScaleFrame
    {
        /// <summary>
        /// Every array starts empty, and the labels and the Ranges list start non-null. A fresh
        /// frame can therefore serve as previous or next in Interpolate, which reads Length and
        /// label members without null checks. Brush properties stay null.
        /// </summary>
        public RadialGaugeScaleFrame()
        {
            this.Ranges = new List<RadialGaugeRangeFrame>();

            this.TickAngles = new double[0];
            this.MinorTickAngles = new double[0];
            this.LabelAngles = new double[0];

            this.Labels = new string[0];
            this.LabelWidths = new double[0];
            this.LabelHeights = new double[0];
            this.LabelXOffsets = new double[0];
            this.LabelYOffsets = new double[0];
            this.LabelFonts = new FontInfo[0];
            this.LabelBrushes = new Brush[0];
            this.Subtitle = new RadialGaugeScaleFrameLabel();
            this.Title = new RadialGaugeScaleFrameLabel();
            this.HighlightLabel = new RadialGaugeScaleFrameLabel();
        }

        public double[] TickAngles
        {
            get;
            set;
        }

        public double[] MinorTickAngles
        {
            get;
            set;
        }

        public double[] LabelAngles
        {
            get;
            set;
        }

        public string[] Labels
        {
            get;
            set;
        }

        public double[] LabelWidths
        {
            get;
            set;
        }

        public double[] LabelHeights
        {
            get;
            set;
        }

        public double[] LabelXOffsets
        {
            get;
            set;
        }

        public double[] LabelYOffsets
        {
            get;
            set;
        }

        public double LabelExtent
        {
            get;
            set;
        }

        public FontInfo[] LabelFonts
        {
            get;
            set;
        }

        public RadialGaugeScaleFrameLabel Subtitle
        {
            get;
            set;
        }

        public RadialGaugeScaleFrameLabel Title
        {
            get;
            set;
        }

        public RadialGaugeScaleFrameLabel HighlightLabel
        {
            get;
            set;
        }

        public double ScaleStartExtent
        {
            get;
            set;
        }

        public double ScaleEndExtent
        {
            get;
            set;
        }

        public double TickStartExtent
        {
            get;
            set;
        }

        public double TickEndExtent
        {
            get;
            set;
        }

        public double MinorTickStartExtent
        {
            get;
            set;
        }

        public double MinorTickEndExtent
        {
            get;
            set;
        }

        public double ScaleStartAngle
        {
            get;
            set;
        }

        public double ScaleEndAngle
        {
            get;
            set;
        }

        public Brush TickBrush
        {
            get;
            set;
        }

        public double TickStrokeThickness
        {
            get;
            set;
        }

        public double MinorTickStrokeThickness
        {
            get;
            set;
        }

        public Brush MinorTickBrush
        {
            get;
            set;
        }

        public Brush ScaleBrush
        {
            get;
            set;
        }

        public Brush[] LabelBrushes
        {
            get;
            set;
        }

        public double ScaleOversweep
        {
            get;
            set;
        }

        /// <summary>
        /// Interpolate passes this list as the destination for range blending and never reassigns
        /// the property.
        /// </summary>
        public List<RadialGaugeRangeFrame> Ranges
        {
            get;
            set;
        }

        /// <summary>
        /// Blends slot by slot. Where lengths differ, each extra slot pairs the longer array's
        /// entry with the last entry of the shorter one (0.0 if it is empty), still going from prev
        /// toward next. Example: prev [10, 20], next [30] and p 0.5 give [20, 25], since slot 1
        /// runs from 20 to 30. dest is reused only when its length already matches the longer
        /// array; otherwise a new array is returned.
        /// </summary>
        private double[] InterpolateArray(double p, [SwiftMutableParameterAttribute] double[] dest, double[] prev, double[] next)
        {
            int maxLength = Math.Max(prev.Length, next.Length);
            int minLength = Math.Min(prev.Length, next.Length);
            if (dest.Length != maxLength)
            {
                dest = new double[maxLength];
            }

            double prevLast = 0.0;
            if (prev.Length != 0)
            {
                prevLast = prev[prev.Length - 1];
            }

            double nextLast = 0.0;
            if (next.Length != 0)
            {
                nextLast = next[next.Length - 1];
            }

            bool prevIsLonger = prev.Length > next.Length;
            for (int i = 0; i < minLength; i++)
            {
                dest[i] = prev[i] + (next[i] - prev[i]) * p;
            }

            for (int i = minLength; i < maxLength; i++)
            {
                double from;
                double to;
                if (prevIsLonger)
                {
                    from = prev[i];
                    to = nextLast;
                }
                else
                {
                    from = prevLast;
                    to = next[i];
                }

                dest[i] = from + (to - from) * p;
            }

            return dest;
        }

        /// <summary>
        /// p is unused. Shared slots take next's string. Extra slots take the next-side value
        /// (next[i], or next's last string when prev is longer) unless it is null, in which case
        /// they take the previous-side value. Example: prev [a, b, c] and next [x] give [x, x, x];
        /// an empty next keeps prev's strings.
        /// </summary>
        private string[] InterpolateStringArray(double p, [SwiftMutableParameterAttribute] string[] dest, string[] prev, string[] next)
        {
            int maxLength = Math.Max(prev.Length, next.Length);
            int minLength = Math.Min(prev.Length, next.Length);
            if (dest.Length != maxLength)
            {
                dest = new string[maxLength];
            }

            string prevLast = null;
            if (prev.Length != 0)
            {
                prevLast = prev[prev.Length - 1];
            }

            string nextLast = null;
            if (next.Length != 0)
            {
                nextLast = next[next.Length - 1];
            }

            bool prevIsLonger = prev.Length > next.Length;
            for (int i = 0; i < minLength; i++)
            {
                dest[i] = next[i];
            }

            for (int i = minLength; i < maxLength; i++)
            {
                string from;
                string to;
                if (prevIsLonger)
                {
                    from = prev[i];
                    to = nextLast;
                }
                else
                {
                    from = prevLast;
                    to = next[i];
                }

                if (to != null)
                {
                    dest[i] = to;
                }
                else
                {
                    dest[i] = from;
                }
            }

            return dest;
        }

        /// <summary>
        /// Blends every member from previous toward next by p. This frame's own arrays and Ranges
        /// list are reused as destinations where possible.
        /// </summary>
        public void Interpolate(double p, RadialGaugeScaleFrame previous, RadialGaugeScaleFrame next)
        {
            this.ScaleBrush = BrushUtil.GetInterpolation(previous.ScaleBrush, p, next.ScaleBrush);
            this.TickBrush = BrushUtil.GetInterpolation(previous.TickBrush, p, next.TickBrush);
            this.MinorTickBrush = BrushUtil.GetInterpolation(previous.MinorTickBrush, p, next.MinorTickBrush);
            this.ScaleStartExtent = this.InterpolateValue(p, previous.ScaleStartExtent, next.ScaleStartExtent);
            this.ScaleEndExtent = this.InterpolateValue(p, previous.ScaleEndExtent, next.ScaleEndExtent);
            this.ScaleStartAngle = this.InterpolateValue(p, previous.ScaleStartAngle, next.ScaleStartAngle);
            this.ScaleEndAngle = this.InterpolateValue(p, previous.ScaleEndAngle, next.ScaleEndAngle);
            this.ScaleOversweep = this.InterpolateValue(p, previous.ScaleOversweep, next.ScaleOversweep);
            this.LabelExtent = this.InterpolateValue(p, previous.LabelExtent, next.LabelExtent);
            this.TickStartExtent = this.InterpolateValue(p, previous.TickStartExtent, next.TickStartExtent);
            this.TickEndExtent = this.InterpolateValue(p, previous.TickEndExtent, next.TickEndExtent);
            this.TickStrokeThickness = this.InterpolateValue(p, previous.TickStrokeThickness, next.TickStrokeThickness);
            this.MinorTickStartExtent = this.InterpolateValue(p, previous.MinorTickStartExtent, next.MinorTickStartExtent);
            this.MinorTickEndExtent = this.InterpolateValue(p, previous.MinorTickEndExtent, next.MinorTickEndExtent);
            this.MinorTickStrokeThickness = this.InterpolateValue(p, previous.MinorTickStrokeThickness, next.MinorTickStrokeThickness);
            // Each helper may hand back a new array, so its result replaces the property.
            this.TickAngles = this.InterpolateArray(p, this.TickAngles, previous.TickAngles, next.TickAngles);
            this.MinorTickAngles = this.InterpolateArray(p, this.MinorTickAngles, previous.MinorTickAngles, next.MinorTickAngles);
            this.LabelAngles = this.InterpolateArray(p, this.LabelAngles, previous.LabelAngles, next.LabelAngles);
            this.LabelWidths = this.InterpolateArray(p, this.LabelWidths, previous.LabelWidths, next.LabelWidths);
            this.LabelHeights = this.InterpolateArray(p, this.LabelHeights, previous.LabelHeights, next.LabelHeights);
            this.LabelXOffsets = this.InterpolateArray(p, this.LabelXOffsets, previous.LabelXOffsets, next.LabelXOffsets);
            this.LabelYOffsets = this.InterpolateArray(p, this.LabelYOffsets, previous.LabelYOffsets, next.LabelYOffsets);
            this.Labels = this.InterpolateStringArray(p, this.Labels, previous.Labels, next.Labels);
            // The lambda ignores the helper's second double and blends each pair through
            // InterpolateFont. default(FontInfo) is the factory passed for new slots.
            this.LabelFonts = InterpolationUtil.InterpolateArrayValues<FontInfo>(this.LabelFonts, p, previous.LabelFonts, next.LabelFonts, () => default(FontInfo), (double percent, double unused, FontInfo mn, FontInfo mx) => this.InterpolateFont(percent, mn, mx));
            this.LabelBrushes = InterpolationUtil.InterpolateArrayValues<Brush>(this.LabelBrushes, p, previous.LabelBrushes, next.LabelBrushes, () => default(Brush), (double percent, double unused, Brush mn, Brush mx) => this.InterpolateBrush(percent, mn, mx));
            // These labels are replaced by new objects on every call rather than updated in place.
            this.Title = this.InterpolateLabel(p, previous.Title, next.Title);
            this.Subtitle = this.InterpolateLabel(p, previous.Subtitle, next.Subtitle);
            this.HighlightLabel = this.InterpolateLabel(p, previous.HighlightLabel, next.HighlightLabel);
            this.InterpolateRanges(p, this.Ranges, previous.Ranges, next.Ranges);
        }

        /// <summary>
        /// Hands this frame's list to InterpolationUtil as the destination. It supplies new
        /// RadialGaugeRangeFrame instances as the factory and RadialGaugeRangeFrame.Interpolate as
        /// the per-pair blend.
        /// </summary>
        private void InterpolateRanges(double p, List<RadialGaugeRangeFrame> interpolatedRanges, List<RadialGaugeRangeFrame> previousRanges, List<RadialGaugeRangeFrame> nextRanges)
        {
            InterpolationUtil.InterpolateValues<RadialGaugeRangeFrame>(interpolatedRanges, p, previousRanges, nextRanges, () => new RadialGaugeRangeFrame(), RadialGaugeRangeFrame.Interpolate);
        }

        /// <summary>
        /// Returns null when both sides are null without calling BrushUtil. Any other pair,
        /// including one with a single null side, goes to BrushUtil.GetInterpolation.
        /// </summary>
        public Brush InterpolateBrush(double p, Brush previous, Brush next)
        {
            if (previous == null && next == null)
            {
                return null;
            }

            return BrushUtil.GetInterpolation(previous, p, next);
        }

        /// <summary>
        /// Unclamped linear blend: previous 10, next 20 and p 0.3 give 13.
        /// </summary>
        public double InterpolateValue(double p, double previous, double next)
        {
            return previous + (next - previous) * p;
        }

        /// <summary>
        /// The result is always a new FontInfo filled by FontUtil, never one of the keyframes' own
        /// objects.
        /// </summary>
        public FontInfo InterpolateFont(double p, FontInfo previous, FontInfo next)
        {
            FontInfo result = new FontInfo();
            FontUtil.InterpolateFont(result, p, previous, next);
            return result;
        }

        /// <summary>
        /// Returns a new label with the blended values, so neither keyframe is changed.
        /// </summary>
        public RadialGaugeScaleFrameLabel InterpolateLabel(double p, RadialGaugeScaleFrameLabel previous, RadialGaugeScaleFrameLabel next)
        {
            RadialGaugeScaleFrameLabel result = new RadialGaugeScaleFrameLabel();
            // previous and next must be non-null. Labels created by the constructor meet that.
            result.Brush = this.InterpolateBrush(p, previous.Brush, next.Brush);
            result.Extent = this.InterpolateValue(p, previous.Extent, next.Extent);
            result.Angle = this.InterpolateValue(p, previous.Angle, next.Angle);
            result.XOffset = this.InterpolateValue(p, previous.XOffset, next.XOffset);
            result.YOffset = this.InterpolateValue(p, previous.YOffset, next.YOffset);
            result.Width = this.InterpolateValue(p, previous.Width, next.Width);
            result.Height = this.InterpolateValue(p, previous.Height, next.Height);
            // Text is not blended; it switches to next's text whatever p is.
            result.Text = next.Text;
            result.Font = this.InterpolateFont(p, previous.Font, next.Font);
            return result;
        }
    }
}
