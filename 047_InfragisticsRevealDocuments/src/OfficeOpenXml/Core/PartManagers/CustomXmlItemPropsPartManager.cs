/*
 * Describes the properties part that goes with a custom XML item: its content type, a base part
 * name under /customXml for OfficeApplication.Excel only, a relationship type per conformance
 * class, and numbering turned on. Its members follow the same pattern as CustomXmlItemPartManager
 * and differ only in the constant values they return.
 */
namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers
{
    internal abstract class CustomXmlItemPropsPartManager : PartManagerBase
    {
        #region Constants

        public const string BasePartNameInExcel = "/customXml/itemProps.xml";
        public const string ContentTypeValue = "application/vnd.openxmlformats-officedocument.customXmlProperties+xml";
        public const string RelationshipTypeValueTransitional = "http://schemas.openxmlformats.org/officeDocument/2006/relationships/customXmlProps";
        /// <summary>
        /// Strict and transitional packages get different relationship type URIs from these two
        /// constants.
        /// </summary>
        public const string RelationshipTypeValueStrict = "http://purl.oclc.org/ooxml/officeDocument/relationships/customXmlProps";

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
                    // Null for every application except OfficeApplication.Excel.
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
                    // Unknown conformance values are treated as transitional.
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
