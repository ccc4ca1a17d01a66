/*
 * Describes GIF image parts. One shared instance gives the content type, the per-application base
 * names and the Gif format. Naming by application, the relationship types, loading and saving all
 * come from ImagePartManagerBase.
 */
namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers
{
    internal sealed class GifPartManager : ImagePartManagerBase
    {
        private GifPartManager()
        {
        }

        /// <summary>
        /// This is the only instance because the constructor is private. It acts as the prototype
        /// that CloneForSerialization copies for each part.
        /// </summary>
        public static readonly GifPartManager Instance = new GifPartManager();
        
        public const string ContentTypeValue = "image/gif";
        public const string BaseExcelPartNameValue = "/xl/media/image.gif";
        public const string BasePowerPointPartNameValue = "/ppt/media/image.gif";
        public const string BaseWordPartNameValue = "/word/media/image.gif";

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
        /// The name passed in is not consulted, so every part this manager handles is reported as
        /// Gif.
        /// </summary>
        public override Imaging.ImageFormat GetFormat(string partFileName)
        {
            return Imaging.ImageFormat.Gif;
        }

        #endregion // ImagePartManagerBase implementation
    }
}
