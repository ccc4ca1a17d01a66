/*
 * Builds the POST to dashboard/editor/widget/data for one widget and turns the reply into a
 * WidgetRequestDataResult. The body combines the dashboard id and refresh flag, every dashboard
 * data source rewritten with a provider id, the widget itself, optional row and cell limits, and
 * paging values taken from WidgetWrapper. It also adds the local time zone and language and the
 * dashboard's global filters. WidgetWrapper is a public field, so it must be set before the body
 * is resolved for paging to be included. On reply, a "value" becomes a resource or table;
 * otherwise an "error" becomes a ReportPlusGetDataError tied to the widget id.
 */
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
namespace Infragistics
{
    /// =========================================================
    /// Request handles post call to dashboard/editor/widget/data
    /// =========================================================
    public class ReportPlusGetWidgetDataRequest : ReportPlusDataRequestBase
    {
        /// <summary>
        /// Captured from the dashboard at construction, so a later change to the dashboard
        /// identifier does not reach the body.
        /// </summary>
        string _id;
        bool _refresh;
        [Weak]
        IDashboardDocument _dashboard;
        int? _maxRows;
        int? _maxCells;
        /// <summary>
        /// When true, global filters flagged as cross filters are left out of the body.
        /// </summary>
        bool _excludeCrossFilters;
        [Weak]
        Infragistics.ReportPlus.DashboardModel.Widget _widget;
        /// <summary>
        /// Optional. Only its paging settings are read, and only when paging is enabled.
        /// </summary>
        [Weak]
        public WidgetWrapper WidgetWrapper;
        //=========================================
        /// Constructor
        public ReportPlusGetWidgetDataRequest (
            string contextId, 
            IDashboardDocument dashboard, 
            Infragistics.ReportPlus.DashboardModel.Widget widget,
            bool refresh,
            int? maxRows, 
            int? maxCells, 
            bool excludeCrossFilters, 
            RequestSuccessBlock success, 
            RequestErrorBlock error
        ) : base(contextId, "ReportPlusGetWidgetDataRequest", success, error)
        {
            // The dashboard is dereferenced here, so a null dashboard fails at construction.
            _id = dashboard.Identifier;
            _dashboard = dashboard;
            _widget = widget;
            _refresh = refresh;
            _maxRows = maxRows;
            _maxCells = maxCells;
            _excludeCrossFilters = excludeCrossFilters;
        }


        //=========================================
        /// resolve the api action
        public override string ResolveAction ()
        {
            return "dashboard/editor/widget/data";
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
            data.SetValueForKey("refresh", _refresh);
            var dataSources = new CPList();

            // The count is read once before the loop. Each data source is replaced by the one
            // GenerateDataSourceWithProviderId returns for the dashboard's context, and that one
            // is serialized.
            for (int count = _dashboard.DataSources.Count, i = 0; i < count; i++)
            {
                BaseDataSource dataSource = (BaseDataSource)_dashboard.DataSources[i];
                BaseDataSource providerDataSource = RPDatasourceHelper.GenerateDataSourceWithProviderId(_dashboard.ContextId, dataSource);
                dataSources.Add(providerDataSource.ToJson());
            }
            data.SetValueForKey("dataSources", dataSources);
            data.SetValueForKey("selectedWidget", _widget.ToJson());
            // The maxRows and maxCells keys are omitted entirely when their limit is null.
            if (!NativeNullableUtility.IsNull(_maxRows))
            {
                data.SetValueForKey("maxRows", _maxRows);
            }
            if (!NativeNullableUtility.IsNull(_maxCells))
            {
                data.SetValueForKey("maxCells", _maxCells);
            }

            // Paging keys are sent only when a wrapper is attached and paging is on. For example,
            // a page size of 50 and a start index of 100 are written as they are.
            if (this.WidgetWrapper != null && this.WidgetWrapper.PagingEnabled)
            {
                data.SetValueForKey("pagingPageSize", this.WidgetWrapper.PagingPageSize);
                data.SetValueForKey("pagingStartIndex", this.WidgetWrapper.PagingStartIndex);
            }

            data.SetValueForKey("timezone", NativeDataLayerUtility.GetCurrentTimeZone());
            data.SetValueForKey("userLanguage", NativeDataLayerUtility.GetUserLanguage());
            // Global filters are added last. AddGlobalFilters may also add a top-level
            // "globalDateFilter" key to this same object.
            AddGlobalFilters(data, _dashboard.GlobalFilters);
            return data.ConvertToString();
        }


