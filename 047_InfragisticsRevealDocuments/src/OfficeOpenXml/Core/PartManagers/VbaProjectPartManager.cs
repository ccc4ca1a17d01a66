/*
 * Describes the VBA project part. It is one binary part per document, at /xl/vbaProject.bin or
 * /word/vbaProject.bin, with a single relationship type. The class derives straight from
 * PartManagerBase and is abstract, so Load and Save are left to subclasses.
 */
namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers
{
    internal abstract class VbaProjectPartManager : PartManagerBase
    {
        protected VbaProjectPartManager()
        {
        }

        public const string ContentTypeValue = "application/vnd.ms-office.vbaProject";
        public const string DefaultPartNameInExcel = "/xl/vbaProject.bin";
        public const string DefaultPartNameInWord = "/word/vbaProject.bin";

        public const string RelationshipTypeValueTransitional = "http://schemas.microsoft.com/office/2006/relationships/vbaProject";

        #region PartManagerBase implementation

        public sealed override string ContentType
        {
            get
            {
                return ContentTypeValue;
            }
        }

        /// <summary>
        /// PowerPoint and any other application value get null.
        /// </summary>
        public sealed override string GetPartName(OfficeApplication application)
        {
            switch (application)
            {
                case OfficeApplication.Excel:
                    return DefaultPartNameInExcel;
                case OfficeApplication.Word:
                    return DefaultPartNameInWord;
                default:
                    return null;
            }
        }

        public sealed override string GetRelationshipType(ST_ConformanceClass conformance)
        {
            // There is only one relationship URI, so strict and unknown values also return the
            // transitional one.
            switch (conformance)
            {
                case ST_ConformanceClass.transitional:
                    return RelationshipTypeValueTransitional;
                case ST_ConformanceClass.strict:
                default:
                    return RelationshipTypeValueTransitional;
            }
        }

        /// <summary>
        /// False, because each document has just the one fixed name.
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
