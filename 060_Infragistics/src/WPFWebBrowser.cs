/*
 * Hosts an embedded CefSharp browser in WPF and lets callers show either HTML or an in-memory
 * stream of any content type. The static constructor initializes CEF once. It picks the platform
 * subfolder, sets cache and log paths, and registers custom schemes whose requests are passed to
 * OpenUrl instead of loaded. WPFWebResourceBrowser loads HTML directly with a base URL. For other
 * content it navigates to a fixed ResourceUrl, intercepts that request itself, and answers it from
 * the stream through StreamResourceRequestHandler. Calls that need a live browser wait until
 * IsBrowserInitialized becomes true.
 */
using System;
using System.Collections.Concurrent;
using System.IO;
using System.Net.Mime;
using System.Text;
using System.Windows;
using CefSharp;
using CefSharp.SchemeHandler;
using CefSharp.Wpf;

namespace Infragistics
{
    public class WPFWebBrowser : ChromiumWebBrowser
    {
        private static readonly ILogger logger;

        /// <summary>
        /// Runs before the first WPFWebBrowser is created.
        /// WPFWebBrowserSettings.CachePathFolderName and LogFileDirectory must be set before that
        /// point to affect CEF's settings.
        /// </summary>
        static WPFWebBrowser()
        {
            logger = LoggerFactory.Instance.GetLogger("WebBrowser");
            WPFWebBrowserSettings.Initialize();
        }

        public WPFWebBrowser()
        {
            // Load failures are only logged, with the failed URL, error code and error text.
            LoadError += OnLoadError;
        }

        public WPFWebBrowser(string initialAddress) : base(initialAddress)
        {
            LoadError += OnLoadError;
        }

        /// <summary>
        /// The casts select CefSharp's extension methods explicitly; this call is not deferred
        /// until the browser is initialized.
        /// </summary>
        public void ExecuteScriptAsync(string script)
        {
            WebBrowserExtensions.ExecuteScriptAsync((IChromiumWebBrowserBase)this, script);
        }

        public void ExecuteScriptAsync(string methodName, params object[] args)
        {
            WebBrowserExtensions.ExecuteScriptAsync((IChromiumWebBrowserBase)this, methodName, args);
        }

        /// <summary>
        /// Unlike the (html, url) overload, this loads at once without waiting for initialization.
        /// </summary>
        public void LoadHtml(string html, bool base64Encode = false)
        {
            WebBrowserExtensions.LoadHtml((IChromiumWebBrowserBase)this, html, base64Encode);
        }

        /// <summary>
        /// Waits for initialization, then has CefSharp serve html as if it came from url.
        /// </summary>
        public void LoadHtml(string html, string url)
        {
            ExecuteAfterBrowserInitialized(() =>
            {
                WebBrowserExtensions.LoadHtml((IWebBrowser)this, html, url);
            });
        }

        /// <summary>
        /// Runs action immediately if the browser is initialized. Otherwise it subscribes a
        /// one-shot handler that removes itself and runs action the first time IsBrowserInitialized
        /// changes to true. Each call adds its own handler.
        /// </summary>
        public void ExecuteAfterBrowserInitialized(Action action)
        {
            if(IsBrowserInitialized)
            {
                action();
            }
            else
            {
                DependencyPropertyChangedEventHandler browserInitialized = null;

                browserInitialized = (o, e) =>
                {
                    if (this.IsBrowserInitialized)
                    {
                        this.IsBrowserInitializedChanged -= browserInitialized;
                        action();
                    }
                };

                IsBrowserInitializedChanged += browserInitialized;
            }
        }

        private void OnLoadError(object sender, LoadErrorEventArgs e)
        {
            logger.Error("Load error {}-{}\nFailed Url: " + e.FailedUrl, e.ErrorCode, e.ErrorText);
        }
    }

    /// <summary>
    /// Acts as its own request handler factory, but is installed only while non-HTML content is
    /// shown.
    /// </summary>
    public class WPFWebResourceBrowser : WPFWebBrowser, IResourceRequestHandlerFactory
    {
        private const string ResourceUrl = "http://rplusasset/";
        private readonly static ResourceRequestHandlerFactory DefaultFactory = new ResourceRequestHandlerFactory();
        /// <summary>
        /// GetResourceRequestHandler reads this on every request, so it must stay set while the
        /// page loads.
        /// </summary>
        private WPFWebResourceInfo _resourceInfo;

        public WPFWebResourceBrowser()
        {

        }

        /// <summary>
        /// Always true, so CEF consults this factory for every request.
        /// </summary>
        public bool HasHandlers
        {
            get
            {
                return true;
            }
        }

