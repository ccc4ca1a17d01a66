/*
 * Hosts an embedded browser page where the user picks a remote dataset, and turns that pick into a
 * selected data source description. The page signals a choice by navigating to a
 * "js-frame:owner:dataset" address. Both the frame-load-start and load-error events pass that
 * address to HandleUrl, which queries the dataset's table list over HTTP, takes the first table,
 * and builds a REST resource data source paired with a JSON data source. The result goes to the
 * handler given at construction, on the main thread.
 */
using System;
using System.Collections.Generic;
using System.Runtime.CompilerServices;
using System.Net;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.ML;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using Infragistics.ReportPlus.Translations;
using Infragistics.Theming;
using Infragistics.Theming.Translations;
using Infragistics.UI.Charts.ViewModelGen.ML;

using Infragistics.ReportPlus.DashboardModel;
using TorraRix;
using Reveal.UI.Controls;
using CefSharp.Wpf;

namespace Infragistics
{
    public class DataWorldSelectorView : CPViewBase
    {
        /// <summary>
        /// Property keys and HTTP method values used when configuring the REST resource data source
        /// in HandleUrl.
        /// </summary>
        public static String MethodPropertyName = "Method";
        public static String HeadersPropertyName = "Headers";
        public static String BodyPropertyName = "Body";
        public static String ContentTypePropertyName = "Content-Type";

        public static String GetMethod = "GET";
        public static String PostMethod = "POST";
        public static String PutMethod = "PUT";

        private WPFWebBrowser _webBrowser;
        private ObjectBlock _handler;

        public DataWorldSelectorView(String contextId, ObjectBlock handler) : base(contextId)
        {
            _handler = handler;

            _webBrowser = new WPFWebBrowser();
            _webBrowser.FrameLoadStart += WebBrowser_FrameLoadStart;
            _webBrowser.LoadError += WebBrowser_LoadError;
            AddSubview(_webBrowser);

            LoadUrl("https://downloads.vendor.example/tmp/testdataworld.html?3");
        }

        /// <summary>
        /// Defers the load until the browser has initialized, so it can be called straight from the
        /// constructor; a null url loads nothing.
        /// </summary>
        private void LoadUrl(String url)
        {
            if (url != null)
            {
                void action()
                {
                    _webBrowser.Load(url);
                }

                _webBrowser.ExecuteAfterBrowserInitialized(action);
            }
        }

        private void WebBrowser_FrameLoadStart(object sender, CefSharp.FrameLoadStartEventArgs e)
        {
            HandleUrl(e.Url);
        }

        /// <summary>
        /// Load failures also go through HandleUrl, so a js-frame address is still recognized when
        /// the browser cannot load it as a page.
        /// </summary>
        private void WebBrowser_LoadError(object sender, CefSharp.LoadErrorEventArgs e)
        {
            HandleUrl(e.FailedUrl);
        }

        private void HandleUrl(String url)
        {
            Console.Out.WriteLine("Navigating to: " + url);

            // Addresses without the js-frame: prefix are only logged. For
            // "js-frame:ownerA:datasetB" the split yields owner ownerA and dataset key datasetB,
            // and each is escaped before it goes into the request path.
            if (url.StartsWith("js-frame:"))
            {
                String[] tokens = url.Split(":");
                String owner = Uri.EscapeDataString(tokens[1]);
                String apiKey = Uri.EscapeDataString(tokens[2]);

                try
                {
                using (WebClient client = new System.Net.WebClient())
                {
                    client.Headers.Add("Authorization", "Bearer <DATA_WORLD_API_TOKEN>");
                    // Downloads the SQL result that lists the dataset's tables, parses it as JSON
                    // and takes the tableId of the first row. That table name then serves as the
                    // data source id, the item title and the table named in the final query.
                    var response = (String) ((Dictionary<string, object>) ((CPList) NativeJSONUtility.Parse(client.DownloadString("https://api.data.world/v0/sql/" + owner + "/" + apiKey + "?includeTableSchema=false&query=SELECT%20%2A%20FROM%20Tables")))[0])["tableId"];
                    Console.Out.WriteLine("Table: " + response);

                    SelectedDataSourceItemInfo dsInfo = new SelectedDataSourceItemInfo();
                    // The resource data source performs an authenticated GET for the chosen
                    // table's rows. Its headers repeat the lookup's authorization, written in
                    // name=value form.
                    DataSource resourceDataSource = new DataSource();
                    resourceDataSource.Provider = ProviderKeys.RESTProviderKey;
                    resourceDataSource.Properties.SetObjectValue("Url", "https://api.data.world/v0/sql/" + owner + "/" + apiKey + "?includeTableSchema=false&query=SELECT%20%2A%20FROM%20" + Uri.EscapeDataString(response ?? ""));
                    resourceDataSource.Properties.SetObjectValue(MethodPropertyName, GetMethod);
                    var headers = new CPList();
                    headers.Add("Authorization=Bearer <DATA_WORLD_API_TOKEN>");
                    headers.Add("Accept=application/json");
                    resourceDataSource.Properties.SetObjectValue(HeadersPropertyName, headers);
                    resourceDataSource.Properties.SetBoolValue(EngineConstants.UseAnonymousAuthentication, true);
                    resourceDataSource.Id = response;

                    // The JSON data source interprets what the resource returns. The item points
                    // at it and, through ResourceItem, at the URL to fetch, so the two sources
                    // work as a pair.
                    DataSource jsonDataSource = new DataSource();
                    jsonDataSource.Id = ProviderKeys.JsonDataKey;
                    jsonDataSource.Provider = ProviderKeys.JsonProviderKey;

                    DataSourceItem item = new DataSourceItem();
                    item.Title = response;
                    item.DataSourceId = jsonDataSource.Id;
                    item.HasTabularData = true;

                    DataSourceItem resourceItem = new DataSourceItem();
                    resourceItem.DataSourceId = resourceDataSource.Id;
                    resourceItem.Properties.SetObjectValue("Url", (String) resourceDataSource.Properties.GetObjectValue("Url"));

                    item.ResourceItem = resourceItem;

                    dsInfo.ResourceSource = resourceDataSource;
                    dsInfo.DataSource = jsonDataSource;
                    dsInfo.DataSourceItem = item;

                    // Marshals the handler call onto the main thread, since browser events can
                    // arrive on another thread.
                    NativeThreadUtility.ExecuteOnMainThread(() =>
                    {
                        _handler(dsInfo);
                    });
                }
                }
                catch (Exception ex)
                {
                    // Any failure in the lookup or parsing is only logged, and the handler is not
                    // called.
                    Console.Out.WriteLine("Dataset selection failed: " + ex.Message);
                }
            }
        }

        /// <summary>
        /// Keeps the browser filling the whole view.
        /// </summary>
        public override void SizeChanged(Double w, Double h)
        {
            base.SizeChanged(w, h);
            MeasureView(_webBrowser, 0, 0, w, h);
        }
    }
}
