// Stand-in for Microsoft.Web.WebView2.Core: the core object of the WebView2 stand-in and the
// arguments of its events.
using System;

namespace Microsoft.Web.WebView2.Core
{
    public class CoreWebView2Environment { }

    public class CoreWebView2
    {
        public CoreWebView2Settings Settings { get; } = new CoreWebView2Settings();
    }

    public class CoreWebView2Settings
    {
        public bool AreDevToolsEnabled { get; set; } = true;
    }

    public class CoreWebView2InitializationCompletedEventArgs : EventArgs { }

    public class CoreWebView2NavigationCompletedEventArgs : EventArgs { }
}
