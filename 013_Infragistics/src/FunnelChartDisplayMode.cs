namespace Infragistics
{
    /// <summary>
    /// Determines the dimensions of funnel sections relative to their overall slope and height.
    /// </summary>
    public enum FunnelChartDisplayMode
    {
        /// <summary>
        /// Each funnel section has a height relative to its value and a width based on its value relative to that of the section preceding it.
        /// </summary>
        DynamicHeightAndSlope,

        /// <summary>
        /// Each funnel section has a uniform height. Each funnel section has a width based on its value relative to that of the section preceding it.
        /// </summary>
        UniformHeight,

        /// <summary>
        /// Each funnel section has a height relative to its value. Each funnel section has a uniform width.
        /// </summary>
        UniformSlope,

        /// <summary>
        /// Each funnel section has a uniform height. Each funnel section has a uniform width.
        /// </summary>
        UniformHeightAndSlope
    }
}
