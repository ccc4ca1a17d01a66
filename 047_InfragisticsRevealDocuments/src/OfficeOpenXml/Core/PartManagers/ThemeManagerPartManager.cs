/*
 * Describes the theme manager part at /theme/theme/themeManager.xml. It supplies the content type,
 * a name for Excel and Word only, and the officeDocument relationship type, which marks the
 * package's main part, chosen by conformance class. Loading and saving come from
 * XmlPartManagerBase or subclasses.
 */
namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers
{
    internal abstract class ThemeManagerPartManager : XmlPartManagerBase
    {
        protected ThemeManagerPartManager()
        {
        }

        public const string ContentTypeValue = "application/vnd.openxmlformats-officedocument.themeManager+xml";
        public const string DefaultPartName = "/theme/theme/themeManager.xml";
        public const string RelationshipTypeValueTransitional = "http://schemas.openxmlformats.org/officeDocument/2006/relationships/officeDocument";
        public const string RelationshipTypeValueStrict = "http://purl.oclc.org/ooxml/officeDocument/relationships/officeDocument";
   
        #region PartManagerBase implementation

        public sealed override string ContentType
        {
            get
            {
                return ContentTypeValue;
            }
        }

        /// <summary>
        /// Only Excel and Word have a name. PowerPoint and any other value fall out of the switch
        /// to null.
        /// </summary>
        public sealed override string GetPartName(OfficeApplication application)
        {
            switch (application)
            {
                case OfficeApplication.Excel:
                case OfficeApplication.Word:
                    return DefaultPartName;
            }

            return null;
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
                    // Any conformance value other than the two named cases falls back to the
                    // transitional URI.
                    return RelationshipTypeValueTransitional;
            }
        }

        /// <summary>
        /// Unlike the other overrides here this one is not sealed, so subclasses may change it.
        /// Here it returns false, in line with the single fixed name.
        /// </summary>
        public override bool IsNumbered
        {
            get
            {
                return false;
            }
        }

        #endregion // PartManagerBase implementation
    }
}
