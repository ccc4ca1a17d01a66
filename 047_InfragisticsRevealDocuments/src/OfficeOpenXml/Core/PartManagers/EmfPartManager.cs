/*
 * Describes EMF image parts. A single shared instance supplies the content type, the base part
 * name for Excel, PowerPoint and Word, and the image format. ImagePartManagerBase turns these into
 * part names, and it also does the loading and saving.
 */
namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers
{
    internal sealed class EmfPartManager : ImagePartManagerBase
    {
        private EmfPartManager()
        {
        }

        /// <summary>
        /// The constructor is private, so this is the only instance. It serves as the prototype
        /// that CloneForSerialization copies for each part it works on.
        /// </summary>
        public static readonly EmfPartManager Instance = new EmfPartManager();
        
        public const string ContentTypeValue = "image/x-emf";
        public const string BaseExcelPartNameValue = "/xl/media/image.emf";
        public const string BasePowerPointPartNameValue = "/ppt/media/image.emf";
        /// <summary>
        /// Each base name has no number in it even though image managers report IsNumbered as true.
        /// </summary>
        public const string BaseWordPartNameValue = "/word/media/image.emf";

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
        /// Returns Emf whatever name is passed, because the format is settled by which manager
        /// handles the part.
        /// </summary>
        public override Imaging.ImageFormat GetFormat(string partFileName)
        {
            return Imaging.ImageFormat.Emf;
        }

        #endregion // ImagePartManagerBase implementation
    }
}
