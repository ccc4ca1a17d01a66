/*
 * Builds POST requests that send dashboard state as JSON to filter-related editor endpoints, and
 * turns their JSON replies into result objects. Each request class fills the inherited Json object
 * in its constructor. ResolvePostContent serializes that object when the request is sent, so Json
 * must be set before anything reads it. The filter values request also merges the dashboard's
 * global filters into the same object through AddGlobalFilters. Replies come back through
 * ProcessJSONResponse, which yields either a QuickFilterValuesResponse holding an error or values,
 * or a collection of Field objects.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using System.Collections.Generic;

namespace Infragistics
{
    /// <summary>
    /// Pairs an optional server error with the parsed filter values; whenever Error is set by the
    /// code here, Result stays null.
    /// </summary>
    public class QuickFilterValuesResponse
    {
        public ReportPlusError Error { get; set; }
        public ValuesResult Result { get; set; }
        public QuickFilterValuesResponse() { }
        /// <summary>
        /// Reads the "error" object first and parses the "filter" object into Result only when no
        /// error was found, so a reply carrying both yields just the error.
        /// </summary>
        public QuickFilterValuesResponse(Dictionary<string, object> json)
        {
            var errorJson = (Dictionary<string,object>)JsonUtility.LoadObject(json, "error");
            if(errorJson != null)
            { 
                Error = new ReportPlusError(errorJson);
            }
            var resultJson = (Dictionary<string, object>)JsonUtility.LoadObject(json, "filter");
            if (Error == null)
            {
                if(resultJson != null)
                {
                    Result = new ValuesResult(resultJson);
                }
            }
        }
    }

    public class ReportPlusFilterDataRequestBase : ReportPlusRequestBase
    {
        /// <summary>
        /// Request body shared by the subclasses; each subclass constructor must assign it before
        /// AddGlobalFilters or ResolvePostContent runs, since both dereference it.
        /// </summary>
        protected CPJSONObject Json;

        public ReportPlusFilterDataRequestBase(string contextId, string key, RequestSuccessBlock success, RequestErrorBlock error)
            : base(contextId, key, success, error) { }

        public override SessionHTTPMethod ResolveHTTPMethod()
        {
            return SessionHTTPMethod.POST;
        }
        public override SessionResponseType ResolveResponseType()
        {
            return SessionResponseType.JSON;
        }
        public override string ResolvePostContent()
        {
            return Json.ConvertToString();
        }
        public override void Error(CloudError error)
        {
            base.Error(error);
        }

        /// <summary>
        /// Writes global filters into Json. A date filter goes straight to the top-level
        /// "globalDateFilter" key, while tabular and XMLA filters are grouped under "globalFilters"
        /// as a map from filter Id to the JSON of that filter's selected items.
        /// </summary>
        protected void AddGlobalFilters(IDashboardDocument dashboard, CPList globalFilters)
        {
            var globalFiltersJson = new CPJSONObject();
            // A null list means the dashboard's own global filters are used; a list passed by the
            // caller, even an empty one, replaces them.
            if (globalFilters == null)
            {
                globalFilters = dashboard.GlobalFilters;
            }

            for (var i = 0; i < globalFilters.Count; i++)
            {
                var filter = globalFilters[i];
                // This check is not chained to the ones below, and its result is written into Json
                // directly rather than into globalFiltersJson.
                if (filter is DateGlobalFilter)
                {
                    this.Json.SetValueForKey("globalDateFilter", ((DateGlobalFilter)filter).ToJson());
                }
                if (filter is TabularGlobalFilter)
                {
                    var tabularFilter = (TabularGlobalFilter)filter;
                    // Example: a tabular filter with Id "region" and two selected items becomes
                    // the entry "region": [firstItemJson, secondItemJson].
                    var selectedItems = new CPList();
                    for (var j = 0; j < tabularFilter.SelectedItems.Count; j++)
                    {
                        var dsSelectedItem = tabularFilter.SelectedItems[j];
                        selectedItems.Add(dsSelectedItem.ToJson());
                    }
                    globalFiltersJson.SetValueForKey(tabularFilter.Id, selectedItems);
                }
                else if (filter is XmlaGlobalFilter)
                {
                    var xmlaGlobalFilter = (XmlaGlobalFilter)filter;
                    var selectedItems = new CPList();
                    for (var j = 0; j < xmlaGlobalFilter.SelectedItems.Count; j++)
                    {
                        var dsSelectedItem = xmlaGlobalFilter.SelectedItems[j];
                        selectedItems.Add(dsSelectedItem.ToJson());
                    }
                    globalFiltersJson.SetValueForKey(xmlaGlobalFilter.Id, selectedItems);
                }
            }

            // The "globalFilters" key is added only when at least one tabular or XMLA filter was
            // found, so a dashboard with just a date filter sends "globalDateFilter" alone.
            if (globalFiltersJson.GetKeys().Count > 0)
            {
                this.Json.SetJSONForKey("globalFilters", globalFiltersJson);
            }
        }
    }

    public class ReportPlusGetFilterFieldValuesRequest : ReportPlusFilterDataRequestBase
    {
        public override string ResolveAction()
        {
            return "dashboard/editor/filters/quick/values";
        }

        /// <summary>
        /// Sends the widget, the filter name, every dashboard data source and the quick-filter
        /// flag, then appends global filters; Json is created first because AddGlobalFilters writes
        /// into it.
        /// </summary>
        public ReportPlusGetFilterFieldValuesRequest(string contextId, Widget widget, IDashboardDocument dashboard, string filterName, bool isQuickFilter, RequestSuccessBlock success, RequestErrorBlock error)
            : base(contextId, "GetFilterValues", success, error)
        {
            this.Json = new CPJSONObject();

            this.Json.SetValueForKey("selectedWidget", widget.ToJson());
            this.Json.SetValueForKey("filterName", filterName);
            var dataSourcesJson = new CPList();
            var dataSources = dashboard.DataSources;
            for (var i = 0; i < dataSources.Count; i++)
            {
                // The cast requires every entry in DataSources to be a BaseDataSource; any other
                // type throws InvalidCastException.
                var ds = (BaseDataSource)dataSources[i];
                dataSourcesJson.Add(ds.ToJson());
            }
            this.Json.SetValueForKey("dataSources", dataSourcesJson);
            this.Json.SetValueForKey("isQuickFilter", isQuickFilter);
            this.AddGlobalFilters(dashboard, null);
        }
        /// <summary>
        /// Wraps the outcome in a QuickFilterValuesResponse; a null response yields one with both
        /// Error and Result null.
        /// </summary>
        public override object ProcessJSONResponse(CPJSONObject response)
        {
            ValuesResult result = null;
            ReportPlusError error = null;
            if (response != null) 
            {
                var errors  = response.ContainsKey("errors") ? response.ResolveJSONForKey("errors") : null;
                var comboBoxValues = response.ResolveObjectForKey("valuesResult");
                if(errors != null)
                {
                    // Errors arrive as an object keyed by name; only the first key's entry becomes
                    // the reported error, read from the capitalized "ErrorCode" and "ErrorMessage"
                    // fields.
                    var keys = errors.GetKeys();
                    if(keys.Count > 0)
                    {
                        var firstServerError = (string)keys[0];
                        var firstServeroErrorJson = CPJSONObject.CreateFromJSONObject(errors.ResolveObjectForKey(firstServerError)).JSONObject;
                        error = new ReportPlusError((ReportPlusErrorCode)JsonUtility.LoadInt(firstServeroErrorJson, "ErrorCode"), JsonUtility.LoadString(firstServeroErrorJson, "ErrorMessage"));
                    }
                }
                // Values from "valuesResult" are parsed only when no error was found, so an error
                // reply never carries partial results.
                if(error == null)
                { 
                    if (comboBoxValues != null)
                    {
                        result = new ValuesResult((Dictionary<string,object>)comboBoxValues);
                    }
                }
            }
            return new QuickFilterValuesResponse() { Result = result, Error = error };
        }
    }
    public class ReportPlusGetFilterSchemaRequest : ReportPlusFilterDataRequestBase
    {
        public override string ResolveAction()
        {
            return "dashboard/editor/filters/getschema";
        }
        /// <summary>
        /// Sends every given data source together with the item whose fields are requested and the
        /// forceRefresh flag as passed in.
        /// </summary>
        public ReportPlusGetFilterSchemaRequest(string contextId, CPList dataSources, BaseDataSourceItem dsItem, bool forceRefresh, RequestSuccessBlock success, RequestErrorBlock error)
            : base(contextId, "getSchema", success, error)
        {
            var dataSourcesJson = new CPList();
            for (var i = 0; i < dataSources.Count; i++)
            {
                var ds = (BaseDataSource)dataSources[i];
                dataSourcesJson.Add(ds.ToJson());
            }
            this.Json = new CPJSONObject();
            this.Json.SetValueForKey("userId", "");
            this.Json.SetValueForKey("dataSources", dataSourcesJson);
            this.Json.SetValueForKey("dataSourceItem", dsItem.ToJson());
            this.Json.SetValueForKey("forceRefresh", forceRefresh);
        }
        /// <summary>
        /// Converts each entry of the "values" list into a Field and returns a List&lt;Field&gt;; a
        /// null response gives an empty list.
        /// </summary>
        public override object ProcessJSONResponse(CPJSONObject response)
        {
            var fields = new List<Field>();
                if (response != null)
                {
                    var values = response.ResolveListForKey("values");
                    for (int i = 0; i < values.Count; i++)
                    {
                        var field = new Field((Dictionary<string, object>)NativeJSONUtility.ConvertJsonObjectToDictionary(values[i]));
                        fields.Add(field);
                    }
                }
            return fields;
        }
    }

    public class ReportPlusReferencedFieldsRequest : ReportPlusFilterDataRequestBase
    {
        public override string ResolveAction()
        {
            return "dashboard/editor/getreferencedfields";
        }
        /// <summary>
        /// The body holds only the selected widget's JSON.
        /// </summary>
        public ReportPlusReferencedFieldsRequest(string contextId, Widget widget, RequestSuccessBlock success, RequestErrorBlock error) : base(contextId, "getReferencedFields", success, error)
        {
            this.Json = new CPJSONObject();
            this.Json.SetValueForKey("selectedWidget", widget.ToJson());
        }
        /// <summary>
        /// Parses the same way as the schema request, but returns the fields in a CPList rather
        /// than a List&lt;Field&gt;, so callers must cast the result to the matching type.
        /// </summary>
        public override object ProcessJSONResponse(CPJSONObject response)
        {
            var fields = new CPList();
            if (response != null)
            {
                var values = response.ResolveListForKey("values");
                for (int i = 0; i < values.Count; i++)
                {
                    var field = new Field((Dictionary<string, object>)NativeJSONUtility.ConvertJsonObjectToDictionary(values[i]));
                    fields.Add(field);
                }
            }
            return fields;

        }
    }
}
