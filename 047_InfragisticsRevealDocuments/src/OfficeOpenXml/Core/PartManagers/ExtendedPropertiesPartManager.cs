/*
 * Fixes how the extended-properties part is described: its content type, one part name shared by
 * every application, and a relationship type chosen by conformance class. All overrides are
 * sealed, and the class is abstract, so subclasses and XmlPartManagerBase supply the loading and
 * saving.
 */
namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers
{
    internal abstract class ExtendedPropertiesPartManager : XmlPartManagerBase
    {
        protected ExtendedPropertiesPartManager()
        {
        }

        public const string ContentTypeValue = "application/vnd.openxmlformats-officedocument.extended-properties+xml";
        public const string DefaultPartName = "/docProps/app.xml";

        private const string RelationshipTypeValueTransitional = "http://schemas.openxmlformats.org/officeDocument/2006/relationships/extended-properties";
        private const string RelationshipTypeValueStrict = "http://purl.oclc.org/ooxml/officeDocument/relationships/extendedProperties";

        #region PartManagerBase implementation

        public sealed override string ContentType
        {
            get
            {
                return ContentTypeValue;
            }
        }

        /// <summary>
        /// The application is ignored, so Excel, Word and PowerPoint all get /docProps/app.xml.
        /// </summary>
        public sealed override string GetPartName(OfficeApplication application)
        {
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
                // Any conformance value other than the two named cases falls back to the
                // transitional URI.
                default:
                    return RelationshipTypeValueTransitional;
            }
        }

        /// <summary>
        /// Returns false, which matches the single fixed part name.
        /// </summary>
        public sealed override bool IsNumbered
        {
            get
            {
                return false;
            }
        }

        #endregion // PartManagerBase implementation
    }
}
