/*
 * Supplies the package layer with what it needs to name and link a binary control part: a fixed
 * content type, a base part name for OfficeApplication.Excel only, a relationship type per
 * conformance class, and numbering turned on. All four members are sealed, so subclasses cannot
 * change them.
 */
namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers
{
    internal abstract class ActiveXBinaryPartManager : PartManagerBase
    {
        #region Constants

        public const string BasePartNameInExcel = "/xl/activeX.bin";
        public const string ContentTypeValue = "application/vnd.ms-office.activeX";
        public const string RelationshipTypeValueTransitional = "http://schemas.microsoft.com/office/2006/relationships/activeXControlBinary";
        /// <summary>
        /// Holds the same URI as the transitional constant, so strict and transitional packages get
        /// an identical relationship type.
        /// </summary>
        public const string RelationshipTypeValueStrict = "http://schemas.microsoft.com/office/2006/relationships/activeXControlBinary";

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
                    // Any application other than OfficeApplication.Excel gets null, so no part
                    // name is defined for it.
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
                    // Any other conformance value falls back to the transitional URI.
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
