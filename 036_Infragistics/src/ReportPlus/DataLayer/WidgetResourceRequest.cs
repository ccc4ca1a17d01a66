/*
 * Requests one widget's data. It carries the widget, a resource context holding the dashboard's
 * data sources, and cache settings derived from the widget's expiration. The request is built
 * either through Create or from a JSON dictionary with "dataSources", "selectedWidget" and an
 * optional "refresh" flag. ToJson writes back only the first two keys.
 */
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine;
using Newtonsoft.Json;

namespace Infragistics.ReportPlus.DataLayer
{
    public class WidgetResourceRequest : IJSONDeserializable, IDataLayerDataSourceRequest, IJSONSerializable
    {
        public Widget Widget { get; private set; }
        public ResourceContext Context { get; private set; }
        public RequestCacheSettings CacheSettings { get; set; }

        public string WidgetId
        {
            get { return Widget.Id; }
        }

        public WidgetResourceRequest(Widget w, ResourceContext ctx)
        {
            Widget = w;
            Context = ctx;
            CreateCacheSettings();
        }

        private void CreateCacheSettings()
        {
            // Expiration counts minutes. With Expiration 30, cached data is accepted if it is no
            // older than 30 minutes before now. A zero or negative value, or a missing DataSpec,
            // skips the cache.
            if (Widget.DataSpec != null && Widget.DataSpec.Expiration > 0L)
            {
                CacheSettings = RequestCacheSettings.CreateNotOlderThanSettings(NativeDataLayerUtility.GetDateTimeWithMinutesFromNow(-Widget.DataSpec.Expiration));
                return;
            }
            CacheSettings = RequestCacheSettings.CreateSkipCacheSettings();
        }

        public WidgetResourceRequest(Dictionary<string, object> json)
        {
            string key = "Context";
            DTOUtil.Move(json, "dataSources", key, true);
            Context = new ResourceContext((Dictionary<string, object>)json[key]);
            Widget = (Widget)BaseWidget.FromJson((Dictionary<string, object>)json["selectedWidget"]);
            CreateCacheSettings();
            bool flag = JsonUtility.LoadBool(json, "refresh");
            // Runs after CreateCacheSettings, so a refresh replaces any expiration-based cutoff
            // with the current time.
            if (flag)
            {
                CacheSettings.NotOlderThan = DateTime.Now;
            }
        }

        public Dictionary<string, object> ToJson()
        {
            return new Dictionary<string, object>
            {
                {
                    "dataSources",
                    Context.ToJson()["DataSources"]
                },
                {
                    "selectedWidget",
                    Widget.ToJson()
                }
            };
        }

        public BaseRequestContext GetBaseRequestContext()
        {
            return Context;
        }

        public BaseDataSource GetResourceOrMainDataSource()
        {
            // Assumes Widget.DataSpec is set, because it is read here without a null check.
            return DashboardModelUtils.GetResourceOrMainDataSource(Widget.DataSpec.DataSourceItem, Context.DataSources);
        }

        public static WidgetResourceRequest Create(DashboardModel dashboardModel, Widget widget, string timezone)
        {
            ResourceContext ctxt = new ResourceContext();
            // The data sources are added one by one into the new context's own list. The timezone
            // is then set on that existing context through a nested initializer, which works even
            // though the Context setter is private.
            for (int i = 0; i < dashboardModel.DataSources.Count; i++)
            {
                ctxt.DataSources.Add(dashboardModel.DataSources[i]);
            }
            return new WidgetResourceRequest(widget, ctxt)
            {
                Context = 
                {
                    UserTimeZone = timezone
                }
            };
        }
    }
}
