namespace Infragistics
{
    /// <summary>
    /// Encapsulates an image that can be loaded from a URL or can be passed directly.
    /// </summary>
    public class RichTextImage
    {
        /// <summary>
        /// Holds the decoded image once one exists; GetImage hands out this instance on every later
        /// call.
        /// </summary>
        private CPImage _image;
        private string _url;
        /// <summary>
        /// Set while a download is pending so repeated GetImage calls do not start a second
        /// download.
        /// </summary>
        private bool _isLoading;
        /// <summary>
        /// Once set, GetImage reports failure at once and never retries.
        /// </summary>
        private bool _isError;

        /// <summary>
        /// Initializes an instance of <see cref="RichTextImage"/> with a URL for the image source.
        /// </summary>
        /// <param name="url">The URL</param>
        public RichTextImage(string url)
        {
            // An image data URI, or one whose prefix GetImage can rewrite, is kept so it can be
            // decoded in place rather than downloaded.
            string imageDataUri = GetImageDataUri(url);

            // data URI's don't need async loading
            if (!CPStringUtility.IsNullOrEmpty(imageDataUri))
            {
                // Kept in its rewritten form so IsDataUri recognises it in GetImage.
                _url = imageDataUri;
            }
            else
            {
                _url = url;
            }
        }

        /// <summary>
        /// Initializes an instance of <see cref="RichTextImage"/> with an image.
        /// </summary>
        /// <param name="img"></param>
        public RichTextImage(CPImage img)
        {
            _image = img;
        }

        /// <summary>
        /// The URL of the image if it was created with one.
        /// </summary>
        public string Url { get { return _url; } }

        /// <summary>
        /// The image if it was created with one.
        /// </summary>
        public CPImage Image { get { return _image; } }

        /// <summary>
        /// True only for a non-empty string starting with "data:image/"; other data URIs count as
        /// false.
        /// </summary>
        public static bool IsDataUri(string url)
        {
            return !CPStringUtility.IsNullOrEmpty(url) && NativeStringUtility.StartsWith(url, "data:image/");
        }

        /// <summary>
        /// Returns the URL unchanged when it already starts with "data:image/", a rewritten URI
        /// when a "data:" URL carries a recognised base64 payload, and null for anything else,
        /// including null or empty input.
        /// </summary>
        public static string GetImageDataUri(string url)
        {
            if (!CPStringUtility.IsNullOrEmpty(url))
            {
                // if it is already in a proper data URI, use it
                if (NativeStringUtility.StartsWith(url, "data:image/"))
                    return url;

                // other data URI's contain a proper mime type but incorrectly have 'data:' prefix... fix it
                if (NativeStringUtility.StartsWith(url, "data:"))
                {
                    // The payload prefix picks the MIME type written into the rewritten URI;
                    // checks run in order and the first match wins.
                    if (NativeStringUtility.Contains(url, ";base64,iVBORw0K"))
                        return FixDataUriPrefix(url, "image/png");

                    if (NativeStringUtility.Contains(url, ";base64,/9j/4AAQSkZJ"))
                        return FixDataUriPrefix(url, "image/jpeg");

                    if (NativeStringUtility.Contains(url, ";base64,R0lG"))
                        return FixDataUriPrefix(url, "image/gif");
                }
            }
            return null;
        }

        /// <summary>
        /// Keeps everything from the first ';' onward and puts "data:" plus the MIME type in front,
        /// so "data:x;base64,AAAA" becomes "data:image/png;base64,AAAA" when the MIME type is
        /// "image/png".
        /// </summary>
        private static string FixDataUriPrefix(string url, string mimeType)
        {   
            int pos = NativeStringUtility.IndexOf(url, ";");
            // A ';' at position 0 or no ';' at all gives null rather than a URI.
            if (pos > 0)
            {
                string end = NativeStringUtility.Substring(url, pos, url.Length - pos);
                return "data:" + mimeType + end;
            }
            return null;
        }

        /// <summary>
        /// Returns true if the image load resulted in an error.
        /// </summary>
        public bool IsError { get { return _isError; } }

        /// <summary>
        /// Retrieves the image asynchronously if necessary calling the appropriate block when complete.
        /// </summary>
        /// <param name="block">The block to call when the image is available.</param>
        /// <param name="errorBlock">The block to call when loading the image failed.</param>
        public void GetImage(ObjectBoolBlock block, ExecutionBoolBlock errorBlock)
        {
            // Checked before the cached image, so an earlier failure is always reported, even if
            // an image was assigned.
            if (_isError)
            {
                errorBlock(true);
                return;
            }

            // Cached images reach the callback at once; the second argument is true only on this
            // synchronous path.
            if (_image != null)
            {
                block(_image, true);
                return;
            }

            if (IsDataUri(_url))
            {
                // Decodes the data URI, then recurses so the cached-image branch delivers it.
                _image = CPImage.CreateWithBase64String(_url);
                GetImage(block, errorBlock);
                return;
            }

            // A call made while a download is pending returns without calling either block; only
            // the block captured by the first call runs when the download ends.
            if (_isLoading)
            {
                return;
            }

            try
            {
                var bs = new System.Windows.Media.Imaging.BitmapImage();
                bs.BeginInit();
                bs.UriSource = new System.Uri(_url, System.UriKind.RelativeOrAbsolute);
                bs.CacheOption = System.Windows.Media.Imaging.BitmapCacheOption.None;
                // EndInit can throw for a malformed or unreachable source; the catch below turns
                // that into an error result.
                bs.EndInit();

                if (!bs.UriSource.IsAbsoluteUri)
                {
                    // Reading Width forces a relative source to load now; the value itself is
                    // discarded.
                    double width = bs.Width;
                }
                // Only an image still downloading is handled through events; otherwise it is ready
                // and is cached and delivered straight away.
                if (bs.IsDownloading)
                {
                    System.EventHandler<System.Windows.Media.ExceptionEventArgs> errorHandler = null;
                    System.EventHandler completedHandler = null;
                    _isLoading = true;
                    errorHandler = (o, a) =>
                    {
                        // Both handlers detach both events so the first outcome runs once and
                        // neither lambda stays referenced by the bitmap.
                        bs.DownloadFailed -= errorHandler;
                        bs.DownloadCompleted -= completedHandler;
                        // State changes and callbacks are marshalled to the main thread so UI code
                        // in the blocks runs there.
                        NativeThreadUtility.ExecuteOnMainThread(() =>
                        {
                            _isLoading = false;
                            _isError = true;
                            errorBlock(true);
                        });
                    };
                    completedHandler = (o, a) =>
                    {
                        bs.DownloadFailed -= errorHandler;
                        bs.DownloadCompleted -= completedHandler;
                        NativeThreadUtility.ExecuteOnMainThread(() =>
                        {
                            _isLoading = false;
                            // The false flag tells the caller the image arrived asynchronously.
                            _image = CPImage.CreateWithImage(bs);
                            block(_image, false);
                        });
                    };
                    // Handlers are attached after IsDownloading is checked, so a download
                    // finishing in between raises no event.
                    bs.DownloadFailed += errorHandler;
                    bs.DownloadCompleted += completedHandler;
                }
                else
                {
                    _image = CPImage.CreateWithImage(bs);
                    // Recurses so the cached-image branch makes the synchronous callback.
                    GetImage(block, errorBlock);
                }
            }
            catch
            {                
                // Any failure from building or loading the bitmap marks the image as failed for
                // good.
                _isLoading = false;
                _isError = true;
                errorBlock(true);
            }
        }
    }
}
