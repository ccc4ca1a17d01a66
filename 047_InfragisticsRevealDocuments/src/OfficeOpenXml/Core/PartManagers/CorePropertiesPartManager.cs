/*
 * Describes the core properties part: one fixed name, /docProps/core.xml, for every application,
 * the core-properties content type and relationship type, and IsNumbered false.
 */
namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers
{
    internal abstract class CorePropertiesPartManager : XmlPartManagerBase
    {
        #region Constants

        public const string ContentTypeValue = "application/vnd.openxmlformats-package.core-properties+xml";
        public const string DefaultPartName = "/docProps/core.xml";
        private const string RelationshipTypeValueTransitional = "http://schemas.openxmlformats.org/package/2006/relationships/metadata/core-properties";
        /// <summary>
        /// Same URI as the transitional constant, so both conformance classes yield the same
        /// relationship type; both relationship constants are private, unlike the public content
        /// type and part name.
        /// </summary>
        private const string RelationshipTypeValueStrict = "http://schemas.openxmlformats.org/package/2006/relationships/metadata/core-properties";

        #endregion

        #region PartManagerBase overrides

        public sealed override string ContentType
        {
            get { return ContentTypeValue; }
        }

        public sealed override string GetPartName(OfficeApplication application)
        {
            // The application argument is ignored.
            return DefaultPartName;
        }

        public sealed override string GetRelationshipType(ST_ConformanceClass conformance)
        {
            switch (conformance)
            {
                case ST_ConformanceClass.transitional:
                    return RelationshipTypeValueTransitional;

                case ST_ConformanceClass.strict:
                    return RelationshipTypeValueStrict;

                default:
                    // Unrecognized conformance values also get the transitional URI.
                    return RelationshipTypeValueTransitional;
            }
        }

        public sealed override bool IsNumbered
        {
            get { return false; }
        }

        #endregion
    }
}
