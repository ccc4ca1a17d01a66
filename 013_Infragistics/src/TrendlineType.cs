namespace Infragistics
{
    /// <summary>
    /// Represents a trend-line type like <see cref="LinearFit"/>, <see cref="QuadraticFit"/>, etc.
    /// </summary>
    public enum TrendlineType
    {
        /// <summary>
        /// Determines a mathematical function that may be used to generate the linear fit graph. This function is useful for charting only when your x-axis values (and/or series values) are numeric.
        /// </summary>
        LinearFit,

        /// <summary>
        /// Determines a mathematical function that may be used to generate the quadratic fit graph. This function is useful for charting only when your x-axis values (and/or series values) are numeric.
        /// </summary>
        QuadraticFit,

        /// <summary>
        /// Determines a mathematical function that may be used to generate the cubic fit graph. This function is a polynomial fit of order 3, and is useful for charting only when your x-axis values (and/or series values) are numeric.
        /// </summary>
        CubicFit,

        /// <summary>
        /// Determines a mathematical function that may be used to generate the quartic fit graph. This function is a polynomial fit of order 4, and is useful for charting only when your x-axis values (and/or series values) are numeric.
        /// </summary>
        QuarticFit,

        /// <summary>
        /// Determines a mathematical function that may be used to generate the quintic fit graph. This function is a polynomial fit of order 5, and is useful for charting only when your x-axis values (and/or series values) are numeric.
        /// </summary>
        QuinticFit,

        /// <summary>
        /// Determines a mathematical function that may be used to generate the logarithmic fit graph. This function is useful for charting only when your x-axis values (and/or series values) are numeric with positive values.
        /// </summary>
        LogarithmicFit,

        /// <summary>
        /// Determines a mathematical function that may be used to generate the exponential fit graph. This function is useful for charting only when your x-axis values (and/or series values) are numeric with positive values.
        /// </summary>
        ExponentialFit,

        /// <summary>
        /// Determines a mathematical function that may be used to generate the power law fit graph. This function is useful for charting only when your x-axis values (and/or series values) are numeric with positive values.
        /// </summary>
        PowerLawFit,

        /// <summary>
        /// Determines a mathematical function that may be used to generate the simple moving average graph. This function is useful regardless of whether your x-axis or series values are numeric. If they are not numeric, indices will be substituted as x-values.
        /// </summary>
        SimpleMovingAverage,

        /// <summary>
        /// Determines a mathematical function that may be used to generate the exponential moving average graph for the <see cref="Trendline"/>. This function is useful regardless of whether your x-axis or series values are numeric. If they are not numeric, indices will be substituted as x-values.
        /// </summary>
        ExponentialMovingAverage,

        /// <summary>
        /// Determines a mathematical function that may be used to generate the modified moving average graph for the <see cref="Trendline"/>. This function is useful regardless of whether your x-axis or series values are numeric. If they are not numeric, indices will be substituted as x-values.
        /// </summary>
        ModifiedMovingAverage,

        /// <summary>
        /// Determines a mathematical function that may be used to generate the cumulative moving average graph for the <see cref="Trendline"/>. This function is useful regardless of whether your x-axis or series values are numeric. If they are not numeric, indices will be substituted as x-values.
        /// </summary>
        CumulativeMovingAverage,

        /// <summary>
        /// Determines a mathematical function that may be used to generate the weighted moving average graph for the <see cref="Trendline"/>. This function is useful regardless of whether your x-axis or series values are numeric. If they are not numeric, indices will be substituted as x-values.
        /// </summary>
        WeightedMovingAverage,
    }
}
