/*
 * Describes chartsheet parts for derived part managers: their content type, base part name under
 * the chartsheets folder, the relationship type for each conformance class, and whether they are
 * numbered. All overrides are sealed, so subclasses cannot change these values, and a part name is
 * only returned for Excel.
 */
namespace Infragistics.Reveal.Documents.OfficeOpenXml.Excel.PartManagers
{
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

    /// <summary>
    /// Base class for chartsheet part managers.
    /// </summary>
    abstract class ChartsheetPartManager : XmlPartManagerBase
    {
        #region Constants
        /// <summary>
        /// Base name for chartsheet parts, numbered because IsNumbered is true.
        /// </summary>
        public const string BasePartName = "/xl/chartsheets/sheet.xml";
        /// <summary>
        /// Content type returned by ContentType.
        /// </summary>
        public const string ContentTypeValue = "application/vnd.openxmlformats-officedocument.spreadsheetml.chartsheet+xml";
        /// <summary>
        /// Transitional and strict relationship types, chosen by GetRelationshipType.
        /// </summary>
        public const string RelationshipTypeValueTransitional =
            "http://schemas.openxmlformats.org/officeDocument/2006/relationships/chartsheet";
        public const string RelationshipTypeValueStrict =
            "http://purl.oclc.org/ooxml/officeDocument/relationships/chartsheet";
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
        #endregion GetPartName

        #region GetRelationshipType
        /// <summary>
        /// Strict yields the strict type; transitional and any other value fall back to the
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
                // Numbered, like the chart parts.
                return true;
            }
        }
        #endregion //IsNumbered
        
        #endregion // Base class overrides
    }
}
