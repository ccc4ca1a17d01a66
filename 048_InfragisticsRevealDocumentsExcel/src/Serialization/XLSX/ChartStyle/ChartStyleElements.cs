/*
 * Holds the chart style element names as compile-time constants, each made of the namespace
 * string, a slash and the local element name. Because they are constants, they can serve as switch
 * case labels and can be passed straight to the write manager, as the variation and styleClr
 * writers do. Unlike the bare attribute names in ChartStyleAttributes, these names carry the
 * namespace.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.ChartStyle
{
    /// <summary>
    /// Contains element names for elements of the Chart Style namespace.
    /// </summary>
    internal class ChartStyleElements
    {
        /// <summary>
        /// Every other constant is joined to this one at compile time, so a change here changes
        /// every element name at once.
        /// </summary>
        internal const string Namespace = @"http://schemas.microsoft.com/office/drawing/2012/chartStyle";
        /// <summary>
        /// Each name is the namespace, then "/", then the local name; for example, axisTitle ends
        /// in "/axisTitle". The local part has to match the schema's element name exactly,
        /// including case.
        /// </summary>
        internal const string axisTitle = Namespace + @"/axisTitle";
        internal const string bodyPr = Namespace + @"/bodyPr";
        internal const string categoryAxis = Namespace + @"/categoryAxis";
        internal const string chartArea = Namespace + @"/chartArea";
        internal const string chartStyle = Namespace + @"/chartStyle";
        internal const string colorStyle = Namespace + @"/colorStyle";
        internal const string dataLabel = Namespace + @"/dataLabel";
        internal const string dataLabelCallout = Namespace + @"/dataLabelCallout";
        internal const string dataPoint = Namespace + @"/dataPoint";
        internal const string dataPoint3D = Namespace + @"/dataPoint3D";
        internal const string dataPointLine = Namespace + @"/dataPointLine";
        internal const string dataPointMarker = Namespace + @"/dataPointMarker";
        internal const string dataPointMarkerLayout = Namespace + @"/dataPointMarkerLayout";
        internal const string dataPointWireframe = Namespace + @"/dataPointWireframe";
        internal const string dataTable = Namespace + @"/dataTable";
        internal const string defRPr = Namespace + @"/defRPr";
        internal const string downBar = Namespace + @"/downBar";
        internal const string dropLine = Namespace + @"/dropLine";
        internal const string effectRef = Namespace + @"/effectRef";
        internal const string errorBar = Namespace + @"/errorBar";
        internal const string extLst = Namespace + @"/extLst";
        internal const string fillRef = Namespace + @"/fillRef";
        internal const string floor = Namespace + @"/floor";
        internal const string fontRef = Namespace + @"/fontRef";
        internal const string gridlineMajor = Namespace + @"/gridlineMajor";
        internal const string gridlineMinor = Namespace + @"/gridlineMinor";
        internal const string hiLoLine = Namespace + @"/hiLoLine";
        internal const string leaderLine = Namespace + @"/leaderLine";
        internal const string legend = Namespace + @"/legend";
        internal const string lineWidthScale = Namespace + @"/lineWidthScale";
        internal const string lnRef = Namespace + @"/lnRef";
        internal const string plotArea = Namespace + @"/plotArea";
        internal const string plotArea3D = Namespace + @"/plotArea3D";
        internal const string seriesAxis = Namespace + @"/seriesAxis";
        internal const string seriesLine = Namespace + @"/seriesLine";
        internal const string spPr = Namespace + @"/spPr";
        /// <summary>
        /// styleClr is the element written by CT_StyleColor.Save, and variation is the element
        /// written by CT_ColorStyleVariation.Save.
        /// </summary>
        internal const string styleClr = Namespace + @"/styleClr";
        internal const string title = Namespace + @"/title";
        internal const string trendline = Namespace + @"/trendline";
        internal const string trendlineLabel = Namespace + @"/trendlineLabel";
        internal const string upBar = Namespace + @"/upBar";
        internal const string valueAxis = Namespace + @"/valueAxis";
        internal const string variation = Namespace + @"/variation";
        internal const string wall = Namespace + @"/wall";
    }
}
