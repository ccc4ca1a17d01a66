/*
 * Describes the chart style part for derived part managers: its content type, its base part name
 * under the charts folder, the relationship type for each conformance class, and whether it is
 * numbered. The sealed overrides fix these values for subclasses, and only Excel receives a part
 * name.
 */
namespace Infragistics.Reveal.Documents.OfficeOpenXml.Excel.PartManagers
{
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

    /// <summary>
    /// Part Managers for ChartStylePartManagers derived classes.
    /// </summary>
    abstract class ChartStylePartManager : XmlPartManagerBase
    {
        #region Constants
        
        /// <summary>
        /// Base name for chart style parts, which are numbered because IsNumbered is true.
        /// </summary>
        public const string BasePartName = "/xl/charts/style.xml";

        /// <summary>
        /// Content type returned by ContentType.
        /// </summary>
        public const string ContentTypeValue = "application/vnd.ms-office.chartstyle+xml";

        /// <summary>
        /// The strict and transitional constants are the same string, so conformance has no effect
        /// on the relationship type.
        /// </summary>
        public const string RelationshipTypeValueTransitional =
            "http://schemas.microsoft.com/office/2011/relationships/chartStyle";
        public const string RelationshipTypeValueStrict =
            "http://schemas.microsoft.com/office/2011/relationships/chartStyle";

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
        /// Excel gets BasePartName; other applications get null.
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
        /// Every branch, including the fallback for unlisted values, returns the same relationship
        /// type, because the two constants are equal.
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
                // Numbered, like the chart and color style parts.
                return true;
            }
        }
        #endregion //IsNumbered
        
        #endregion // Base class overrides
    }
}
