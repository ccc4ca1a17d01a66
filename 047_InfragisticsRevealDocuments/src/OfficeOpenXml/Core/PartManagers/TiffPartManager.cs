/*
 * Describes TIFF image parts. One shared instance gives the content type, the Excel, PowerPoint
 * and Word base names, and the Tiff format. ImagePartManagerBase supplies the naming switch, the
 * relationship types, loading and saving.
 */
namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers
{
    internal sealed class TiffPartManager : ImagePartManagerBase
    {
        private TiffPartManager()
        {
        }

        /// <summary>
        /// The constructor is private, so this is the only instance. It is the prototype that
        /// CloneForSerialization copies for each part.
        /// </summary>
        public static readonly TiffPartManager Instance = new TiffPartManager();
        
        public const string ContentTypeValue = "image/tiff";
        public const string BaseExcelPartNameValue = "/xl/media/image.tiff";
        public const string BasePowerPointPartNameValue = "/ppt/media/image.tiff";
        public const string BaseWordPartNameValue = "/word/media/image.tiff";

        #region PartManagerBase implementation

        public sealed override string ContentType
        {
            get
            {
                return ContentTypeValue;
            }
        }

        #endregion // PartManagerBase implementation

        #region ImagePartManagerBase implementation

        public override string BaseExcelPartName
        {
            get
            {
                return BaseExcelPartNameValue;
            }
        }

        public override string BasePowerPointPartName
        {
            get
            {
                return BasePowerPointPartNameValue;
            }
        }

        public override string BaseWordPartName
        {
            get
            {
                return BaseWordPartNameValue;
            }
        }

        /// <summary>
        /// The name is not consulted, so every part handled here is reported as Tiff.
        /// </summary>
        public override Imaging.ImageFormat GetFormat(string partFileName)
        {
            return Imaging.ImageFormat.Tiff;
        }

        #endregion // ImagePartManagerBase implementation
    }
}
