using System;
using System.Windows.Media.Imaging;

namespace Infragistics
{
    /// <summary>
    /// An abstraction of an image, supporting either raw data (as b64 or not) or a native image (depending
    /// on platform)
    /// </summary>
    public class CPImage
    {
        /// <summary>
        /// Each of the three stores below is filled lazily from whichever one the factory set, so
        /// after first use an instance can hold the same picture in several forms at once.
        /// </summary>
        private string _base64Data;
        private Array _rawData;
        private bool _isDisplayingInImageViewer;
        private BitmapSource _image;
        private bool _couldNotLoadImage;
        private bool _isLoaded;

        /// <summary>
        /// Private so instances come only from the three factories, each of which sets exactly one
        /// backing store.
        /// </summary>
        private CPImage()
        {
        }

        /// <summary>
        /// Creates an instance with raw data, which may or may not be base64 encoded
        /// </summary>
        public static CPImage CreateWithRawData(Array imgData)
        {
            CPImage img = new CPImage();
            img._rawData = imgData;
            return img;
        }

        /// <summary>
        /// Creates an instance with a string that is either already base64 encoded, or it surrounded with
        /// dataURI information.
        /// </summary>
        public static CPImage CreateWithBase64String(string imgData)
        {
            CPImage img = new CPImage();
            // A data URI prefix is stripped here, so the stored value is always bare base64 text,
            // for example "data:image/png;base64,AAAA" becomes "AAAA".
            img._base64Data = img.CleanBase64Data(imgData);
            return img;
        }

        /// <summary>
        /// Creates an instance with a platform-specific native image.
        /// </summary>
        public static CPImage CreateWithImage(BitmapSource img)
        {
            CPImage newImg = new CPImage();
            newImg._image = img;
            return newImg;
        }

        /// <summary>
        /// Whether or not it is currently being displayed in an image viewer/editor. This is used to ensure
        /// that when we load images in the ImageViewer on Windows, we don't show it at a larger scale.
        /// This property can be ignored on all other platforms.
        /// </summary>
        public bool IsDisplayingInImageViewer
        {
            get
            {
                return _isDisplayingInImageViewer;
            }
            set
            {
                if (value != _isDisplayingInImageViewer)
                {
                    _isDisplayingInImageViewer = value;
                }
            }
        }

        /// <summary>
        /// The current loaded image. For platforms that have to load the image asynchronously, this may be null depending on whether
        /// or not you checked the IsLoaded property.
        /// </summary>
        public BitmapSource Image
        {
            get
            {
                // The decoded bitmap is cached, so a failed decode is retried on every read while
                // _image stays null.
                if (_image == null)
                {
                    // create the native image
                    if (_rawData != null)
                    {
                        // Raw data takes priority over base64 when both are present, as happens
                        // after RawData has been read.
                        Array d = _rawData;
                        _image = NativeImageUtility.GetImageFromData(d);
                        // Both branches set the failure flag from the result, so a later
                        // successful decode clears an earlier failure.
                        _couldNotLoadImage = _image == null;
                    }
                    else if (_base64Data != null)
                    {
                        // Malformed base64 throws; it is swallowed so the getter returns null and
                        // the failure shows through CouldNotLoadImage instead.
                        try
                        {
                            _image = NativeImageUtility.ConvertBase64StringToImage(_base64Data);
                        }
                        catch
                        {
                        }
                        _couldNotLoadImage = _image == null;
                    }
                }
                return _image;
            }
        }

        /// <summary>
        /// Returns the raw data for the image
        /// </summary>
        public Array RawData
        {
            get {
                // Base64 is tried before the bitmap, so data that arrived as text round-trips to
                // its original bytes rather than a re-encoded file.
                if (_rawData == null)
                {
                    if (_base64Data != null)
                    {
                        try
                        {
                            // On failure _rawData stays null, so every type check below returns
                            // whatever the utility gives for null and Extension, ImageType and
                            // MimeType come back null.
                            _rawData = NativeImageUtility.ByteArrayToBase64(_base64Data);
                        }
                        catch
                        {
                            // some images can't be converted
                            _couldNotLoadImage = true;
                        }
                    }
                    else if (_image != null)
                    {
                        _rawData = NativeImageUtility.GetImageFileData(_image);
                    }
                }
                return _rawData;
            }
        }

