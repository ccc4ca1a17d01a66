/*
 * Supplies the package layer with what it needs to name and link an XML control part: its content
 * type, a base part name for OfficeApplication.Excel only, a relationship type that differs
 * between transitional and strict packages, and numbering turned on. All members are sealed
 * overrides of PartManagerBase.
 */
namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers
{
    internal abstract class ActiveXPartManager : PartManagerBase
    {
        #region Constants

        public const string BasePartNameInExcel = "/xl/activeX.xml";
        public const string ContentTypeValue = "application/vnd.ms-office.activeX+xml";
        public const string RelationshipTypeValueTransitional = "http://schemas.openxmlformats.org/officeDocument/2006/relationships/control";
        /// <summary>
        /// Unlike the binary part's constants, the strict URI here differs from the transitional
        /// one, so GetRelationshipType returns different strings for the two conformance classes.
        /// </summary>
        public const string RelationshipTypeValueStrict = "http://purl.oclc.org/ooxml/officeDocument/relationships/control";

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
                    // Only OfficeApplication.Excel has a part name; any other application gets
                    // null.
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
                    // Conformance values other than the two named fall back to the transitional
                    // URI.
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
