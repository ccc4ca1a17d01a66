using System.Windows;

namespace Infragistics.Reveal.Controls
{
    /// <summary>
    /// Represents both a touch point and the state of pointer navigation.
    /// </summary>
    class ResizePoint
    {
        /// <summary>
        /// Gets or sets the pointer ID.
        /// </summary>
        public uint PointerId { get; set; }

        /// <summary>
        /// Gets or sets the previous point.
        /// </summary>
        public Point PreviousPoint { get; set; }

        /// <summary>
        /// Gets or sets the control being manipulated.
        /// </summary>
        public ThumbNode Thumb { get; set; }

        /// <summary>
        /// Gets or sets the first point for this pointer.
        /// </summary>
        public Point FirstPoint { get; set; }

        /// <summary>
        /// Gets or sets if changed on horizontal
        /// </summary>
        public bool IsLeft { get; set; }

        /// <summary>
        /// Gets or sets if changed on vertical
        /// </summary>
        public bool IsTop { get; set; }
    }
}
