using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics.ReportPlus.DataLayer
{
    /// <summary>
    /// DashboardContext contains information about the dashboard such as global filters/field values and variable values
    /// </summary>
    public class DashboardContext : RequestContext
    {
        /// <summary>
        /// DateGlobalFilter is the raw DateGlobalFilter configuration use to construct the start and end date
        /// </summary>
        public DateGlobalFilter DateGlobalFilter { get; set; }

        /// <summary>
        /// Dictionary of global field filters, the key is the global filter ID and the value is
        /// a list of GlobalFilterSelectedItem
        /// </summary>
        public Dictionary<string, object> GlobalFiltersContext { get; set; }

        /// <summary>
        /// Dictionary to store dashboard variable values where the key is the variable key and the value is the variable value
        /// </summary>
        public Dictionary<string, object> GlobalVariablesContext { get; set; }
        #region Constructor

        /// <summary>
        /// The default constructor used to create an empty DashboardContext.
        /// </summary>
        public DashboardContext()
        {
            GlobalFiltersContext = new Dictionary<string, object>();
            GlobalVariablesContext = new Dictionary<string, object>();
        }

        /// <summary>
        /// Construct a DashboardContext from a json representation.
        /// </summary>
        /// <param name="json"></param>
        public DashboardContext(IReadOnlyDictionary<string, object> json)
            : base(json)
        {
            // Starts empty so a missing "GlobalFiltersContext" key still leaves a usable
            // dictionary.
            GlobalFiltersContext = new Dictionary<string, object>();

            if (JsonUtility.ContainsKey(json, "GlobalFiltersContext"))
            {
                var globalFiltersDict = NativeDataLayerUtility.GetJsonObject(json["GlobalFiltersContext"]);
                List<string> globalFiltersKeys = NativeDataLayerUtility.GetJsonKeysList(globalFiltersDict);
                for (int i = 0; i < globalFiltersKeys.Count; i++)
                {
                    var globalFilterKey = globalFiltersKeys[i];
                    // Each key maps to a list of selected-item objects, rebuilt in order.
                    CPList globalFilters = NativeDataLayerUtility.GetJsonList(globalFiltersDict, globalFilterKey);
                    var globalFiltersCount = globalFilters.Count;
                    List<GlobalFilterSelectedItem> globalFiltersList = new List<GlobalFilterSelectedItem>();
                    for (var j = 0; j < globalFiltersCount; j++)
                    {
                        globalFiltersList.Add(new GlobalFilterSelectedItem(NativeDataLayerUtility.GetJsonObject(globalFilters[j])));
                    }

                    // Filters with no selected items are left out, so every stored key has at
                    // least one item.
                    if (globalFiltersList.Count > 0)
                    {
                        GlobalFiltersContext[globalFilterKey] = globalFiltersList;
                    }

                }
            }

            // Variables are stored as a typed dictionary in JSON and flattened to plain values
            // here; without the key an empty dictionary is used.
            var globalVariables = JsonUtility.LoadTypedDictionary(json, "GlobalVariablesContext");
            if (globalVariables != null)
            {
                GlobalVariablesContext = globalVariables.GetValuesDictionary();
            }
            else
            {
                GlobalVariablesContext = new Dictionary<string, object>();
            }

            if (JsonUtility.ContainsKey(json, "DateGlobalFilter"))
            {
                DateGlobalFilter = new DateGlobalFilter(NativeDataLayerUtility.GetJsonObject(json["DateGlobalFilter"]));
            }
        }

        /// <summary>
        /// Convert the instance into a json object.
        /// </summary>
        /// <returns>The json object representing the instance.</returns>
        public override Dictionary<string, object> ToJson()
        {
            Dictionary<string, object> result = base.ToJson();

            // Each filter list is saved per key under its global filter ID, matching the layout
            // the JSON constructor reads back.
            if (GlobalFiltersContext != null)
            {
                Dictionary<string, object> globalFilterDict = new Dictionary<string, object>();
                CPList globalFiltersKeys = NativeDataLayerUtility.GetKeysList(GlobalFiltersContext);
                var num = globalFiltersKeys.Count;
                for (var i = 0; i < num; i++)
                {
                    var key = (string)globalFiltersKeys[i];
                    JsonUtility.SaveContainer(globalFilterDict, key, GlobalFiltersContext[key]);
                }
                JsonUtility.SaveObject(result, "GlobalFiltersContext", globalFilterDict);
            }

            if (GlobalVariablesContext != null)
            {
                // Variables are wrapped in a typed dictionary so value types survive the round
                // trip through JSON.
                var typedDict = new NativeTypedDictionary();
                typedDict.CopyValues(GlobalVariablesContext);
                JsonUtility.SaveContainer(result, "GlobalVariablesContext", typedDict);
            }

            JsonUtility.SaveObject(result, "DateGlobalFilter", DateGlobalFilter);
            return result;
        }

        /// <summary>
        /// Returns clones of only the items that have FieldValues, so later changes to the source
        /// filter do not reach this context.
        /// </summary>
        public static List<GlobalFilterSelectedItem> GetGlobalFilterSelectedValues(List<GlobalFilterSelectedItem> selectedItems)
        {
            List<GlobalFilterSelectedItem> result = new List<GlobalFilterSelectedItem>();
            for (int i = 0; i < selectedItems.Count; i++)
            {
                var item = selectedItems[i];
                if (item.FieldValues != null)
                {
                    result.Add((GlobalFilterSelectedItem)item.Clone());
                }
            }
            return result;
        }

        /// <summary>
        /// Set/override the context with the global filter list
        /// </summary>
        /// <param name="globalFilters">The list of global filters</param>
        public void ApplyGlobalFilters(CPList globalFilters)
        {
            // A null or empty list leaves the current context untouched, including the date
            // filter.
            if (globalFilters != null && globalFilters.Count > 0)
            {
                // The field filters are replaced as a whole, while DateGlobalFilter is only
                // replaced when the list holds a date filter.
                GlobalFiltersContext = new Dictionary<string, object>();
                var count = globalFilters.Count;
                for (var ii = 0; ii < count; ii++)
                {
                    var gfilter = (GlobalFilter)globalFilters[ii];
                    if (gfilter is DateGlobalFilter)
                    {
                        // Copied so the context does not share the dashboard's filter instance.
                        DateGlobalFilter = new DateGlobalFilter((DateGlobalFilter)gfilter);
                    }
                    else if (gfilter is DataSourceBasedGlobalFilter)
                    {
                        var df = (DataSourceBasedGlobalFilter)gfilter;
                        // Filters with nothing selected are skipped, matching the JSON constructor
                        // that drops empty lists.
                        if (df.SelectedItems != null && df.SelectedItems.Count > 0)
                        {
                            GlobalFiltersContext[gfilter.Id] = GetGlobalFilterSelectedValues(df.SelectedItems);
                        }
                    }
                }
            }
        }

        #endregion    // Public Methods
    }
}
