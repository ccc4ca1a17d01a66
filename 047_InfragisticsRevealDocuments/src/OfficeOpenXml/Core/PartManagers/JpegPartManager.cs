/*
 * Describes JPEG image parts. A single shared instance supplies the content type, the Excel,
 * PowerPoint and Word base names, and the Jpeg format, while ImagePartManagerBase does the naming,
 * loading and saving. A second content-type spelling is also kept as a constant.
 */
namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers
{
    internal sealed class JpegPartManager : ImagePartManagerBase
    {
        private JpegPartManager()
        {
        }

        /// <summary>
        /// The constructor is private, so this is the only instance. It is the prototype that
        /// CloneForSerialization copies.
        /// </summary>
        public static readonly JpegPartManager Instance = new JpegPartManager();
        
        public const string ContentTypeValue = "image/jpeg";
        public const string BaseExcelPartNameValue = "/xl/media/image.jpeg";
        public const string BasePowerPointPartNameValue = "/ppt/media/image.jpeg";
        public const string BaseWordPartNameValue = "/word/media/image.jpeg";

        /// <summary>
        /// This is a second spelling of the JPEG content type, exposed as a public constant.
        /// ContentType itself always reports image/jpeg.
        /// </summary>
        public const string AlternateContentTypeValue = "image/jpg";
        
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
        /// The argument is not consulted, so every part handled here is reported as Jpeg.
        /// </summary>
        public override Imaging.ImageFormat GetFormat(string partFileName)
        {
            return Imaging.ImageFormat.Jpeg;
        }

        #endregion // ImagePartManagerBase implementation
    }
}
