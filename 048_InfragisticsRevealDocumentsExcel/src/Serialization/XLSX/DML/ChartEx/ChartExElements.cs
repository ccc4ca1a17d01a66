/*
 * Holds chartex element names as string constants. Namespace is the chartex namespace URI, and
 * every other constant is that URI followed by a slash and the local element name, so chartSpace
 * equals Namespace + "/chartSpace". Each string is a full literal rather than being built from
 * Namespace, so a change to the namespace would have to be repeated on every line. Because they
 * are const, they can serve as switch case labels.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
    /// <summary>
    /// Order is mostly alphabetical, with exceptions such as number before nf and valScaling before
    /// v; lookups use the values, so the order carries no meaning.
    /// </summary>
    internal class ChartExElements
    {
        /// <summary>
        /// Every constant below begins with this exact string; a comparison with any of them fails
        /// if the namespace part differs by even one character, including case.
        /// </summary>
        internal const string Namespace = "http://schemas.microsoft.com/office/drawing/2014/chartex";
        /// <summary>
        /// The part after the last slash repeats the constant's own name character for character,
        /// so aggregation ends in /aggregation.
        /// </summary>
        internal const string address = "http://schemas.microsoft.com/office/drawing/2014/chartex/address";
        internal const string aggregation = "http://schemas.microsoft.com/office/drawing/2014/chartex/aggregation";
        /// <summary>
        /// autoUpdate also exists as an unqualified attribute name in ChartExAttributes; this is
        /// the namespace-qualified element form, and the two never compare equal.
        /// </summary>
        internal const string autoUpdate = "http://schemas.microsoft.com/office/drawing/2014/chartex/autoUpdate";
        internal const string axis = "http://schemas.microsoft.com/office/drawing/2014/chartex/axis";
        internal const string axisId = "http://schemas.microsoft.com/office/drawing/2014/chartex/axisId";
        internal const string binary = "http://schemas.microsoft.com/office/drawing/2014/chartex/binary";
        internal const string binCount = "http://schemas.microsoft.com/office/drawing/2014/chartex/binCount";
        internal const string binning = "http://schemas.microsoft.com/office/drawing/2014/chartex/binning";
        internal const string binSize = "http://schemas.microsoft.com/office/drawing/2014/chartex/binSize";
        internal const string catScaling = "http://schemas.microsoft.com/office/drawing/2014/chartex/catScaling";
        /// <summary>
        /// chart, chartData and chartSpace share local names with the CT_ChartSpaceEx and
        /// CT_ChartData classes and with the ElementPropertyIds members those classes switch on,
        /// such as chart__ChartSpace and chartData__ChartSpace.
        /// </summary>
        internal const string chart = "http://schemas.microsoft.com/office/drawing/2014/chartex/chart";
        internal const string chartData = "http://schemas.microsoft.com/office/drawing/2014/chartex/chartData";
        internal const string chartSpace = "http://schemas.microsoft.com/office/drawing/2014/chartex/chartSpace";
        internal const string clear = "http://schemas.microsoft.com/office/drawing/2014/chartex/clear";
        /// <summary>
        /// clrMapOvr shares its local name with the clrMapOvr__ChartSpace id, whose value
        /// CT_ChartSpaceEx keeps in ClrMapOvr.
        /// </summary>
        internal const string clrMapOvr = "http://schemas.microsoft.com/office/drawing/2014/chartex/clrMapOvr";
        internal const string copyright = "http://schemas.microsoft.com/office/drawing/2014/chartex/copyright";
        internal const string copyrights = "http://schemas.microsoft.com/office/drawing/2014/chartex/copyrights";
        /// <summary>
        /// data is distinct from dataId, dataLabel and the other data-prefixed names; only an exact
        /// match on the whole URI selects it.
        /// </summary>
        internal const string data = "http://schemas.microsoft.com/office/drawing/2014/chartex/data";
        internal const string dataId = "http://schemas.microsoft.com/office/drawing/2014/chartex/dataId";
        internal const string dataLabel = "http://schemas.microsoft.com/office/drawing/2014/chartex/dataLabel";
        internal const string dataLabelHidden = "http://schemas.microsoft.com/office/drawing/2014/chartex/dataLabelHidden";
        internal const string dataLabels = "http://schemas.microsoft.com/office/drawing/2014/chartex/dataLabels";
        internal const string dataPt = "http://schemas.microsoft.com/office/drawing/2014/chartex/dataPt";
        internal const string entityType = "http://schemas.microsoft.com/office/drawing/2014/chartex/entityType";
        internal const string evenFooter = "http://schemas.microsoft.com/office/drawing/2014/chartex/evenFooter";
        internal const string evenHeader = "http://schemas.microsoft.com/office/drawing/2014/chartex/evenHeader";
        /// <summary>
        /// ext and extLst are separate names; the ext__ChartSpace and ext__ChartData ids handled by
        /// the SetProperty methods use the ext local name.
        /// </summary>
        internal const string ext = "http://schemas.microsoft.com/office/drawing/2014/chartex/ext";
        /// <summary>
        /// externalData shares its local name with the externalData__ChartData id, whose value
        /// CT_ChartData stores as a CT_ExternalDataEx.
        /// </summary>
        internal const string externalData = "http://schemas.microsoft.com/office/drawing/2014/chartex/externalData";
        internal const string extLst = "http://schemas.microsoft.com/office/drawing/2014/chartex/extLst";
        internal const string extremeValue = "http://schemas.microsoft.com/office/drawing/2014/chartex/extremeValue";
        /// <summary>
        /// f is a single-letter local name; like the rest it is compared as a whole URI, so a
        /// shorter name can't match a longer one by prefix.
        /// </summary>
        internal const string f = "http://schemas.microsoft.com/office/drawing/2014/chartex/f";
        internal const string firstFooter = "http://schemas.microsoft.com/office/drawing/2014/chartex/firstFooter";
        internal const string firstHeader = "http://schemas.microsoft.com/office/drawing/2014/chartex/firstHeader";
        /// <summary>
        /// fmtOvr and fmtOvrs differ only by the trailing s, so one missing or extra character
        /// selects the other constant.
        /// </summary>
        internal const string fmtOvr = "http://schemas.microsoft.com/office/drawing/2014/chartex/fmtOvr";
        internal const string fmtOvrs = "http://schemas.microsoft.com/office/drawing/2014/chartex/fmtOvrs";
        /// <summary>
        /// The geo-prefixed names run from geoCache to geoPolygons; several differ only by a
        /// trailing s or a Result suffix, as with geoLocationQuery, geoLocationQueryResult and
        /// geoLocationQueryResults, so each must be copied exactly.
        /// </summary>
        internal const string geoCache = "http://schemas.microsoft.com/office/drawing/2014/chartex/geoCache";
        internal const string geoChildEntities = "http://schemas.microsoft.com/office/drawing/2014/chartex/geoChildEntities";
        internal const string geoChildEntitiesQuery = "http://schemas.microsoft.com/office/drawing/2014/chartex/geoChildEntitiesQuery";
        internal const string geoChildEntitiesQueryResult = "http://schemas.microsoft.com/office/drawing/2014/chartex/geoChildEntitiesQueryResult";
        internal const string geoChildEntitiesQueryResults = "http://schemas.microsoft.com/office/drawing/2014/chartex/geoChildEntitiesQueryResults";
        internal const string geoChildTypes = "http://schemas.microsoft.com/office/drawing/2014/chartex/geoChildTypes";
        internal const string geoData = "http://schemas.microsoft.com/office/drawing/2014/chartex/geoData";
        internal const string geoDataEntityQuery = "http://schemas.microsoft.com/office/drawing/2014/chartex/geoDataEntityQuery";
        internal const string geoDataEntityQueryResult = "http://schemas.microsoft.com/office/drawing/2014/chartex/geoDataEntityQueryResult";
        internal const string geoDataEntityQueryResults = "http://schemas.microsoft.com/office/drawing/2014/chartex/geoDataEntityQueryResults";
        internal const string geoDataPointQuery = "http://schemas.microsoft.com/office/drawing/2014/chartex/geoDataPointQuery";
        internal const string geoDataPointToEntityQuery = "http://schemas.microsoft.com/office/drawing/2014/chartex/geoDataPointToEntityQuery";
        internal const string geoDataPointToEntityQueryResult = "http://schemas.microsoft.com/office/drawing/2014/chartex/geoDataPointToEntityQueryResult";
        internal const string geoDataPointToEntityQueryResults = "http://schemas.microsoft.com/office/drawing/2014/chartex/geoDataPointToEntityQueryResults";
        internal const string geography = "http://schemas.microsoft.com/office/drawing/2014/chartex/geography";
        internal const string geoHierarchyEntity = "http://schemas.microsoft.com/office/drawing/2014/chartex/geoHierarchyEntity";
        internal const string geoLocation = "http://schemas.microsoft.com/office/drawing/2014/chartex/geoLocation";
        internal const string geoLocationQuery = "http://schemas.microsoft.com/office/drawing/2014/chartex/geoLocationQuery";
        internal const string geoLocationQueryResult = "http://schemas.microsoft.com/office/drawing/2014/chartex/geoLocationQueryResult";
        internal const string geoLocationQueryResults = "http://schemas.microsoft.com/office/drawing/2014/chartex/geoLocationQueryResults";
        internal const string geoLocations = "http://schemas.microsoft.com/office/drawing/2014/chartex/geoLocations";
        internal const string geoPolygon = "http://schemas.microsoft.com/office/drawing/2014/chartex/geoPolygon";
        internal const string geoPolygons = "http://schemas.microsoft.com/office/drawing/2014/chartex/geoPolygons";
        /// <summary>
        /// headerFooter, evenFooter, evenHeader, firstFooter, firstHeader, oddFooter and oddHeader
        /// are seven separate names.
        /// </summary>
        internal const string headerFooter = "http://schemas.microsoft.com/office/drawing/2014/chartex/headerFooter";
        /// <summary>
        /// idx also exists as an unqualified attribute in ChartExAttributes; this one is the
        /// namespace-qualified element form, and the two strings never compare equal.
        /// </summary>
        internal const string idx = "http://schemas.microsoft.com/office/drawing/2014/chartex/idx";
        internal const string layoutPr = "http://schemas.microsoft.com/office/drawing/2014/chartex/layoutPr";
        internal const string legend = "http://schemas.microsoft.com/office/drawing/2014/chartex/legend";
        internal const string lvl = "http://schemas.microsoft.com/office/drawing/2014/chartex/lvl";
        internal const string majorGridlines = "http://schemas.microsoft.com/office/drawing/2014/chartex/majorGridlines";
        internal const string majorTickMarks = "http://schemas.microsoft.com/office/drawing/2014/chartex/majorTickMarks";
        /// <summary>
        /// max, mid and min differ from maxColor, midColor and minColor; under equality the short
        /// forms don't match the longer URIs.
        /// </summary>
        internal const string max = "http://schemas.microsoft.com/office/drawing/2014/chartex/max";
        internal const string maxColor = "http://schemas.microsoft.com/office/drawing/2014/chartex/maxColor";
        internal const string mid = "http://schemas.microsoft.com/office/drawing/2014/chartex/mid";
        internal const string midColor = "http://schemas.microsoft.com/office/drawing/2014/chartex/midColor";
        internal const string min = "http://schemas.microsoft.com/office/drawing/2014/chartex/min";
        internal const string minColor = "http://schemas.microsoft.com/office/drawing/2014/chartex/minColor";
        internal const string minorGridlines = "http://schemas.microsoft.com/office/drawing/2014/chartex/minorGridlines";
        internal const string minorTickMarks = "http://schemas.microsoft.com/office/drawing/2014/chartex/minorTickMarks";
        /// <summary>
        /// number sits before nf, breaking the alphabetical order; moving lines changes nothing,
        /// since each constant is used by name.
        /// </summary>
        internal const string number = "http://schemas.microsoft.com/office/drawing/2014/chartex/number";
        internal const string nf = "http://schemas.microsoft.com/office/drawing/2014/chartex/nf";
        internal const string numDim = "http://schemas.microsoft.com/office/drawing/2014/chartex/numDim";
        internal const string numFmt = "http://schemas.microsoft.com/office/drawing/2014/chartex/numFmt";
        internal const string oddFooter = "http://schemas.microsoft.com/office/drawing/2014/chartex/oddFooter";
        internal const string oddHeader = "http://schemas.microsoft.com/office/drawing/2014/chartex/oddHeader";
        internal const string pageMargins = "http://schemas.microsoft.com/office/drawing/2014/chartex/pageMargins";
        /// <summary>
        /// pageSetup shares its local name with the CT_PageSetup class, and printSettings shares
        /// its local name with the printSettings__ChartSpace id set in CT_ChartSpaceEx.
        /// </summary>
        internal const string pageSetup = "http://schemas.microsoft.com/office/drawing/2014/chartex/pageSetup";
        internal const string parentLabelLayout = "http://schemas.microsoft.com/office/drawing/2014/chartex/parentLabelLayout";
        internal const string percent = "http://schemas.microsoft.com/office/drawing/2014/chartex/percent";
        internal const string plotArea = "http://schemas.microsoft.com/office/drawing/2014/chartex/plotArea";
        internal const string plotAreaRegion = "http://schemas.microsoft.com/office/drawing/2014/chartex/plotAreaRegion";
        internal const string plotSurface = "http://schemas.microsoft.com/office/drawing/2014/chartex/plotSurface";
        internal const string printSettings = "http://schemas.microsoft.com/office/drawing/2014/chartex/printSettings";
        internal const string pt = "http://schemas.microsoft.com/office/drawing/2014/chartex/pt";
        internal const string regionLabelLayout = "http://schemas.microsoft.com/office/drawing/2014/chartex/regionLabelLayout";
        internal const string rich = "http://schemas.microsoft.com/office/drawing/2014/chartex/rich";
        internal const string separator = "http://schemas.microsoft.com/office/drawing/2014/chartex/separator";
        internal const string series = "http://schemas.microsoft.com/office/drawing/2014/chartex/series";
        /// <summary>
        /// spPr and txPr share local names with the spPr__ChartSpace and txPr__ChartSpace ids
        /// handled in CT_ChartSpaceEx.SetProperty.
        /// </summary>
        internal const string spPr = "http://schemas.microsoft.com/office/drawing/2014/chartex/spPr";
        internal const string statistics = "http://schemas.microsoft.com/office/drawing/2014/chartex/statistics";
        internal const string strDim = "http://schemas.microsoft.com/office/drawing/2014/chartex/strDim";
        internal const string subtotals = "http://schemas.microsoft.com/office/drawing/2014/chartex/subtotals";
        internal const string tickLabels = "http://schemas.microsoft.com/office/drawing/2014/chartex/tickLabels";
        internal const string title = "http://schemas.microsoft.com/office/drawing/2014/chartex/title";
        /// <summary>
        /// tx, txData and txPr are three separate names despite the shared prefix.
        /// </summary>
        internal const string tx = "http://schemas.microsoft.com/office/drawing/2014/chartex/tx";
        internal const string txData = "http://schemas.microsoft.com/office/drawing/2014/chartex/txData";
        internal const string txPr = "http://schemas.microsoft.com/office/drawing/2014/chartex/txPr";
        internal const string units = "http://schemas.microsoft.com/office/drawing/2014/chartex/units";
        internal const string unitsLabel = "http://schemas.microsoft.com/office/drawing/2014/chartex/unitsLabel";
        /// <summary>
        /// valScaling comes before v, another break in alphabetical order.
        /// </summary>
        internal const string valScaling = "http://schemas.microsoft.com/office/drawing/2014/chartex/valScaling";
        internal const string v = "http://schemas.microsoft.com/office/drawing/2014/chartex/v";
        internal const string valueColorPositions = "http://schemas.microsoft.com/office/drawing/2014/chartex/valueColorPositions";
        internal const string valueColors = "http://schemas.microsoft.com/office/drawing/2014/chartex/valueColors";
        /// <summary>
        /// visibility is the last entry; a new name can go anywhere in the class, and keeping the
        /// Namespace-plus-slash form matches every other entry.
        /// </summary>
        internal const string visibility = "http://schemas.microsoft.com/office/drawing/2014/chartex/visibility";
    }
}