        public BitmapSource NativeImageData
        {
            get {
                // Reading this forces a decode through Image, so it can return null when the
                // source data is not a valid image.
                return NativeImageUtility.GetImageData(Image);
            }
        }

        /// <summary>
        /// Returns the base64 encoded data
        /// </summary>
        public string Base64Data {
            get
            {
                if (_base64Data == null)
                {
                    if (_rawData != null)
                    {
                        // Encoded output is passed through CleanBase64Data too, so Base64Data
                        // never carries a data URI prefix whichever store it came from.
                        _base64Data = CleanBase64Data(NativeImageUtility.Base64EncodeByteArray(_rawData));
                    }
                    else if (_image != null)
                    {
                        _base64Data = CleanBase64Data( NativeImageUtility.GetBase64ImageData(_image));
                    }
                }
                return _base64Data;
            }
        }

        /// <summary>
        /// Only strings starting with "data:image/" are trimmed; anything else, including null, is
        /// returned unchanged.
        /// </summary>
        private string CleanBase64Data(string base64)
        {
            if (base64 != null && NativeStringUtility.StartsWith(base64, "data:image/"))
            {
                // Everything up to and including the first comma is dropped, so the
                // "mediatype;base64" header goes regardless of its contents.
                int comma = NativeStringUtility.IndexOf(base64, ",");
                base64 = NativeStringUtility.Substring(base64, comma + 1, base64.Length - (comma + 1));
            }
            return base64;
        }

        /// <summary>
        /// Whether or not we could load the image. This can occur when we get raw data but the data is
        /// not actually valid image data.
        /// </summary>
        public bool CouldNotLoadImage
        {
            get {
                return _couldNotLoadImage;
            }
        }

        /// <summary>
        /// Whether or not the image is a PNG
        /// </summary>
        public bool IsPNG
        {
            get
            {
                // Type detection reads RawData, which may encode the bitmap into file bytes on
                // first call.
                return NativeImageUtility.IsPNG(RawData);
            }
        }

        /// <summary>
        /// Whether or not the image is a JPG
        /// </summary>
        public bool IsJPG {
            get
            {
                return NativeImageUtility.IsJPG(RawData);
            }
        }

        /// <summary>
        /// Whether or not the image is a GIF
        /// </summary>
        public bool IsGIF
        {
            get
            {
                return NativeImageUtility.IsGIF(RawData);
            }
        }

        public bool IsBMP
        {
            get
            {
                return NativeImageUtility.IsBMP(RawData);
            }
        }

        /// <summary>
        /// Returns the extension for the image. Only support png, jpg, gif and bmp currently, the rest will return null.
        /// </summary>
        public string Extension
        {
            get
            {
                // The checks run in a fixed order and the first match wins, so data that satisfied
                // more than one check would report the earliest type.
                if (IsPNG)
                {
                    return CPImageUtility.ExtensionPNG;
                }
                else if (IsJPG)
                {
                    return CPImageUtility.ExtensionJPG;
                }
                else if (IsGIF)
                {
                    return CPImageUtility.ExtensionGIF;
                }
                else if (IsBMP)
                {
                    return CPImageUtility.ExtensionBMP;
                }
                return null;
            }
        }

        public string ImageType
        {
            get
            {
                if (IsPNG)
                {
                    return CPImageUtility.PNGImageType;
                }
                else if (IsJPG)
                {
                    return CPImageUtility.JPGImageType;
                }
                else if (IsGIF)
                {
                    return CPImageUtility.GifImageType;
                }
                else if (IsBMP)
                {
                    return CPImageUtility.BMPImageType;
                }
                return null;
            }
        }

