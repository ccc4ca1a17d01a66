/*
 * Describes the extended chart part for derived part managers: its content type, its part name and
 * root folder, the relationship types for each conformance class, and whether it is numbered. The
 * overrides are sealed, so subclasses share these values, and only Excel gets a part name.
 */
namespace Infragistics.Reveal.Documents.OfficeOpenXml.Excel.PartManagers
{
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

    /// <summary>
    /// Part Managers for ChartEx Parts of an Office document.
    /// </summary>
    abstract class ChartExPartManager : XmlPartManagerBase
    {
        #region Constants
        
        /// <summary>
        /// Folder that BasePartName sits in.
        /// </summary>
        public const string BasePartRoot = "/xl/charts/";

        public const string BasePartName = "/xl/charts/chartEx.xml";

        /// <summary>
        /// Content type returned by ContentType.
        /// </summary>
        public const string ContentTypeValue = "application/vnd.ms-office.chartex+xml";

        /// <summary>
        /// The transitional and strict relationship types differ here, unlike the chart style and
        /// color style managers.
        /// </summary>
        public const string RelationshipTypeValueTransitional =
            "http://schemas.microsoft.com/office/2014/relationships/chartEx";
        public const string RelationshipTypeValueStrict =
            "http://purl.oclc.org/ooxml/office/2014/relationships/chartEx";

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
        /// Returns BasePartName for Excel and null for every other application.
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
        /// For example, strict conformance returns the strict chartEx type, while transitional or
        /// any other value returns the transitional one.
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
                // Numbered, like the other chart-related managers in this folder.
                return true;
            }
        }
        #endregion // IsNumbered
        #endregion // Base class overrides
    }
}
