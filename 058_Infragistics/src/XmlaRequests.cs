/*
 * Builds POST requests that browse an XMLA data source's dimensions, hierarchies, levels, sets,
 * measures and element paths, or search it, and parses their JSON replies.
 * ReportPlusXmlaRequestBase creates the request body in its constructor from the data source, item
 * and schema version, optionally adding an item name. Its ProcessJSONResponse turns each entry of
 * the reply's "values" list into a typed element through LoadXmlaElement, which each subclass
 * overrides. The search request builds the same base body with search options but reads "values"
 * as an object whose keys become the result.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using System;
using System.Collections.Generic;

namespace Infragistics
{
    public abstract class ReportPlusXmlaRequestBase : ReportPlusRequestBase
    {
        /// <summary>
        /// Body built once in the constructor; subclasses may add keys to it after base
        /// construction, as the element-path request does.
        /// </summary>
        protected CPJSONObject _json;

        /// <summary>
        /// itemName is stored under "itemName" only when not null. The dimensions and measures
        /// requests pass null, while the others pass a dimension, hierarchy or element unique name.
        /// </summary>
        public ReportPlusXmlaRequestBase(string contextId, string key, BaseDataSource ds, BaseDataSourceItem dsItem, DateTime? schemaVersion, string itemName, RequestSuccessBlock success, RequestErrorBlock error)
            : base(contextId, key, success, error)
        {
            _json = CreateRequestJson(ds, dsItem, schemaVersion);
            if (itemName != null)
            {
                JsonUtility.SaveObject(_json.JSONObject, "itemName", itemName);
            }
        }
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
            return _json.ConvertToString();
        }

        protected abstract object LoadXmlaElement(Dictionary<string, object> json);

        /// <summary>
        /// Public and static so that the search request, which does not derive from this class, can
        /// build the identical body with "dataSource", "dataSourceItem" and "schemaVersion".
        /// </summary>
        public static CPJSONObject CreateRequestJson(BaseDataSource ds, BaseDataSourceItem dsItem, DateTime? schemaVersion )
        { 
            CPJSONObject json = new CPJSONObject();
            var jdic = json.JSONObject;
            JsonUtility.SaveJsonObject(jdic, "dataSource", ds);
            JsonUtility.SaveJsonObject(jdic, "dataSourceItem", dsItem);
            JsonUtility.SaveJsonObject(jdic, "schemaVersion", schemaVersion);
            return json;
        }
        /// <summary>
        /// Returns an XmlaElementsResponse whose Result is null on error or when "values" is
        /// absent, an empty list when "values" is empty, and otherwise the loaded elements.
        /// </summary>
        public override object ProcessJSONResponse(CPJSONObject response)
        {
            ReportPlusError error = null;
            CPList elements = null;
            if (response != null)
            {
                var jerror = response.ContainsKey("error") ? response.ResolveJSONForKey("error") : null;
                var jlist = response.ContainsKey("values") ? response.ResolveListForKey("values") : null;

                if (jerror != null)
                {
                    // The error fields here are lower-case "errorCode" and "errorMessage".
                    error = new ReportPlusError((ReportPlusErrorCode)JsonUtility.LoadInt(jerror.JSONObject, "errorCode"), JsonUtility.LoadString(jerror.JSONObject, "errorMessage"));
                }

                if (error == null && jlist != null)
                {
                    var count = jlist.Count;
                    elements = new CPList();
                    for (var i = 0; i < count; i++)
                    {
                        // Each list entry must be a JSON object; the cast throws if the reply
                        // holds anything else.
                        var json = (Dictionary<string, object>)jlist[i];
                        var element = LoadXmlaElement(json);
                        // Entries for which the subclass returns null are dropped, so Result can
                        // be shorter than the reply's list.
                        if (element != null)
                        {
                            elements.Add(element);
                        }
                    }
                }
            }

            return new XmlaElementsResponse() { Result = elements, Error = error };
        }
    }

    /// <summary>
    /// Result holds whatever the producing request's LoadXmlaElement built, so its item type
    /// depends on which request was sent.
    /// </summary>
    public class XmlaElementsResponse
    {
        public ReportPlusError Error { get; set; }
        public CPList Result { get; set; }
    }

    public class ReportPlusXmlaDimensionsRequest : ReportPlusXmlaRequestBase
    {
        public ReportPlusXmlaDimensionsRequest(string contextId, string key, BaseDataSource ds, BaseDataSourceItem dsItem, DateTime? schemaVersion, RequestSuccessBlock success, RequestErrorBlock error)
            : base(contextId, key, ds, dsItem, schemaVersion, null, success, error) { }
        public override string ResolveAction()
        {
            return "Dashboard/editor/xmla/dimensions";
        }
        protected override object LoadXmlaElement(Dictionary<string, object> json)
        {
            return new XmlaDimension(json);
        }
    }
    public class ReportPlusXmlaHierarchiesRequest : ReportPlusXmlaRequestBase
    {
        /// <summary>
        /// dimensionUniqueName is sent as "itemName" through the base constructor.
        /// </summary>
        public ReportPlusXmlaHierarchiesRequest(string contextId, string key, BaseDataSource ds, BaseDataSourceItem dsItem, DateTime? schemaVersion, string dimensionUniqueName, RequestSuccessBlock success, RequestErrorBlock error)
            : base(contextId, key, ds, dsItem, schemaVersion, dimensionUniqueName, success, error) { }
        public override string ResolveAction()
        {
            return "Dashboard/editor/xmla/hierarchies";
        }
        protected override object LoadXmlaElement(Dictionary<string, object> json)
        {
            return new XmlaHierarchy(json);
        }
    }
    public class ReportPlusXmlaLevelsRequest : ReportPlusXmlaRequestBase
    {
        /// <summary>
        /// hiearchyUniqueName is sent as "itemName" through the base constructor.
        /// </summary>
        public ReportPlusXmlaLevelsRequest(string contextId, string key, BaseDataSource ds, BaseDataSourceItem dsItem, DateTime? schemaVersion, string hiearchyUniqueName, RequestSuccessBlock success, RequestErrorBlock error)
            : base(contextId, key, ds, dsItem, schemaVersion, hiearchyUniqueName, success, error) { }
        public override string ResolveAction()
        {
            return "Dashboard/editor/xmla/hierarchylevels";
        }
        protected override object LoadXmlaElement(Dictionary<string, object> json)
        {
            return new XmlaHierarchyLevel(json);
        }
    }
    public class ReportPlusXmlaDimensionElementPathRequest : ReportPlusXmlaRequestBase
    {
        /// <summary>
        /// The element's unique name goes to "itemName" through the base constructor, and the whole
        /// element is then added under "item". The element must not be null, since its UniqueName
        /// is read before the body exists.
        /// </summary>
        public ReportPlusXmlaDimensionElementPathRequest(string contextId, string key, BaseDataSource ds, BaseDataSourceItem dsItem, DateTime? schemaVersion, XmlaDimensionElement element, RequestSuccessBlock success, RequestErrorBlock error)
            : base(contextId, key, ds, dsItem, schemaVersion, element.UniqueName, success, error)
        {
            var jdic = _json.JSONObject;
            JsonUtility.SaveJsonObject(jdic, "item", element);
        }
        public override string ResolveAction()
        {
            return "Dashboard/editor/xmla/dimensionelementpath";
        }
        protected override object LoadXmlaElement(Dictionary<string, object> json)
        {
            return XmlaDimensionElement.FromJson(json);
        }
    }
    public class ReportPlusXmlaSetsRequest : ReportPlusXmlaRequestBase
    {
        public ReportPlusXmlaSetsRequest(string contextId, string key, BaseDataSource ds, BaseDataSourceItem dsItem, DateTime? schemaVersion, string dimensionUniqueName, RequestSuccessBlock success, RequestErrorBlock error)
            : base(contextId, key, ds, dsItem, schemaVersion, dimensionUniqueName, success, error) { }
        public override string ResolveAction()
        {
            return "Dashboard/editor/xmla/sets";
        }
        protected override object LoadXmlaElement(Dictionary<string, object> json)
        {
            return new XmlaSet(json);
        }
    }
    public class ReportPlusXmlaMeasuresRequest : ReportPlusXmlaRequestBase
    {
        public ReportPlusXmlaMeasuresRequest(string contextId, string key, BaseDataSource ds, BaseDataSourceItem dsItem, DateTime? schemaVersion, RequestSuccessBlock success, RequestErrorBlock error)
            : base(contextId, key, ds, dsItem, schemaVersion, null, success, error) { }
        public override string ResolveAction()
        {
            return "Dashboard/editor/xmla/measures";
        }
        protected override object LoadXmlaElement(Dictionary<string, object> json)
        {
            return new XmlaMeasure(json);
        }
    }
    /// <summary>
    /// Derives straight from ReportPlusRequestBase, so it repeats the POST, JSON and body plumbing
    /// itself and reuses only CreateRequestJson for the shared keys.
    /// </summary>
    public class ReportPlusXmlaSearchRequest : ReportPlusRequestBase
    {
        protected CPJSONObject _json;

        public ReportPlusXmlaSearchRequest(string contextId, string key, BaseDataSource ds, BaseDataSourceItem dsItem, DateTime? schemaVersion, bool showLevels, bool showSets, string searchTerm, RequestSuccessBlock success, RequestErrorBlock error)
            : base(contextId, key, success, error)
        {
            _json = ReportPlusXmlaRequestBase.CreateRequestJson(ds, dsItem, schemaVersion);
            var jdic = _json.JSONObject;
            // Adds the two flags and the search term on top of the shared body keys.
            JsonUtility.SaveBool(jdic, "showLevels", showLevels);
            JsonUtility.SaveBool(jdic, "showSets", showSets);
            JsonUtility.SaveObject(jdic, "searchTerm", searchTerm);
        }
        public override string ResolveAction()
        {
            return "Dashboard/editor/xmla/search";
        }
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
            return _json.ConvertToString();
        }
        /// <summary>
        /// Result is a CPDictionary keyed by the names found under "values"; the values of the
        /// reply are discarded and only its keys are kept. Result stays null on error or when
        /// "values" is absent.
        /// </summary>
        public override object ProcessJSONResponse(CPJSONObject response)
        {
            ReportPlusError error = null;
            CPDictionary elements = null;
            if (response != null)
            {
                var jerror = response.ContainsKey("error") ? response.ResolveJSONForKey("error") : null;
                // Here "values" is read as an object rather than as a list, unlike in the base
                // class.
                var jvalues = response.ContainsKey("values") ? response.ResolveJSONForKey("values") : null;

                if (jerror != null)
                {
                    error = new ReportPlusError((ReportPlusErrorCode)JsonUtility.LoadInt(jerror.JSONObject, "errorCode"), JsonUtility.LoadString(jerror.JSONObject, "errorMessage"));
                }

                if (error == null && jvalues != null)
                {
                    elements = new CPDictionary();
                    var keys = jvalues.GetKeys();
                    for (int i = 0, icount = keys.Count; i < icount; i++)
                    {
                        elements[(string)keys[i]] = "";
                    }
                }
            }
            return new XmlaSearchElementsResponse() { Result = elements, Error = error };
        }
    }
    /// <summary>
    /// Result holds the names found by the search as dictionary keys; Error is set instead when the
    /// server reported a failure.
    /// </summary>
    public class XmlaSearchElementsResponse
    {
        public ReportPlusError Error { get; set; }
        public CPDictionary Result { get; set; }
    }
}
