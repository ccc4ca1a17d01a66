/*
 * Describes the DrawingML chart part for derived part managers: its content type, its base name
 * and root under the charts folder, the relationship type for each conformance class, and whether
 * it is numbered. The overrides are sealed, so every subclass reports the same values, and a part
 * name is only given for Excel.
 */
namespace Infragistics.Reveal.Documents.OfficeOpenXml.Excel.PartManagers
{
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

    /// <summary>
    /// Part Managers for ChartPartManager derived classes.
    /// </summary>
    abstract class ChartPartManager : XmlPartManagerBase
    {
        #region Constants
        
        /// <summary>
        /// Folder that contains BasePartName.
        /// </summary>
        public const string BasePartRoot = "/xl/charts/";

        public const string BasePartName = "/xl/charts/chart.xml";

        /// <summary>
        /// DrawingML chart content type returned by ContentType.
        /// </summary>
        public const string ContentTypeValue = "application/vnd.openxmlformats-officedocument.drawingml.chart+xml";

        /// <summary>
        /// Relationship types for the two conformance classes; GetRelationshipType picks one.
        /// </summary>
        public const string RelationshipTypeValueTransitional =
            "http://schemas.openxmlformats.org/officeDocument/2006/relationships/chart";
        public const string RelationshipTypeValueStrict =
            "http://purl.oclc.org/ooxml/officeDocument/relationships/chart";

        #endregion // Constants

        #region Base class overrides

        #region ContentType

        /// <summary>
        /// Gets the the content type for this part.
        /// </summary>
        public sealed override string ContentType
        {
            get { return ContentTypeValue; }
        }
        #endregion // ContentType

        #region GetPartName
        /// <summary>
        /// Excel gets BasePartName; any other application gets null.
        /// </summary>
        public sealed override string GetPartName(OfficeApplication application)
        {
            switch (application)
            {
                case OfficeApplication.Excel:
                    return BasePartName;
            }

            return null;
        }
        #endregion // GetPartName

        #region GetRelationshipType
        /// <summary>
        /// Strict gives the strict type; transitional and unlisted values give the transitional
        /// type, so an unexpected value never yields null.
        /// </summary>
        public sealed override string GetRelationshipType(ST_ConformanceClass conformance)
        {
            switch (conformance)
            {
                case ST_ConformanceClass.transitional: return RelationshipTypeValueTransitional;
                case ST_ConformanceClass.strict: return RelationshipTypeValueStrict;
            }

            return RelationshipTypeValueTransitional;
        }
        #endregion // GetRelationshipType

        #region IsNumbered

        /// <summary>
        /// Gets the a value indicating whether a numeric suffix will be appended to <see cref="BasePartName"/> to create a unique part name.
        /// </summary>
        public sealed override bool IsNumbered
        {
            get
            {
                // Numbered, matching the other chart-related managers here.
                return true;
            }
        }
        #endregion // IsNumbered
        #endregion // Base class overrides
    }
}
