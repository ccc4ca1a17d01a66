/*
 * Describes WMF image parts. A single shared instance gives the content type, the base part names
 * for Excel, PowerPoint and Word, and the Wmf format. ImagePartManagerBase turns these into part
 * names and does the loading and saving.
 */
namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers
{
    internal sealed class WmfPartManager : ImagePartManagerBase
    {
        private WmfPartManager()
        {
        }

        /// <summary>
        /// This is the only instance, since the constructor is private. It acts as the prototype
        /// that CloneForSerialization copies.
        /// </summary>
        public static readonly WmfPartManager Instance = new WmfPartManager();
        
        public const string ContentTypeValue = "image/x-wmf";
        public const string BaseExcelPartNameValue = "/xl/media/image.wmf";
        public const string BasePowerPointPartNameValue = "/ppt/media/image.wmf";
        public const string BaseWordPartNameValue = "/word/media/image.wmf";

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
        /// Returns Wmf for any name passed, because the format is decided by which manager handles
        /// the part.
        /// </summary>
        public override Imaging.ImageFormat GetFormat(string partFileName)
        {
            return Imaging.ImageFormat.Wmf;
        }

        #endregion // ImagePartManagerBase implementation
    }
}
