/*
 * Holds the unqualified chartex attribute names as string constants, each named exactly after its
 * value, such as copies = "copies". Because they are const, they can serve as case labels, which
 * is how CT_PageSetup.Read matches attribute names in its switch; two constants with the same
 * value would stop any switch that uses both from compiling.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
    /// <summary>
    /// Entries are kept in alphabetical order, which keeps the list easy to scan; nothing depends
    /// on that order.
    /// </summary>
    internal class ChartExAttributes
    {
        internal const string address1 = "address1";
        internal const string adminDistrict1 = "adminDistrict1";
        internal const string adminDistrict2 = "adminDistrict2";
        internal const string align = "align";
        internal const string alignWithMargins = "alignWithMargins";
        internal const string attribution = "attribution";
        internal const string autoUpdate = "autoUpdate";
        /// <summary>
        /// Single-letter names hold exactly the same single letter as their value.
        /// </summary>
        internal const string b = "b";
        /// <summary>
        /// blackAndWhite, copies, draft, firstPageNumber, horizontalDpi, orientation, paperSize,
        /// useFirstPageNumber and verticalDpi are the nine names CT_PageSetup reads and writes.
        /// </summary>
        internal const string blackAndWhite = "blackAndWhite";
        internal const string categoryName = "categoryName";
        internal const string connectorLines = "connectorLines";
        internal const string copies = "copies";
        internal const string count = "count";
        internal const string countryRegion = "countryRegion";
        internal const string cultureLanguage = "cultureLanguage";
        internal const string cultureRegion = "cultureRegion";
        internal const string differentFirst = "differentFirst";
        internal const string differentOddEven = "differentOddEven";
        internal const string dir = "dir";
        internal const string draft = "draft";
        internal const string east = "east";
        internal const string entityId = "entityId";
        internal const string entityName = "entityName";
        internal const string entityType = "entityType";
        internal const string firstPageNumber = "firstPageNumber";
        internal const string footer = "footer";
        internal const string formatCode = "formatCode";
        internal const string formatIdx = "formatIdx";
        internal const string gapWidth = "gapWidth";
        internal const string header = "header";
        internal const string hidden = "hidden";
        internal const string horizontalDpi = "horizontalDpi";
        /// <summary>
        /// id and idx are separate names; XML attribute names are case- and spelling-sensitive, so
        /// each constant must match the file text exactly.
        /// </summary>
        internal const string id = "id";
        /// <summary>
        /// Some names here, such as idx, max, min, entityType and autoUpdate, share a local name
        /// with ChartExElements, but those constants are full namespace URIs, so the two sets never
        /// compare equal.
        /// </summary>
        internal const string idx = "idx";
        internal const string intervalClosed = "intervalClosed";
        internal const string isoCountryCode = "isoCountryCode";
        internal const string l = "l";
        internal const string latitude = "latitude";
        internal const string layoutId = "layoutId";
        internal const string locality = "locality";
        internal const string longitude = "longitude";
        internal const string majorUnit = "majorUnit";
        internal const string max = "max";
        internal const string meanLine = "meanLine";
        internal const string meanMarker = "meanMarker";
        internal const string min = "min";
        internal const string minorUnit = "minorUnit";
        internal const string name = "name";
        internal const string nonoutliers = "nonoutliers";
        internal const string north = "north";
        internal const string numPoints = "numPoints";
        internal const string orientation = "orientation";
        internal const string outliers = "outliers";
        internal const string overflow = "overflow";
        internal const string overlay = "overlay";
        /// <summary>
        /// ownerIdx differs from idx; a switch on the read name chooses by whole-string equality,
        /// not by suffix.
        /// </summary>
        internal const string ownerIdx = "ownerIdx";
        internal const string paperSize = "paperSize";
        internal const string pcaRings = "pcaRings";
        internal const string polygonId = "polygonId";
        internal const string pos = "pos";
        internal const string postalCode = "postalCode";
        internal const string projectionType = "projectionType";
        internal const string provider = "provider";
        internal const string ptCount = "ptCount";
        internal const string quartileMethod = "quartileMethod";
        internal const string r = "r";
        internal const string seriesName = "seriesName";
        internal const string sourceLinked = "sourceLinked";
        internal const string south = "south";
        internal const string t = "t";
        internal const string type = "type";
        internal const string underflow = "underflow";
        internal const string uniqueId = "uniqueId";
        internal const string unit = "unit";
        internal const string uri = "uri";
        internal const string useFirstPageNumber = "useFirstPageNumber";
        /// <summary>
        /// val and value are distinct strings and select different cases.
        /// </summary>
        internal const string val = "val";
        internal const string value = "value";
        internal const string verticalDpi = "verticalDpi";
        internal const string viewedRegionType = "viewedRegionType";
        internal const string west = "west";
    }
}
