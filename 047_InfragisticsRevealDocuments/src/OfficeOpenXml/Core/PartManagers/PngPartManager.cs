namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers
{
    /// <summary>
    /// Image part manager for PNG pictures. The one shared Instance is only a prototype;
    /// CloneForSerialization makes the per-part copy that loads or saves.
    /// </summary>
    internal sealed class PngPartManager : ImagePartManagerBase
    {
        private PngPartManager()
        {
        }

        /// <summary>
        /// The private constructor plus this field keep a single prototype for this format.
        /// </summary>
        public static readonly PngPartManager Instance = new PngPartManager();
        
        public const string ContentTypeValue = "image/png";
        public const string BaseExcelPartNameValue = "/xl/media/image.png";
        public const string BasePowerPointPartNameValue = "/ppt/media/image.png";
        public const string BaseWordPartNameValue = "/word/media/image.png";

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
        /// The format is fixed whatever the part file name, so a PNG part with another extension
        /// still loads as PNG.
        /// </summary>
        public override Imaging.ImageFormat GetFormat(string partFileName)
        {
            return Imaging.ImageFormat.Png;
        }

        #endregion // ImagePartManagerBase implementation
    }
}
