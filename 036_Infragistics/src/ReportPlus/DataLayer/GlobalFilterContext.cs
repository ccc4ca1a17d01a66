/*
 * Extends the dashboard context with the full list of global filter definitions and adds that list
 * to the base class's JSON under GlobalFilters.
 */
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics.ReportPlus.DataLayer
{
    public class GlobalFilterContext : DashboardContext
    {
        /// <summary>
        /// List of the global filters
        /// </summary>
        public List<GlobalFilter> GlobalFilters { get; set; }

        /// <summary>
        /// With this constructor GlobalFilters stays null until the caller sets it.
        /// </summary>
        public GlobalFilterContext()
        {            
        }
        public GlobalFilterContext(IReadOnlyDictionary<string, object> json)
            : base(json)
        {
            // The JSON constructor always creates the list and leaves it empty when the key is
            // missing.
            GlobalFilters = new List<GlobalFilter>();
            if (JsonUtility.ContainsKey(json, "GlobalFilters"))
            {
                var globalFiltersList = NativeDataLayerUtility.GetJsonList(json, "GlobalFilters");
                var globalFiltersCount = globalFiltersList.Count;
                for (var ii = 0; ii < globalFiltersCount; ii++)
                {
                    // Each entry is parsed by GlobalFilter.FromJson and added in JSON order.
                    var globalFilter = GlobalFilter.FromJson(NativeDataLayerUtility.GetJsonObject(globalFiltersList[ii]));
                    GlobalFilters.Add(globalFilter);
                }
            }
        }

        public override Dictionary<string, object> ToJson()
        {
            var json = base.ToJson();
            JsonUtility.SaveContainer(json, "GlobalFilters", GlobalFilters);
            return json;
        }

    }
}