        /// <summary>
        /// Only an exact match on ResourceUrl, with a resource set, is answered from the stream.
        /// Every other request goes to the default factory.
        /// </summary>
        public IResourceRequestHandler GetResourceRequestHandler(IWebBrowser chromiumWebBrowser, IBrowser browser, IFrame frame, IRequest request, bool isNavigation, bool isDownload, string requestInitiator, ref bool disableDefaultHandling)
        {
            if(request.Url == ResourceUrl)
            {
                if(_resourceInfo != null)
                {
                    using (request)
                    {
                        return new StreamResourceRequestHandler(_resourceInfo);
                    }
                }
            }

            return DefaultFactory.GetResourceRequestHandler(chromiumWebBrowser, browser, frame, request, isNavigation, isDownload, requestInitiator, ref disableDefaultHandling);
        }

        /// <summary>
        /// Replaces the current resource and starts loading it; resourceInfo and its ContentType
        /// must not be null.
        /// </summary>
        public void LoadResource(WPFWebResourceInfo resourceInfo)
        {
            _resourceInfo = resourceInfo;

            LoadResourceImpl();
        }

        private void LoadResourceImpl()
        {
            var contentType = _resourceInfo.ContentType;
            var assetUrl = _resourceInfo.WebPageUrl;
            var stream = _resourceInfo.ResourceStream;

            // HTML is decoded to a string, using UTF-8 unless ContentType names a charset. It is
            // then loaded with WebPageUrl as its address, with the default factory restored.
            if (contentType.MediaType.StartsWith("text/html"))
            {
                var enc = Encoding.UTF8;

                // GetEncoding throws for a charset name it does not recognize.
                if(!string.IsNullOrEmpty(contentType.CharSet))
                    enc = Encoding.GetEncoding(contentType.CharSet);

                var html = new StreamReader(stream, enc).ReadToEnd();

                ResourceRequestHandlerFactory = DefaultFactory;

                ExecuteAfterBrowserInitialized(() =>
                {
                    LoadHtml(html, assetUrl);
                });
            }
            else
            {
                // Any other media type switches the factory to this object and navigates to
                // ResourceUrl, so the raw stream answers that request.
                ResourceRequestHandlerFactory = this;

                ExecuteAfterBrowserInitialized(() =>
                {
                    Load(ResourceUrl);
                });
            }
        }
    }

    /// <summary>
    /// Serves one WPFWebResourceInfo stream with its media type; every other hook keeps CEF's
    /// default behavior.
    /// </summary>
    public class StreamResourceRequestHandler : IResourceRequestHandler
    {
        private WPFWebResourceInfo _resourceInfo;

        public StreamResourceRequestHandler(WPFWebResourceInfo resourceInfo)
        {
            _resourceInfo = resourceInfo;
        }

        public void Dispose()
        {
        }

        public ICookieAccessFilter GetCookieAccessFilter(IWebBrowser chromiumWebBrowser, IBrowser browser, IFrame frame, IRequest request)
        {
            return null;
        }

        public IResourceHandler GetResourceHandler(IWebBrowser chromiumWebBrowser, IBrowser browser, IFrame frame, IRequest request)
        {
            // The response body is the resource stream as given, labeled with ContentType's media
            // type.
            return ResourceHandler.FromStream(_resourceInfo.ResourceStream, _resourceInfo.ContentType.MediaType);
        }

        public IResponseFilter GetResourceResponseFilter(IWebBrowser chromiumWebBrowser, IBrowser browser, IFrame frame, IRequest request, IResponse response)
        {
            return null;
        }

        public CefReturnValue OnBeforeResourceLoad(IWebBrowser chromiumWebBrowser, IBrowser browser, IFrame frame, IRequest request, IRequestCallback callback)
        {
            // Continue lets the request proceed at once.
            return CefReturnValue.Continue;
        }

        public bool OnProtocolExecution(IWebBrowser chromiumWebBrowser, IBrowser browser, IFrame frame, IRequest request)
        {
            return false;
        }

        public void OnResourceLoadComplete(IWebBrowser chromiumWebBrowser, IBrowser browser, IFrame frame, IRequest request, IResponse response, UrlRequestStatus status, long receivedContentLength)
        {

        }

        public void OnResourceRedirect(IWebBrowser chromiumWebBrowser, IBrowser browser, IFrame frame, IRequest request, IResponse response, ref string newUrl)
        {

        }

        public bool OnResourceResponse(IWebBrowser chromiumWebBrowser, IBrowser browser, IFrame frame, IRequest request, IResponse response)
        {
            return false;
        }
    }

    public class WPFWebResourceInfo
    {
        public Stream ResourceStream { get; set; }
        public ContentType ContentType { get; set; }
        public string WebPageUrl { get; set; }
    }

