/*
 * Describes chart user shape parts for derived part managers: their content type, base part name,
 * relationship type for each conformance class, and whether they are numbered. Unlike the other
 * managers in this folder, it derives from PartManagerBase rather than XmlPartManagerBase. Its
 * overrides are sealed and give a part name only for Excel.
 */
namespace Infragistics.Reveal.Documents.OfficeOpenXml.Excel.PartManagers
{
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

    /// <summary>
    /// Part Managers for ChartUserShapePartManager derived classes.
    /// </summary>
    abstract class ChartUserShapePartManager : PartManagerBase
    {
        #region Constants

        /// <summary>
        /// The base part name sits in the drawings folder, not the charts folder.
        /// </summary>
        public const string BasePartName = "/xl/drawings/drawing.xml";
        /// <summary>
        /// Content type returned by ContentType.
        /// </summary>
        public const string ContentTypeValue = "application/vnd.openxmlformats-officedocument.drawingml.chartshapes+xml";
        /// <summary>
        /// Transitional and strict relationship types, selected by GetRelationshipType.
        /// </summary>
        public const string RelationshipTypeValueTransitional =
            "http://schemas.openxmlformats.org/officeDocument/2006/relationships/chartUserShapes";
        public const string RelationshipTypeValueStrict =
            "http://purl.oclc.org/ooxml/officeDocument/relationships/chartUserShapes";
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
        /// Returns BasePartName for Excel and null for any other application.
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
        #endregion GetPartName

        #region GetRelationshipType
        /// <summary>
        /// Strict returns the strict type; transitional and any unlisted value return the
        /// transitional type.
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
                // Numbered, so part names are derived from BasePartName rather than used as they
                // stand.
                return true;
            }
        }
        #endregion // IsNumbered
        #endregion // Base class overrides
    }
}
