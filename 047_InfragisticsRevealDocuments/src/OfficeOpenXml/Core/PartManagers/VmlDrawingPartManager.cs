/*
 * Describes VML drawing parts in Excel and Word documents and in Word theme manager packages, with
 * a constructor flag selecting which path set applies. It swaps the base class's XML reader for an
 * SgmlReader over the part stream, so these parts are parsed as SGML-style markup. The content
 * type, single relationship type and numbering are fixed.
 */
using System.IO;
using System.Xml;
using Infragistics.Reveal.Documents.Core.Sgml;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers
{
    internal abstract class VmlDrawingPartManager : XmlPartManagerBase
    {
        protected VmlDrawingPartManager(bool isForThemeManager)
        {
            _isForThemeManager = isForThemeManager;
        }

        /// <summary>
        /// Fixed at construction. It chooses the theme-manager path over the document paths.
        /// </summary>
        private readonly bool _isForThemeManager;
        public const string ContentTypeValue = "application/vnd.openxmlformats-officedocument.vmlDrawing";
        public const string BasePartNameInExcelDocument = "/xl/drawings/vmlDrawing.vml";
        public const string BasePartNameInWordDocument = "/word/drawings/vmlDrawing.vml";
        public const string BasePartNameInWordThemeManager = "/theme/drawings/vmlDrawing.vml";

        public const string RelationshipTypeValue = "http://schemas.openxmlformats.org/officeDocument/2006/relationships/vmlDrawing";
        
        #region PartManagerBase implementation

        public sealed override string ContentType
        {
            get
            {
                return ContentTypeValue;
            }
        }

        /// <summary>
        /// The override is sealed, so every VML subclass reads its part through the SgmlReader
        /// wrapped around a StreamReader on PartStream.
        /// </summary>
        protected sealed override XmlReader CreateXmlReader()
        {
            return new SgmlReader { InputStream = new StreamReader(this.PartStream) };
        }

        /// <summary>
        /// Theme-manager mode names only Word, /theme/drawings/vmlDrawing.vml, and Excel gets null
        /// there. Document mode names Excel and Word. PowerPoint gets null in both modes.
        /// </summary>
        public sealed override string GetPartName(OfficeApplication application)
        {
            if (_isForThemeManager == true)
            {
                switch (application)
                {
                    case OfficeApplication.Word:
                        return BasePartNameInWordThemeManager;
                    default:
                        return null;
                }
            }
            else 
            {
                switch (application)
                {
                    case OfficeApplication.Excel:
                        return BasePartNameInExcelDocument;
                    case OfficeApplication.Word:
                        return BasePartNameInWordDocument;
                    default:
                        return null;
                }
            }
        }

        /// <summary>
        /// One URI is used for every conformance class, strict included.
        /// </summary>
        public sealed override string GetRelationshipType(ST_ConformanceClass conformance)
        {
            switch (conformance)
            {
                case ST_ConformanceClass.transitional:
                case ST_ConformanceClass.strict:
                default:
                    return RelationshipTypeValue;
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
    }
}
