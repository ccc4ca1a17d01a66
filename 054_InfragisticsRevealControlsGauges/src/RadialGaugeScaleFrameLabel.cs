/*
 * Plain data for one standalone scale label, such as the title, subtitle or highlight label:
 * angle, extent, size, offsets, brush, font and text. RadialGaugeScaleFrame.InterpolateLabel
 * blends every numeric member, the brush and the font, and copies Text from the next keyframe.
 */
using System.Windows;
using System.Windows.Media;
using Infragistics.Reveal;
using System.ComponentModel;

namespace Infragistics.Reveal.Controls.Gauges
{
    [EditorBrowsable(EditorBrowsableState.Never)]
    public class RadialGaugeScaleFrameLabel
    {
        public double Angle
        {
            get;
            set;
        }

        public string Text
        {
            get;
            set;
        }

        public double Width
        {
            get;
            set;
        }

        public double Height
        {
            get;
            set;
        }

        public double XOffset
        {
            get;
            set;
        }

        public double YOffset
        {
            get;
            set;
        }

        public double Extent
        {
            get;
            set;
        }

        public Brush Brush
        {
            get;
            set;
        }

        public FontInfo Font
        {
            get;
            set;
        }
    }
}