        /// <summary>
        /// Returns the image MIME type, or null if the type cannot be determined. jpeg, jpg, png, gif and bmp are supported
        /// </summary>
        public string MimeType
        {
            get {
                // This order (GIF, JPEG, PNG, BMP) differs from Extension and ImageType; it
                // matters only if more than one check could match.
                if (IsGIF)
                {
                    return "image/gif";
                }
                else if (IsJPG)
                {
                    return "image/jpeg";
                }
                else if (IsPNG)
                {
                    return "image/png";
                }
                else if (IsBMP)
                {
                    return "image/bmp";
                }
                return null;
            }
        }
        
        /// <summary>
        /// Returns a data uri for the image if the image type is supported, or null otherwise
        /// </summary>
        public string GetDataUri()
        {
            // A null or empty MIME type means the bytes matched none of the four known formats,
            // and no URI is built.
            string type = MimeType;
            if (!CPStringUtility.IsNullOrEmpty(type))
            {
                string encoded = Base64Data;
                // Base64Data is always bare base64, so the prefix is added exactly once, for
                // example "data:image/png;base64,iVBOR...".
                return "data:" + type + ";base64," + encoded;
            }
            return null;
        }

        /// <summary>
        /// Whether or not the image has finished loading, which it may do asynchronously
        /// </summary>
        public bool IsLoaded
        {
            get {
                return _isLoaded;
            }
        }

        /// <summary>
        /// This will call the specified callback one the image has finished loading. If the image was already loaded
        /// before this method is called, then the callback will be invoked synchronously. You should always ensure that
        /// the image has been loaded before accessing the Image property.
        /// </summary>
        public void EnsureImageLoaded(ObjectBlock callback, ExecutionBlock errorBlock)
        {
            // _isLoaded is set only by ImageLoaded, so the callback runs synchronously only after
            // an earlier load succeeded through this method.
            if (_isLoaded)
            {
                // already loaded
                if (callback != null)
                {
                    callback(this);
                }
                return;
            }
            // Reading Image here may decode synchronously; a null result is passed on as it is,
            // and the error path sets the failure flag.
            NativeImageUtility.OnLoad(Image, delegate (object o) {
                ImageLoaded(callback);
            }, delegate () {
                _couldNotLoadImage = true;
                if (errorBlock != null)
                {
                    errorBlock();
                }
            });
        }

        private void ImageLoaded(ObjectBlock callback)
        {
            _isLoaded = true;
            if (callback != null)
            {
                callback(this);
            }
        }

        /// <summary>
        /// We can only upload NativeImage or b64 encoded strings right now, so this helps with that
        /// </summary>
        public Array ResolveDataToUpload()
        {
            // Bitmaps and base64 sources are both normalised to bytes through RawData.
            return RawData;
        }

        /// <summary>
        /// Returns the width of the image
        /// </summary>
        public double Width {
            get {
                return NativeImageUtility.ResolveImageWidth(Image);
            }
        }

        /// <summary>
        /// Returns the height of the image.
        /// </summary>
        public double Height {
            get {
                return NativeImageUtility.ResolveImageHeight(Image);
            }
        }

        public bool CanCopyToClipboard
        {
            get
            {
                if (PlatformInfo.SupportsCopyImageToClipboard) {
                    return true;
                }
                return false;
            }
        }

        /// <summary>
        /// Lets the native platform release any resources associated with the image. REQUIRED!
        /// </summary>
        public void ReleaseImage()
        {
            // Clearing all three stores leaves the instance empty; after this, Image, RawData and
            // Base64Data return null, since nothing is left to rebuild them from.
            if (_image != null) {
                _image = null;
            }
            if (_rawData != null) {
                _rawData = null;
            }
            if (_base64Data != null) {
                _base64Data = null;
            }
        }

        /// <summary>
        /// Copies the image to the clipboard
        /// </summary>
        public bool CopyToClipboard()
        {
            NativeImageUtility.CopyImageToClipboard(Image);
            return true;
        }
        
