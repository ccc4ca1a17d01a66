namespace Infragistics.Reveal.Controls.Maps
{
    /// <summary>
    /// Defines possible values for line cap.
    /// </summary>
    public enum LineCap
    {
        /// <summary>
        /// No cap.
        /// </summary>
        None,
        /// <summary>
        /// Rounded ellipse cap.
        /// </summary>
        Ellipse,
        /// <summary>
        /// Arrow cap.
        /// </summary>
        Arrow,
        /// <summary>
        /// Solid arrow cap.
        /// </summary>
        SolidArrow,
        /// <summary>
        /// Diamond cap.
        /// </summary>
        Diamond,
        /// <summary>
        /// Tee (T-shaped) cap.
        /// </summary>
        Tee,
        /// <summary>
        /// Square cap.
        /// </summary>
        Square,
        /// <summary>
        /// Cross cap.
        /// </summary>
        Cross,
    }
}
