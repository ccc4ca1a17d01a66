namespace Infragistics.Reveal.Controls.Charts
{
    /// <summary>
    /// Implementation of the <see cref="IHorizontalAnchoredCategorySeriesProxy"/> interface.
    /// </summary>
    internal class HorizontalAnchoredCategorySeriesProxy : IHorizontalAnchoredCategorySeriesProxy
    {
        /// <summary>
        /// The function tests whether the current instance of the proxy is related to the series given as an input parameter.
        /// </summary>
        /// <param name="series">An instance of the true series</param>
        public bool MatchesType(Series series)
        {
            // Every setter below casts without checking, so callers must pass a series that
            // matches here.
            return series is HorizontalAnchoredCategorySeries;
        }

        public void SetCategoryMode(Series series, CategoryMode mode)
        {
            ((HorizontalAnchoredCategorySeries)series).CategoryMode = mode;
        }

        public void SetValueMemberPath(Series series, string valueMemberPath)
        {
            ((HorizontalAnchoredCategorySeries)series).ValueMemberPath = valueMemberPath;
        }

        public void SetXAxis(Series series, CategoryAxisBase xAxis)
        {
            ((HorizontalAnchoredCategorySeries)series).XAxis = xAxis;
        }

        public void SetYAxis(Series series, NumericYAxis yAxis)
        {
            ((HorizontalAnchoredCategorySeries)series).YAxis = yAxis;
        }

        public void SetTrendLineType(Series series, TrendLineType trendLineType)
        {
            ((HorizontalAnchoredCategorySeries)series).TrendLineType = trendLineType;
        }

        public void SetMarkerType(Series series, MarkerType markerType)
        {
            ((HorizontalAnchoredCategorySeries)series).MarkerType = markerType;
        }

        public MarkerType GetMarkerType(Series series)
        {
            // Returns the resolved marker type, which can differ from the value given to
            // SetMarkerType.
            return ((HorizontalAnchoredCategorySeries)series).ActualMarkerType;
        }

        public TrendLineType GetTrendLineType(Series series)
        {
            return ((HorizontalAnchoredCategorySeries)series).TrendLineType;
        }
    }
}