        /// <summary>
        /// Tests whether or not the specified image is the same as this image. Not the most accurate result, but the best we can do.
        /// </summary>
        public bool IsSameImage(CPImage other)
        {
            if (other != null) {
                // Only this instance's cached fields are compared, never the lazily derived forms,
                // so two images in different stores compare unequal even when they hold the same
                // picture.
                if (!CPStringUtility.IsNullOrEmpty(_base64Data) && CPStringUtility.AreStringsEqual(other._base64Data, _base64Data)) {
                    return true;
                }
                // Reference equality: the same bitmap object, not equal pixel content.
                if (_image != null && other._image != null && other._image == _image)
                {
                    return true;
                }
                if (_rawData != null && NativeImageUtility.IsSameData(_rawData, other._rawData))
                {
                    return true;
                }
            }
            return false;
        }
    }

    public static class CPImageUtility
    {
        public static int RichTextThumbnailSize = 256;

        public static int LargeThumbnailSize = 128;

        public static int ProfileImageThumbnailSize = 64;

        public static int URLThumbnailSize = 32;

        public static string ExtensionPNG = ".png";

        public static string ExtensionGIF = ".gif";

        public static string ExtensionJPG = ".jpg";

        public static string ExtensionJPEG = ".jpeg";

        public static string ExtensionBMP = ".bmp";

        public static string GifImageType = "GIF";

        public static string PNGImageType = "PNG";

        public static string JPGImageType = "JPG";

        public static string BMPImageType = "BMP";

        public static Array ConvertImageToNativeData(BitmapSource image)
        {
            return NativeImageUtility.GetImageFileData(image);
        }

        /// <summary>
        /// Returns the file extension given to the specified filename
        /// </summary>
        public static string ResolveExtensionForFileName(string fileName)
        {
            if (fileName != null)
            {
                int dotIdx = NativeStringUtility.LastIndexOf(fileName, ".");
                // dotIdx > 0 rejects names that start with a dot, for example ".png" gives null,
                // while "a.PNG" gives ".png".
                if (dotIdx > 0 && dotIdx < fileName.Length)
                {
                    // The result keeps the leading dot and is lowercased, matching the Extension
                    // constants.
                    return NativeStringUtility.Substring(fileName, dotIdx, fileName.Length - dotIdx).ToLower();
                }
            }
            return null;
        }

        /// <summary>
        /// Returns whether or not this is an image file extension
        /// </summary>
        public static bool IsImageExtension(string ext)
        {
            if (ext != null)
            {
                // Matching ignores case, and ".jpeg" is accepted here even though Extension only
                // ever returns ".jpg".
                ext = ext.ToLower();
                if (CPStringUtility.AreStringsEqual(ext, ExtensionPNG) || CPStringUtility.AreStringsEqual(ext, ExtensionGIF) || CPStringUtility.AreStringsEqual(ext, ExtensionJPG) || CPStringUtility.AreStringsEqual(ext, ExtensionJPEG) || CPStringUtility.AreStringsEqual(ext, ExtensionBMP))
                {
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Returns whether or not this is an image file
        /// </summary>
        public static bool IsImageFile(string fileName)
        {
            string ext = ResolveExtensionForFileName(fileName);
            return IsImageExtension(ext);
        }

        /// <summary>
        /// Returns the extension for the specified image type, such as PNG = .png, GIF = .gif, and so on.
        /// </summary>
        public static string ResolveExtensionForImageType(string imageType)
        {
            if (CPStringUtility.AreStringsEqual(imageType, PNGImageType))
            {
                return ExtensionPNG;
            }
            else if (CPStringUtility.AreStringsEqual(imageType, GifImageType))
            {
                return ExtensionGIF;
            }
            else if (CPStringUtility.AreStringsEqual(imageType, JPGImageType))
            {
                return ExtensionJPG;
            }
            else if (CPStringUtility.AreStringsEqual(imageType, BMPImageType))
            {
                return ExtensionBMP;
            }
            return null;
        }

        public static double GetWidth(BitmapSource img)
        {
            return img.Width;
        }

        public static double GetHeight(BitmapSource img)
        {
            return img.Height;
        }
    }
}
