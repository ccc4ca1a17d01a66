/*
 * Mutable data holder pairing a position value with overlay settings; callers set the overlay
 * properties after construction.
 */
using System.Windows;

namespace Infragistics.Reveal.Controls.Charts
{
    internal class LabelPosition
    {
        public double Value
        {
            get;
            set;
        }

        public bool IsOverlay
        {
            get;
            set;
        }

        public Thickness OverlayPadding
        {
            get;
            set;
        }

        public bool ResetOverlayExtent
        {
            get;
            set;
        }

        /// <summary>
        /// Only Value is set here; IsOverlay and ResetOverlayExtent start false and OverlayPadding
        /// starts as a zero Thickness.
        /// </summary>
        public LabelPosition(double value)
        {
            Value = value;
        }
    }
}
