/*
 * Defines enums for map widgets: colorization mode, background imagery, series kind, map kind and
 * marker shape. Single, Unset, Heat, Choropleth and Circle are pinned to zero, so each one is the
 * default value of its enum.
 */
namespace Infragistics
{
    public enum MapColorizationType
    {
        Single = 0,
        RangeOfValues,
        CategoryGrouping,
        Interpolation,
        ConditionalFormatting
    }

    public enum MapImageryType
    {
        /// <summary>
        /// Unset and None are separate members, so an imagery value that was never set can be told
        /// apart from an explicit choice of none.
        /// </summary>
        Unset = 0,
        None,
        Esri,
        Bing,
        MapBox,
        OpenStreetMap
    }

    public enum MapSeriesType
    {
        Heat = 0,
        Symbol,
        ProportionalSymbol,
        HDScatter
    }

    public enum MapType
    {
        Choropleth = 0,
        Scatter,
        HDScatter
    }

    public enum MarkerSymbol
    {
        Circle = 0,
        Triangle,
        Square,
        Diamond,
        Pyramid,
        Pentagon,
        Hexagon,
        Tetragram,
        Pentagram,
        Hexagram
    }
}
