/*
 * Shared base for the image part managers. A subclass provides a content type, base names for
 * Excel, PowerPoint and Word, and an ImageFormat, and this class turns them into the
 * PartManagerBase answers. Loading wraps the part stream in an ImageData tagged with the
 * subclass's format, and saving asks an ImageData to write itself to the part stream. The
 * relationship type is the same for every image format and is also offered through a static method
 * that needs no instance.
 */
using System.Diagnostics.CodeAnalysis;
using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Imaging;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers
{
    internal abstract class ImagePartManagerBase : PartManagerBase
    {
        protected ImagePartManagerBase()
        {
        }

        private const string RelationshipTypeValueTransitional = "http://schemas.openxmlformats.org/officeDocument/2006/relationships/image";
        private const string RelationshipTypeValueStrict = "http://purl.oclc.org/ooxml/officeDocument/relationships/image";

        public abstract string BaseExcelPartName { get; }
        public abstract string BasePowerPointPartName { get; }
        public abstract string BaseWordPartName { get; }

        public abstract ImageFormat GetFormat(string partFileName);

        #region PartManagerBase implementation

        /// <summary>
        /// Maps the application onto the subclass's base name, and any other value returns null.
        /// For example, PowerPoint with PngPartManager gives /ppt/media/image.png.
        /// </summary>
        public sealed override string GetPartName(OfficeApplication application)
        {
            switch (application)
            {
                case OfficeApplication.Excel:
                    return BaseExcelPartName;
                case OfficeApplication.Word:
                    return BaseWordPartName;
                case OfficeApplication.PowerPoint:
                    return BasePowerPointPartName;
                default:
                    return null;
            }
        }

        public sealed override string GetRelationshipType(ST_ConformanceClass conformance)
        {
            return GetImageRelationshipType(conformance);
        }

        public sealed override bool IsNumbered
        {
            get
            {
                return true;
            }
        }

        /// <summary>
        /// The active part's URI text is passed to GetFormat, and PartStream itself is handed to
        /// the new ImageData together with that format.
        /// </summary>
        public sealed override WorkItem<object> Load()
        {
            var imageFormat = GetFormat(DocumentManager.ActivePart.Uri.ToString());
            return WorkItem.FromResult((object)new ImageData(imageFormat, PartStream));
        }

        /// <summary>
        /// Returns false where the base class default is true, so extensions are not used to tell
        /// numbered image part names apart.
        /// </summary>
        public sealed override bool NumberedPartsConsiderExtensionWhenDeterminingUniqueness
        {
            get
            {
                return false;
            }
        }

        [SuppressMessage("Microsoft.Design", "CA1062:Validate arguments of public methods", MessageId = "1", Justification = "The argument is nullchecked.")]
        public sealed override WorkItem Save(object context)
        {
            var data = context as ImageData;

            if (data != null)
            {
                data.Save(PartStream);
            }

            return null;
        }

        #endregion // PartManagerBase implementation

        #region Static methods

        /// <summary>
        /// Static, so callers can get the image relationship URI without a manager instance.
        /// Unknown conformance values fall back to the transitional URI.
        /// </summary>
        public static string GetImageRelationshipType(ST_ConformanceClass conformance)
        {
            switch (conformance)
            {
                case ST_ConformanceClass.transitional:
                    return RelationshipTypeValueTransitional;
                case ST_ConformanceClass.strict:
                    return RelationshipTypeValueStrict;
                default:
                    return RelationshipTypeValueTransitional;
            }
        }

        #endregion // Static methods
    }
}
