/*
 * Defines the option sets for chart appearance: legend highlighting and orientation, marker
 * shapes, numeric axis placement, scrollbar behavior, series highlighting, value-layer modes and
 * vertical alignment.
 */
namespace Infragistics
{
    public enum RVDataChartLegendHighlightingMode
    {
        Auto,
        None,
        MatchSeries
    }

    public enum RVDataChartLegendOrientation
    {
        Horizontal,
        Vertical
    }

    public enum RVDataChartMarkerShape
    {
        None,
        Hidden,
        Circle,
        Line,
        Square,
        Triangle,
        Diamond,
        Pyramid,
        Pentagon,
        Hexagon,
        Tetragram,
        Pentagram,
        Hexagram
    }

    public enum RVDataChartNumericAxisLocation
    {
        None,
        Left,
        Right,
        Bottom,
        InsideBottom
    }

    public enum RVDataChartScrollbarMode
    {
        None,
        Fading,
        FadeToLine,
        Persistent
    }

    public enum RVDataChartSeriesHighlightingMode
    {
        Auto,
        None,
        BrightenSpecific,
        Brighten,
        FadeOthersSpecific,
        FadeOthers
    }

    public enum RVDataChartValueLayerValueMode
    {
        /// <summary>
        /// Custom is declared first, so it is both 0 and the default value of this enum.
        /// </summary>
        Custom,
        Average,
        GlobalAverage,
        GlobalMaximum,
        GlobalMinimum,
        Maximum,
        Minimum
    }

    public enum RVDataChartVerticalAlignment
    {
        Bottom,
        Center,
        Top,
        /// <summary>
        /// NotSet is declared last, so its value is 3, not 0; a default-initialized value of this
        /// enum is Bottom.
        /// </summary>
        NotSet
    }
}