    /// <summary>
    /// Intercepts the registered ms- schemes and passes each link to OpenUrl instead of loading it
    /// in the browser.
    /// </summary>
    class OfficeURISchemeHandler : ResourceHandler, ISchemeHandlerFactory
    {
        /// <summary>
        /// Creates a fresh handler for each request; the instance given at registration only acts
        /// as the factory.
        /// </summary>
        public IResourceHandler Create(IBrowser browser, IFrame frame, string schemeName, IRequest request)
        {
            return new OfficeURISchemeHandler();
        }

        public override CefReturnValue ProcessRequestAsync(IRequest request, ICallback callback)
        {
            var url = Uri.UnescapeDataString(request.Url);

            url = url.Replace("://", ":").Replace("https//", "https://");

            NativeUIUtility.Utility().OpenUrl(url);

            // Cancel tells CEF not to load anything for this request.
            return CefReturnValue.Cancel;
        }

        public OfficeURISchemeHandler() : base("text/html", null, false, null)
        {
        }
    }

    public static class WPFWebBrowserSettings
    {
        /// <summary>
        /// Folder name under the local application data directory for CEF's cache; read only inside
        /// Initialize.
        /// </summary>
        public static string CachePathFolderName;
        /// <summary>
        /// Directory for Cef.log; read only inside Initialize.
        /// </summary>
        public static string LogFileDirectory;

        /// <summary>
        /// Initializes CEF once per process. It is skipped if CEF is already initialized or there
        /// is no entry assembly. Any exception is caught and discarded.
        /// </summary>
        public static void Initialize()
        {
            try
            {
                if (!Cef.IsInitialized)
                {
                    string platformPath = GetPlatformPath();
                    if (platformPath == null)
                        return;

                    var settings = new CefSharp.Wpf.CefSettings();

                    // A remote debugging port is set only when the automation utility returns one.
                    int? remoteDebuggingPort = WPFBrowserAutomationUtility.getCefRemoteDebuggingPort();

                    if (remoteDebuggingPort != null)
                        settings.RemoteDebuggingPort = remoteDebuggingPort.Value;

                    // The subprocess executable is looked for inside the folder chosen by
                    // GetPlatformPath.
                    string browserSubprocessPath = platformPath + "\\CefSharp.BrowserSubprocess.exe";

                    settings.BrowserSubprocessPath = browserSubprocessPath;

                    RegisterOfficeURISchemes(settings);

                    string folderName = CachePathFolderName;
                    string logFileDirectory = LogFileDirectory;

                    // The cache lives at LocalApplicationData\CachePathFolderName\CefCache, and a
                    // null folder name leaves an empty path segment. The log is Cef.log in
                    // LogFileDirectory.
                    settings.CachePath = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) + "\\" + folderName + "\\" + "CefCache";
                    settings.LogFile = logFileDirectory + "\\" + "Cef.log";
                    // Locale and the Accept-Language list both follow the current UI culture name,
                    // such as en-US.
                    settings.Locale = System.Globalization.CultureInfo.CurrentUICulture.Name;
                    settings.AcceptLanguageList = System.Globalization.CultureInfo.CurrentUICulture.Name;

                    Cef.Initialize(settings);
                }
            }
            catch
            {

            }
        }

        /// <summary>
        /// One shared handler acts as factory for all nine schemes.
        /// </summary>
        private static void RegisterOfficeURISchemes(CefSharp.Wpf.CefSettings settings)
        {
            OfficeURISchemeHandler schemeHandler = new OfficeURISchemeHandler();

            foreach (var scheme in new string[] {
                "ms-word",
                "ms-powerpoint",
                "ms-excel",
                "ms-visio",
                "ms-access",
                "ms-project",
                "ms-publisher",
                "ms-spd",
                "ms-infopath",
            })
            {
                settings.RegisterScheme(new CefCustomScheme
                {
                    SchemeName = scheme,
                    SchemeHandlerFactory = schemeHandler,
                });
            }
        }

        /// <summary>
        /// Picks the x64 or x86 subfolder of the entry assembly's directory to match process
        /// bitness. If that subfolder does not exist it falls back to the directory itself. Returns
        /// null when there is no entry assembly.
        /// </summary>
        public static string GetPlatformPath()
        {
            var assembly = System.Reflection.Assembly.GetEntryAssembly();

            if (assembly == null)
                return null;

            var rootPath = System.IO.Path.GetDirectoryName(assembly.Location);
            var platformPath = rootPath + "\\" + (Environment.Is64BitProcess ? "x64" : "x86");

            if (!Directory.Exists(platformPath))
                platformPath = rootPath ?? "";

            return platformPath;
        }
    }
}
