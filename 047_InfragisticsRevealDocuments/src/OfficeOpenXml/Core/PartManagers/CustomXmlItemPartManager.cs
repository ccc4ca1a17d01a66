/*
 * Describes a custom XML item part: plain application/xml content, a base part name under
 * /customXml for OfficeApplication.Excel only, a relationship type chosen by conformance class,
 * and numbering turned on. It derives from PartManagerBase directly rather than from
 * XmlPartManagerBase.
 */
namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers
{
    internal abstract class CustomXmlItemPartManager : PartManagerBase
    {
        #region Constants

        public const string BasePartNameInExcel = "/customXml/item.xml";
        public const string ContentTypeValue = "application/xml";
        public const string RelationshipTypeValueTransitional = "http://schemas.openxmlformats.org/officeDocument/2006/relationships/customXml";
        /// <summary>
        /// The strict URI differs from the transitional one, so the relationship type written
        /// depends on the package's conformance.
        /// </summary>
        public const string RelationshipTypeValueStrict = "http://purl.oclc.org/ooxml/officeDocument/relationships/customXml";

        #endregion

        #region PartManagerBase overrides

        public sealed override string ContentType
        {
            get { return ContentTypeValue; }
        }

        public sealed override string GetPartName(OfficeApplication application)
        {
            switch (application)
            {
                case OfficeApplication.Excel:
                    return BasePartNameInExcel;
                default:
                    // Applications other than OfficeApplication.Excel get null, so no part name is
                    // available for them.
                    return null;
            }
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
                    // Other conformance values fall back to transitional.
                    return RelationshipTypeValueTransitional;
            }
        }

        public sealed override bool IsNumbered
        {
            get { return true; }
        }

        #endregion
    }
}
