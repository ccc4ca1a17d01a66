/*
 * Describes theme parts. They appear either inside an Excel or Word document or inside a theme
 * manager package, and a constructor flag picks which set of base names GetPartName returns. The
 * content type, relationship types and numbering are fixed. Load marks on the document manager
 * that a theme part has been loaded, then delegates to the XML loading in the base class.
 */
using Infragistics.Reveal.Documents.Core;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers
{
    internal abstract class ThemePartManager : XmlPartManagerBase
    {
        protected ThemePartManager(bool isForThemeManager)
        {
            _isForThemeManager = isForThemeManager;
        }

        /// <summary>
        /// Fixed at construction. It chooses between the document paths and the theme-manager path.
        /// </summary>
        private readonly bool _isForThemeManager;

        public const string ContentTypeValue = "application/vnd.openxmlformats-officedocument.theme+xml";
        public const string BasePartNameInExcelDocument = "/xl/theme/theme.xml";
        public const string BasePartNameInWordDocument = "/word/theme/theme.xml";
        public const string BasePartNameInWordThemeManager = "/theme/theme/theme.xml";

        public const string RelationshipTypeValueTransitional = "http://schemas.openxmlformats.org/officeDocument/2006/relationships/theme";
        public const string RelationshipTypeValueStrict = "http://purl.oclc.org/ooxml/officeDocument/relationships/theme";
        
        #region PartManagerBase implementation

        public sealed override string ContentType
        {
            get
            {
                return ContentTypeValue;
            }
        }

        /// <summary>
        /// With the flag set, Excel and Word both give /theme/theme/theme.xml. Without it, Excel
        /// gives /xl/theme/theme.xml and Word gives /word/theme/theme.xml. PowerPoint gets null in
        /// both modes.
        /// </summary>
        public sealed override string GetPartName(OfficeApplication application)
        {
            if (this._isForThemeManager == true)
            {
                switch (application)
                {
                    case OfficeApplication.Excel:
                        return BasePartNameInWordThemeManager;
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

        public sealed override string GetRelationshipType(ST_ConformanceClass conformance)
        {
            switch (conformance)
            {
                case ST_ConformanceClass.transitional:
                    return RelationshipTypeValueTransitional;
                case ST_ConformanceClass.strict:
                    return RelationshipTypeValueStrict;
                // Any value other than transitional or strict falls back to the transitional URI.
                default:
                    return RelationshipTypeValueTransitional;
            }
        }

        /// <summary>
        /// True, as for the image and VML drawing managers.
        /// </summary>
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
            // The flag is set before base.Load runs, so it is already true while the theme XML is
            // being loaded.
            DocumentManager.IsThemePartLoaded = true;
            return base.Load();
        }

        #endregion // IPartManager implementation
    }
}
