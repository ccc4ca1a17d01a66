using System.Linq;

namespace Infragistics
{
    /// <summary>
    /// A utility class for determining the encoding of files.
    /// </summary>
    internal static class EncodingHelper
    {
        // The mime type of gif images.
        internal const string GifMimeType = "image/gif";
        // The mime type of png images.
        internal const string PngMimeType = "image/png";
        // The mime type of jpeg images.
        internal const string JpegMimeType = "image/jpeg";
        // The mime type of pdf files.
        internal const string PdfMimeType = "application/pdf";
        // The mime type of quicktime files.
        internal const string MovMimeType = "video/quicktime";
        // The mime type of plain text files.
        internal const string TextMimeType = "text/plain";
        // The mime type of html files.
        internal const string HtmlMimeType = "text/html";
        // The mime type of xps files.
        internal const string XpsMimeType = "application/vnd.ms-xpsdocument";
        // The mime type of xls files.
        internal const string XlsMimeType = "application/vnd.ms-excel";
        // The mime type of xlsx files.
        internal const string XlsxMimeType = "application/vnd.openxmlformats-officedocument.spreadsheetml.sheet";

        // The byte sequence that identify png images.
        private static readonly byte[] PngHeader = new byte[] { 0x89, 0x50, 0x4E, 0x47, 0x0D, 0x0A, 0x1A, 0x0A };
        // The byte sequence that identify gif images.
        private static readonly byte[] GifHeader87a = new byte[] { 0x47, 0x49, 0x46, 0x38, 0x37, 0x61 };
        // The byte sequence that identify gif images.
        private static readonly byte[] GifHeader89a = new byte[] { 0x47, 0x49, 0x46, 0x38, 0x39, 0x61 };
        // The byte sequence that identify jpeg images.
        private static readonly byte[] JpgSoiMarker = new byte[] { 0xFF, 0xD8 };
        // The byte sequence that identify jpeg images.
        private static readonly byte[] JpgApp0Marker = new byte[] { 0xFF, 0xE0 };
        // The byte sequence that identify jpeg images.
        private static readonly byte[] JpgApp1Marker = new byte[] { 0xFF, 0xE1 };
        // The byte sequence that identify jpeg images.
        private static readonly byte[] JpgJfifMarker = new byte[] { 0x4A, 0x46, 0x49, 0x46, 0x00 };
        // The byte sequence that identify jpeg images.
        private static readonly byte[] JpgExifMarker = new byte[] { 0x45, 0x78, 0x69, 0x66, 0x00, 0x00 };
        // The byte sequence that identify pdf files.
        private static readonly byte[] PdfHeader = new byte[] { 0x25, 0x50, 0x44, 0x46 };
        // The byte sequence that identify quicktime files.
        private static readonly byte[] MovHeaderMoov = new byte[] { 0x6D, 0x6F, 0x6F, 0x76 };
        // The byte sequence that identify quicktime files.
        private static readonly byte[] MovHeaderFree = new byte[] { 0x66, 0x72, 0x65, 0x65 };
        // The byte sequence that identify quicktime files.
        private static readonly byte[] MovHeaderMdat = new byte[] { 0x6D, 0x64, 0x61, 0x74 };
        // The byte sequence that identify quicktime files.
        private static readonly byte[] MovHeaderWide = new byte[] { 0x77, 0x69, 0x64, 0x65 };
        // The byte sequence that identify quicktime files.
        private static readonly byte[] MovHeaderPnot = new byte[] { 0x70, 0x6E, 0x6F, 0x74 };
        // The byte sequence that identify quicktime files.
        private static readonly byte[] MovHeaderSkip = new byte[] { 0x73, 0x6B, 0x69, 0x70 };

        /// <summary>
        /// Determines the mime type for the given file.
        /// </summary>
        /// <param name="file">A file containing image data.</param>
        /// <returns>A value indicating the mime type for the given file.</returns>
        internal static string GetFileMimeType(byte[] file)
        {
            // An empty string means the type was not recognised.
            if (file == null)
            {
                return string.Empty;
            }

            // Order matters: binary signatures are checked before the plain-text fallback, which
            // would also match some headers.
            if (IsPng(file))
            {
                return PngMimeType;
            }

            if (IsJpg(file))
            {
                return JpegMimeType;
            }

            if (IsGif(file))
            {
                return GifMimeType;
            }
            if (IsPdf(file))
            {
                return PdfMimeType;
            }
            if (IsMov(file))
            {
                return MovMimeType;
            }
            if (IsText(file))
            {
                return TextMimeType;
            }

            return string.Empty;
        }

