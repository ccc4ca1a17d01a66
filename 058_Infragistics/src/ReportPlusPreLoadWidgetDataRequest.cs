/*
 * Posts to dashboard/editor/widget/preloaddata for one widget and returns a
 * WidgetRequestDataResult. The body is a smaller form of the widget data body: the dashboard id,
 * every data source rewritten with a provider id for the dashboard's context, the widget, and an
 * optional cell limit. It has no refresh flag, row limit, paging, time zone, language or global
 * filters. The reply handling overrides the shared multi-widget parsing with single-value
 * handling: a "value" becomes a resource or table; otherwise an "error" becomes a
 * ReportPlusGetDataError for the widget. Trial and grace flags are not read.
 */
using System;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
namespace Infragistics
{
    /// =========================================================
    /// Request handles post call to dashboard/editor/widget/preloaddata
    /// =========================================================
    public class ReportPlusPreLoadWidgetDataRequest : ReportPlusDataRequestBase
    {
        /// <summary>
        /// Copied from the dashboard identifier at construction, so the dashboard must not be null.
        /// </summary>
        string _id;
        [Weak]
        IDashboardDocument _dashboard;
        int? _maxCells;
        [Weak]
        Infragistics.ReportPlus.DashboardModel.Widget _widget;
        //=========================================
        /// Constructor
        public ReportPlusPreLoadWidgetDataRequest (
            string contextId, 
            IDashboardDocument dashboard, 
            Infragistics.ReportPlus.DashboardModel.Widget widget,
            int? maxCells, 
            RequestSuccessBlock success, 
            RequestErrorBlock error
        ) : base(contextId, "ReportPlusPreLoadWidgetDataRequest", success, error)
        {
            _id = dashboard.Identifier;
            _dashboard = dashboard;
            _widget = widget;
            _maxCells = maxCells;
        }


        //=========================================
        /// resolve the api action
        public override string ResolveAction ()
        {
            return "dashboard/editor/widget/preloaddata";
        }


        public override SessionHTTPMethod ResolveHTTPMethod()
        {
            return SessionHTTPMethod.Post;
        }


        public override SessionContentType ResolveContentType()
        {
            return SessionContentType.JSON;
        }


        public override string ResolvePostContent()
        {
            CPJSONObject data = new CPJSONObject();
            data.SetValueForKey("dashboardId", _id);
            var dataSources = new CPList();

            // The count is read once before the loop, so data sources added while it runs are not
            // included.
            for (int count = _dashboard.DataSources.Count, i = 0; i < count; i++)
            {
                BaseDataSource dataSource = (BaseDataSource)_dashboard.DataSources[i];
                BaseDataSource providerDataSource = RPDatasourceHelper.GenerateDataSourceWithProviderId(_dashboard.ContextId, dataSource);
                dataSources.Add(providerDataSource.ToJson());
            }
            data.SetValueForKey("dataSources", dataSources);
            data.SetValueForKey("selectedWidget", _widget.ToJson());

            // maxCells is written only when it is non-null.
            if (!NativeNullableUtility.IsNull(_maxCells))
            {
                data.SetValueForKey("maxCells", _maxCells);
            }

            return data.ConvertToString();
        }


        /// <summary>
        /// process response
        /// </summary>
        public override object ProcessJSONResponse(CPJSONObject response)
        {
            var result = new WidgetRequestDataResult();

            // A reply with neither "value" nor "error" returns a result whose table, resource and
            // error are all null.
            var data = response.ContainsKey("value") ? response.ResolveJSONForKey("value") : null;
            if (data != null)
            {
                // A "Url" key marks a resource; any other value is parsed as a data table.
                if (data.ContainsKey("Url"))
                {
                    result.ResultResource = new ReportPlusResourceResult(data.JSONObject);
                }
                else
                {
                    result.ResultTable = new DataTableResult(data.JSONObject);
                }
            }
            else
            {
                CPJSONObject err = response.ContainsKey("error") ? response.ResolveJSONForKey("error") : null;
                if (err != null)
                {
                    result.Error = new ReportPlusGetDataError(_widget.Id, err.JSONObject);
                }

            }
            return result;
        }
    }

}
