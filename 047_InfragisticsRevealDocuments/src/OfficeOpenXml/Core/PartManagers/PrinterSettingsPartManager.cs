/*
 * Carries printer settings parts as opaque bytes. Load reads the whole part stream into a
 * BinaryData, and Save writes a BinaryData's buffer back unchanged. The overrides supply an
 * Excel-only part name, a relationship type chosen by conformance class, and numbering.
 * ContentType is left to subclasses, which can pick from the two content-type constants.
 */
using Infragistics.Reveal.Documents.Core;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers
{
    internal abstract class PrinterSettingsPartManager : XmlPartManagerBase
    {
        protected PrinterSettingsPartManager()
        {
        }

        /// <summary>
        /// The content type differs between spreadsheet and word-processing documents, so both
        /// values are exposed as public constants.
        /// </summary>
        public const string ContentTypeValueInExcel = "application/vnd.openxmlformats-officedocument.spreadsheetml.printerSettings";
        public const string ContentTypeValueInWord = "application/vnd.openxmlformats-officedocument.wordprocessingml.printerSettings";
        private const string BasePartName = "/printerSettings/printerSettings.bin";

        private const string RelationshipTypeValueTransitional = "http://schemas.openxmlformats.org/officeDocument/2006/relationships/printerSettings";
        private const string RelationshipTypeValueStrict = "http://purl.oclc.org/ooxml/officeDocument/relationships/printerSettings";

        #region PartManagerBase implementation

        /// <summary>
        /// Only Excel gets a name, /xl/printerSettings/printerSettings.bin. Word, PowerPoint and
        /// any other value get null.
        /// </summary>
        public sealed override string GetPartName(OfficeApplication application)
        {
            switch (application)
            {
                case OfficeApplication.Excel:
                    return "/xl/printerSettings/printerSettings.bin";
                default:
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
                // Any value other than the two named cases falls back to the transitional URI.
                default:
                    return RelationshipTypeValueTransitional;
            }
        }

        public sealed override bool IsNumbered
        {
            get
            {
                return true;
            }
        }

        #endregion // PartManagerBase implementation

        #region IPartManager implementation

        public override WorkItem<object> Load()
        {
            // Reads the entire part stream into one array, so memory use grows with the part's
            // size.
            return WorkItem.FromResult((object)new BinaryData(PartStream.StreamToArray()));
        }

        public override WorkItem Save(object context)
        {
            // A context that is not BinaryData, including null, leaves the stream untouched.
            var data = context as BinaryData;

            if (data == null)
            {
                return null;
            }

            // The whole buffer is written from offset 0 in a single call, and the method then
            // returns null.
            this.PartStream.Write(data.Buffer, 0, data.Buffer.Length);
            return null;
        }

        /// <summary>
        /// Throws if reached. Save above writes the bytes directly.
        /// </summary>
        protected override WorkItem SaveCore(object context)
        {
            throw new System.InvalidOperationException();
        }

        #endregion // IPartManager implementation
    }
}