        /// <summary>
        /// Determines whether the given image is in the png format.
        /// </summary>
        /// <param name="image">The image data.</param>
        /// <returns>True if the data is in the png format.</returns>
        private static bool IsPng(byte[] image)
        {
            return image.Length >= 8 && IsMarkerPresent(PngHeader, image);
        }

        /// <summary>
        /// Determines whether the given image is in the gif format.
        /// </summary>
        /// <param name="image">The image data.</param>
        /// <returns>True if the data is in the gif format.</returns>
        private static bool IsGif(byte[] image)
        {
            // Needs 8 bytes although the signatures are 6.
            return image.Length >= 8 &&
                (IsMarkerPresent(GifHeader87a, image) || IsMarkerPresent(GifHeader89a, image));
        }

        /// <summary>
        /// Determines whether the given image is in the jpg format.
        /// </summary>
        /// <param name="image">The image data.</param>
        /// <returns>True if the data is in the jpg format.</returns>
        private static bool IsJpg(byte[] image)
        {
            // 10 bytes covers the deepest checked marker read here, the 5-byte JFIF marker at
            // offset 6 is 11 bytes, so this bound relies on the array length in IsMarkerPresent.
            if (image.Length < 10)
            {
                return false;
            }

            if (!IsMarkerPresent(JpgSoiMarker, image))
            {
                return false;
            }

            // The APP0 or APP1 marker must directly follow the start-of-image marker.
            bool hasApp0 = IsMarkerPresent(JpgApp0Marker, image, 2);
            bool hasApp1 = IsMarkerPresent(JpgApp1Marker, image, 2);

            if (!hasApp0 && !hasApp1)
            {
                return false;
            }

            if (hasApp0)
            {
                // The identifier is checked at offset 6, after the 2-byte segment length.
                return IsMarkerPresent(JpgJfifMarker, image, 6);
            }
            return IsMarkerPresent(JpgExifMarker, image, 6);
        }

        /// <summary>
        /// Determines whether the given file is in the pdf format.
        /// </summary>
        /// <param name="file">The file data.</param>
        /// <returns>True if the data is in the pdf format.</returns>
        private static bool IsPdf(byte[] file)
        {
            return file.Length >= 4 && IsMarkerPresent(PdfHeader, file);
        }

        /// <summary>
        /// Determines whether the given file is in the quicktime format.
        /// </summary>
        /// <param name="file">The file data.</param>
        /// <returns>True if the data is in the quicktime format.</returns>
        private static bool IsMov(byte[] file)
        {
            if (file.Length < 8)
                return false;

            // The box type is matched at offset 4, after the 4-byte box size.
            return IsMarkerPresent(MovHeaderMoov, file, 4) || IsMarkerPresent(MovHeaderFree, file, 4) || IsMarkerPresent(MovHeaderMdat, file, 4) ||
                   IsMarkerPresent(MovHeaderWide, file, 4) || IsMarkerPresent(MovHeaderPnot, file, 4) || IsMarkerPresent(MovHeaderSkip, file, 4);
        }
        /// <summary>
        /// Determines whether the given data contains the given marker starting at the specified offset.
        /// </summary>
        /// <param name="marker">A value indicating the marker to look for.</param>
        /// <param name="image">The data in which to look.</param>
        /// <param name="offset">The offset at which to look.</param>
        /// <returns>True if the data contains the marker.</returns>
        private static bool IsMarkerPresent(byte[] marker, byte[] image, int offset = 0)
        {
            // Compares only marker.Length bytes from offset; the caller must ensure the data is
            // long enough or this throws.
            return !marker.Where((headerByte, index) => headerByte != image[index + offset]).Any();
        }

        /// <summary>
        /// Determines whether the given file is in plain text.
        /// </summary>
        /// <param name="file">The file data.</param>
        /// <returns>True if the data is in plain text.</returns>
        private static bool IsText(byte[] file)
        {
            if (file.Length >= 2)
            {
                // Byte-order marks are accepted before any content check.
                if (file[0] == 0xFF && file[1] == 0xFE)
                {
                    return true;
                }

                if (file[0] == 0xFE && file[1] == 0xFF)
                {
                    return true;
                }

                if (file.Length >= 3 && file[0] == 0xEF && file[1] == 0xBB && file[2] == 0xBF)
                {
                    return true;
                }
            }

            // Only the first 512 bytes are inspected; any control byte other than tab, newline or
            // carriage return makes the data not text, and empty data counts as text.
            file = file.Take(512).ToArray();
            return file.All(b => b >= 32 || b == 9 || b == 10 || b == 13);
        }
    }
}
