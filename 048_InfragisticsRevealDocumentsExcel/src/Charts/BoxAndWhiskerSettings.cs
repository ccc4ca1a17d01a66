namespace Infragistics.Reveal.Documents.Excel.Charts
{
    /// <summary>
    /// Describes settings for box and whisker chart series.
    /// </summary>
    public class BoxAndWhiskerSettings
    {
        internal const bool DefaultShowInnerPoints = false;
        internal const bool DefaultShowOutlierPoints = true;
        internal const bool DefaultShowMeanMarkers = true;
        internal const bool DefaultShowMeanLine = false;
        internal const QuartileCalculation DefaultQuartileCalculation = QuartileCalculation.InclusiveMedian;

        /// <summary>
        /// The default for quartileCalculation is ExclusiveMedian, not DefaultQuartileCalculation
        /// (InclusiveMedian).
        /// </summary>
        public BoxAndWhiskerSettings( bool showInnerPoints = DefaultShowInnerPoints, bool showOutlierPoints = DefaultShowOutlierPoints, bool showMeanMarkers = DefaultShowMeanMarkers, bool showMeanLine = DefaultShowMeanLine, QuartileCalculation quartileCalculation = Charts.QuartileCalculation.ExclusiveMedian )
        {
            this.ShowInnerPoints = showInnerPoints;
            this.ShowOutlierPoints = showOutlierPoints;
            this.ShowMeanMarkers = showMeanMarkers;
            this.ShowMeanLine = showMeanLine;
            this.QuartileCalculation = quartileCalculation;
        }

        /// <summary>
        /// Gets a value that determines whether to show the inner outlier points in the chart.
        /// </summary>
        public bool ShowInnerPoints
        {
            get;
            private set;
        }

        /// <summary>
        /// Gets a value that determines whether to show the outlier points in the chart.
        /// </summary>
        public bool ShowOutlierPoints
        {
            get;
            private set;
        }

        /// <summary>
        /// Gets a value that determines whether to show the mean markers in the chart.
        /// </summary>
        public bool ShowMeanMarkers
        {
            get;
            private set;
        }

        /// <summary>
        /// Gets a value that determines whether to show the mean line in the chart.
        /// </summary>
        public bool ShowMeanLine
        {
            get;
            private set;
        }

        /// <summary>
        /// Gets a value that determines whether to quartiles are inclusive of the median when calculating the value of the quartile.
        /// </summary>
        public QuartileCalculation QuartileCalculation
        {
            get;
            private set;
        }
    }
}
