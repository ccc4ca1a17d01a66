using System.Linq;
using System.Drawing;
using System.ComponentModel;

namespace Infragistics.Win.DataVisualization
{
    /// <summary>
    /// Passed to the data marker formatting callback.
    /// </summary>
    public class TextMarkerEventArgs : CancelEventArgs
    {
        /// <summary>
        /// Gets/sets the marker text.
        /// </summary>
        public string Text { get; set; }

        /// <summary>
        /// Gets/sets the font color of the marker.
        /// </summary>
        public Color FontColor { get; set; }

        /// <summary>
        /// Gets/sets the name of the font family of the marker.
        /// </summary>
        public string FontFamily { get; set; }

        /// <summary>
        /// Gets/sets the size of the font of the marker.
        /// </summary>
        public float FontSize { get; set; }

        /// <summary>
        /// Gets/sets the font style of the marker.
        /// </summary>
        public System.Drawing.FontStyle FontStyle { get; set; }

        /// <summary>
        /// Gets the item which label is about to be rendered.
        /// </summary>
        public object Data { get; internal set; }

        /// <summary>
        /// Offsets label from the location it was originally designed to be rendered at.
        /// Text is centered at that location by default.
        /// </summary>
        public PointF Offset { get; set; }
    }
}
