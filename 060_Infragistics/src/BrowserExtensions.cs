using CefSharp;
using CefSharp.Wpf;
using System;
using System.Windows.Threading;

namespace Infragistics
{
    internal static class BrowserExtensions
    {
        /// <summary>
        /// Execute an <see cref="Action"/> delegate on the browser's Dispatcher thread
        /// </summary>
        /// <param name="browser">Wpf cef browser instance</param>
        /// <param name="action">The delegate we wish to execute on the Dispatcher thread</param>
        /// <param name="priority">Specifies Dispatcher priority for operation.</param>
        internal static void UiThreadRunAsync(this ChromiumWebBrowser browser, System.Action action, System.Windows.Threading.DispatcherPriority priority = System.Windows.Threading.DispatcherPriority.DataBind)
        {
            // This runs inline on the UI thread. Otherwise it uses Invoke, so the caller blocks
            // until the action completes. After dispatcher shutdown starts, the action is silently
            // skipped.
            if (browser.Dispatcher.CheckAccess())
            {
                action();
            }
            else
            {
                if (!browser.Dispatcher.HasShutdownStarted)
                {
                    browser.Dispatcher.Invoke(
                        action,
                        priority);
                }
            }
        }
    }
}
