/*
 * Asks dashboard/editor/widget/loadresource for one widget's resource and returns a
 * ReportPlusResourceResult. The POST body carries every data source rewritten with a provider id
 * for the dashboard's context, plus the dashboard id, the widget and the refresh flag. The reply
 * is requested as a string holding JSON. An "error" object yields a result that carries only a
 * ReportPlusError; otherwise the "value" object supplies the widget id, URL and content type.
 * Errors are returned inside the result object rather than passed to this.Error.
 */
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
namespace Infragistics
{
    /// =========================================================
    /// Request handles post call to dashboard/editor/widget/loadresource
    /// =========================================================
    public class ReportPlusGetWidgetResourceRequest : InfragisticsAPIRequestBase
    {
        /// <summary>
        /// Unlike _widget, the dashboard is held without the Weak attribute.
        /// </summary>
        IDashboardDocument _dashboard;
        bool _refresh;
        [Weak]
        Infragistics.ReportPlus.DashboardModel.Widget _widget;
        //=========================================
        /// Constructor
        public ReportPlusGetWidgetResourceRequest (
            string contextId, 
            IDashboardDocument dashboard, 
            Infragistics.ReportPlus.DashboardModel.Widget widget,
            bool refresh,
            RequestSuccessBlock success, 
            RequestErrorBlock error
        ) : base(contextId, "ReportPlusGetWidgetResourceRequest", success, error)
        {
            _dashboard = dashboard;
            _widget = widget;
            _refresh = refresh;
        }


        //=========================================
        /// resolve the api action
        public override string ResolveAction ()
        {
            return "dashboard/editor/widget/loadresource";
        }


        public override SessionHTTPMethod ResolveHTTPMethod()
        {
            return SessionHTTPMethod.Post;
        }


        /// <summary>
        /// For native implementer to override and inform the requested response type
        /// </summary>
        public override SessionResponseType ResolveResponseType()
        {
            return SessionResponseType.String; // JSON string is returned from API in a string value
        }


        public override string ResolvePostContent()
        {
            CPJSONObject data = new CPJSONObject();
            var dataSources = new CPList();

            // Each data source is swapped for the one GenerateDataSourceWithProviderId returns for
            // the dashboard's context before it is serialized.
            for (int count = _dashboard.DataSources.Count, i = 0; i < count; i++)
            {
                BaseDataSource dataSource = (BaseDataSource)_dashboard.DataSources[i];
                BaseDataSource providerDataSource = RPDatasourceHelper.GenerateDataSourceWithProviderId(_dashboard.ContextId, dataSource);
                dataSources.Add(providerDataSource.ToJson());
            }
            data.SetValueForKey("dashboardId", _dashboard.Identifier);
            data.SetValueForKey("dataSources", dataSources);
            data.SetValueForKey("selectedWidget", _widget.ToJson());
            data.SetValueForKey("refresh", _refresh);

            return data.ConvertToString();
        }


        /// <summary>
        /// process response
        /// </summary>
        public override object ProcessJSONResponse(CPJSONObject response)
        {
            ReportPlusError error = null;
            if (response != null)
            {
                // An "error" object ends processing with an error-only result, and its integer
                // errorCode is cast directly to ReportPlusErrorCode.
                CPJSONObject err = response.ContainsKey("error") ? response.ResolveJSONForKey("error") : null;
                if (err != null)
                {
                    int errorCode = err.JSONObject.LoadInt("errorCode");
                    // additionalInfo is passed along only when present; otherwise the two-argument
                    // ReportPlusError constructor is used.
                    if (err.JSONObject.ContainsKey("additionalInfo"))
                    {
                        error = new ReportPlusError((ReportPlusErrorCode)errorCode, err.JSONObject.LoadString("errorMessage"), null, (Dictionary<string, object>)err.JSONObject.LoadObject("additionalInfo"));
                    }
                    else
                    {
                        error = new ReportPlusError((ReportPlusErrorCode)errorCode, err.JSONObject.LoadString("errorMessage"));
                    }
                    var errorResult = new ReportPlusResourceResult(error);
                    return  errorResult;
                }
            }
            // Without an error, the reply must carry a "value" object whose WidgetId, Url and
            // ContentType fill the result.
            return new ReportPlusResourceResult(response.ResolveJSONForKey("value").JSONObject);
        }
    }
}
