namespace Infragistics
{
    /// <summary>
    /// Solid is 0 and is the default for an uninitialized field.
    /// </summary>
    public enum RVBrushType
    {
        Solid,
        RadialGradient,
        LinearGradient
    }

    /// <summary>
    /// Determines how the chart will label axis angles.
    /// </summary>
    public enum RVDataChartAxisAngleLabelMode
    {
        /// <summary>
        /// The chart will take an educated guess about how one wishes to label.
        /// </summary>
        Auto,
        /// <summary>
        /// The chart will label in centered in the middle of each axis and at the minimum and maximum axis endpoints.
        /// </summary>
        Center,
        /// <summary>
        /// The chart will place labels at axis angles where there is data.
        /// </summary>
        ClosestPoint
    }

    /// <summary>
    /// OHLC stands for open, high, low and close.
    /// </summary>
    public enum RVDataChartFinancialDisplayType
    {
        Candlestick,
        OHLC
    }

    /// <summary>
    /// NotSet is last, not 0, so a default field holds Center and not NotSet.
    /// </summary>
    public enum RVDataChartHorizontalAlignment
    {
        Center,
        Left,
        Right,
        NotSet
    }

    /// <summary>
    /// None is 0; Auto is a separate mode and not the default value.
    /// </summary>
    public enum RVDataChartInteractionState
    {
        None,
        DragZoom,
        DragPan,
        Auto
    }
}