        /// <summary>
        /// process response
        /// </summary>
        public override object ProcessJSONResponse(CPJSONObject response)
        {
            var result = new WidgetRequestDataResult();

            // A "value" object takes precedence over an "error", and the error is checked only
            // when no value is present. A reply with neither leaves ResultTable, ResultResource
            // and Error all null.
            var data = response.ContainsKey("value") ? response.ResolveJSONForKey("value") : null;
            if (data != null)
            {
                // As in the shared data handling, a "Url" key marks a resource rather than a
                // table.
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
            // The trial and grace flags are read from every reply, whether it carried data, an
            // error or neither.
            result.Trial = response.ResolveBoolForKey("__trial");
            result.GracePeriod = response.ResolveBoolForKey("__grace");
            return result;
        }


        /// <summary>
        /// Adds the dashboard's global filters to json. A date filter becomes a top-level
        /// "globalDateFilter" entry. Tabular and XMLA filters become lists of selected items, keyed
        /// by filter id, under "globalFilters".
        /// </summary>
        protected void AddGlobalFilters(CPJSONObject json, CPList globalFilters)
        {
            var globalFiltersJson = new CPJSONObject();

            for (int i = 0; i < globalFilters.Count; i++)
            {
                GlobalFilter gFilter = (GlobalFilter)globalFilters[i];
                // A filter is kept unless cross filters are excluded and this filter is a cross
                // filter.
                if (!_excludeCrossFilters || !gFilter.IsCrossFilter)
                {
                    if (gFilter is DateGlobalFilter)
                    {
                        var dateFilter = (DateGlobalFilter)gFilter;
                        // If more than one date filter passes, each overwrites the previous entry,
                        // so the last one is sent.
                        json.SetValueForKey("globalDateFilter", dateFilter.ToJson());
                        if (dateFilter.CustomDateRange != null)
                        {
                            // The From and To dates in the serialized CustomDateRange are
                            // rewritten in JsonUtility's date format. An end with no value keeps
                            // whatever ToJson wrote for it.
                            Dictionary<string, object> customDateRangeJson = (Dictionary<string, object>)((Dictionary<string, object>)json.JSONObject["globalDateFilter"])["CustomDateRange"];
                            if (dateFilter.CustomDateRange.From.HasValue)
                            {
                                customDateRangeJson["From"] = JsonUtility.SaveDateToJson(dateFilter.CustomDateRange.From.Value);
                            }
                            if (dateFilter.CustomDateRange.To.HasValue)
                            {
                                customDateRangeJson["To"] = JsonUtility.SaveDateToJson(dateFilter.CustomDateRange.To.Value);
                            }
                        }
                    }
                    // A filter with no selected items still gets an entry, holding an empty list.
                    if (gFilter is TabularGlobalFilter)
                    {
                        var filter = (TabularGlobalFilter)gFilter;
                        CPList json1 = new CPList();
                        for (int s = 0; s < filter.SelectedItems.Count; s++)
                        {
                            var item = filter.SelectedItems[s];
                            json1.Add(item.ToJson());
                        }
                        globalFiltersJson.SetValueForKey(gFilter.Id, json1);
                    }
                    else if (gFilter is XmlaGlobalFilter)
                    {
                        var filter = (XmlaGlobalFilter)gFilter;
                        CPList json1 = new CPList();
                        for (int s = 0; s < filter.SelectedItems.Count; s++)
                        {
                            var item = filter.SelectedItems[s];
                            json1.Add(item.ToJson());
                        }
                        globalFiltersJson.SetValueForKey(gFilter.Id, json1);
                    }
                }

            }

            // The "globalFilters" key is added only when at least one tabular or XMLA filter
            // passed, so an empty object is never sent.
            if (globalFiltersJson.GetKeys().Count > 0)
            {
                json.SetJSONForKey("globalFilters", globalFiltersJson);
            }
        }
    }

}
