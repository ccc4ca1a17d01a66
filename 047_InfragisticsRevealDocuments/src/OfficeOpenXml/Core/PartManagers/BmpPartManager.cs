/*
 * Supplies part names, content type and image format for bitmap images in two shared variants, one
 * naming parts with .bmp and one with .dib. The constructor is private, so the two static
 * instances are the only ones that exist. The _isDib flag, fixed at construction, picks which set
 * of Excel, PowerPoint and Word base names the three properties return, while the content type
 * stays image/bmp for both variants.
 */
using Infragistics.Reveal.Imaging;
using System.IO;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers
{
    internal sealed class BmpPartManager : ImagePartManagerBase
    {
        public const string ContentTypeValue = "image/bmp";
        public const string BaseExcelPartNameValue = "/xl/media/image.bmp";
        public const string BasePowerPointPartNameValue = "/ppt/media/image.bmp";
        public const string BaseWordPartNameValue = "/word/media/image.bmp";

        public const string BaseDibExcelPartNameValue = "/xl/media/image.dib";
        public const string BaseDibPowerPointPartNameValue = "/ppt/media/image.dib";
        public const string BaseDibWordPartNameValue = "/word/media/image.dib";

        private readonly bool _isDib;

        #region Constructor

        private BmpPartManager(bool isDib)
        {
            _isDib = isDib;
        }

        #endregion

        #region Instances

        public static readonly BmpPartManager BmpInstance = new BmpPartManager(false);
        public static readonly BmpPartManager DibInstance = new BmpPartManager(true);

        #endregion

        #region ImagePartManagerBase overrides

        public override string BaseExcelPartName
        {
            get { return _isDib ? BaseDibExcelPartNameValue : BaseExcelPartNameValue; }
        }

        public override string BasePowerPointPartName
        {
            get { return _isDib ? BaseDibPowerPointPartNameValue : BasePowerPointPartNameValue; }
        }

        public override string BaseWordPartName
        {
            get { return _isDib ? BaseDibWordPartNameValue : BaseWordPartNameValue; }
        }

        public sealed override string ContentType
        {
            get { return ContentTypeValue; }
        }

        public override ImageFormat GetFormat(string partFileName)
        {
            // The format comes from the file name's extension, compared without regard to case:
            // "image2.DIB" yields Dib, while ".bmp", any other extension or no extension yields
            // Bmp.
            if (Path.GetExtension(partFileName).ToLowerInvariant() == ".dib")
                return ImageFormat.Dib;

            return ImageFormat.Bmp;
        }

        #endregion
    }
}
