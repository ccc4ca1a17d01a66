/*
 * Carries the state needed to open a dashboard view (workspace, global filter state, maximized or
 * edited widget, edit flags and data source identifiers) and converts it to and from a JSON-style
 * dictionary. CreateParams takes a snapshot of a dashboard document's global filters and stores
 * each one under its position as the key. ToJson writes the fields under short keys, and FromJson
 * rebuilds an instance from that dictionary. The three filter dictionaries share those positional
 * keys, so one filter's entries line up across them.
 */
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
    public class DashboardViewParameters
	{
        public string WorkspaceId;
        /// <summary>
        /// CreateParams fills this only for data-source-based filters, using their SelectedItems.
        /// FromJson fills it with List&lt;GlobalFilterSelectedItem&gt; values.
        /// </summary>
        public Dictionary<string, object> GlobalFiltersSelectedItems;
        /// <summary>
        /// Holds a DateRange per date filter, but CreateParams adds one only for a custom-rule
        /// filter that has a range.
        /// </summary>
        public Dictionary<string, object> GlobalDateFiltersRanges;
        /// <summary>
        /// Holds the GlobalFilter objects themselves, one per filter position.
        /// </summary>
        public Dictionary<string, object> GlobalFilters;
        public string MaximizedWidgetId;
        public string EdittingWidgetId;
        public bool IsEditting;
        public bool InvokeCheckSharedAccess;
        public string DatasourceId;
        public string FileId;
        public string ProviderId;
        public string SubsiteId;

        /// <summary>
        /// Contains the data source item info for the selected data source.
        /// </summary>
        public SelectedDataSourceItemInfo DataSourceItemInfo;

        /// <summary>
        /// Serialized under "pp" as strings. ToJson casts each element to string, so every element
        /// must be a string.
        /// </summary>
        public CPList parentParts;

        /// <summary>
        /// CreateParams does not set this; callers assign it, and it is written under "cae".
        /// </summary>
        public bool CopyAndEdit;

        /// <summary>
        /// Builds parameters from a dashboard and stores each global filter under its index as a
        /// string. Example: filters [data-source filter, custom date filter with a range, date
        /// filter with another rule] give GlobalFilters keys "0", "1" and "2",
        /// GlobalFiltersSelectedItems only "0", and GlobalDateFiltersRanges only "1". A null dash
        /// leaves the three dictionaries empty but not null. EdittingWidgetId, FileId, ProviderId,
        /// SubsiteId and the other fields not set here keep their defaults.
        /// </summary>
        public static DashboardViewParameters CreateParams(string wsId, IDashboardDocument dash, string maxWidgetId, bool isEdit, 
            bool checkSharedAccess, string dsId)
        {
            var result = new DashboardViewParameters();
            result.WorkspaceId = wsId;
            result.MaximizedWidgetId = maxWidgetId;
            result.IsEditting = isEdit;
            result.InvokeCheckSharedAccess = checkSharedAccess;
            result.GlobalFiltersSelectedItems = new Dictionary<string, object>();
            result.GlobalDateFiltersRanges = new Dictionary<string, object>();
            result.GlobalFilters = new Dictionary<string, object>();
            result.DatasourceId = dsId;
            if (dash != null)
            {
                for (int i = 0; i < dash.GlobalFilters.Count; i++)
                {
                    // The cast throws InvalidCastException if an entry is not a GlobalFilter, so
                    // every entry of dash.GlobalFilters must be one.
                    var filter = (GlobalFilter)dash.GlobalFilters[i];
                    result.GlobalFilters[i.ToString()] = filter;
                    if (filter is DataSourceBasedGlobalFilter)
                    {
                        var storageFilter = (DataSourceBasedGlobalFilter)filter;
                        result.GlobalFiltersSelectedItems[i.ToString()] = storageFilter.SelectedItems;
                    }
                    else if (filter is DateGlobalFilter)
                    {
                        var storageFilter = (DateGlobalFilter)filter;
                        // Only a custom rule with a non-null range is recorded. Any other rule
                        // leaves no date entry for this index.
                        if (storageFilter.RuleType == DashboardDateRuleType.Custom && storageFilter.CustomDateRange != null)
                        {
                            result.GlobalDateFiltersRanges[i.ToString()] = storageFilter.CustomDateRange;
                        }
                    }
                }
            }
            return result;
        }

        /// <summary>
        /// Same as the overload above with the last two arguments swapped. A call that passes the
        /// data source id fifth and the bool sixth binds here and is forwarded unchanged.
        /// </summary>
        public static DashboardViewParameters CreateParams(string team, IDashboardDocument dash, string maxWidgetId, bool isEdit, string dsId, bool checkSharedAccess)
        {
            return CreateParams(team, dash, maxWidgetId, isEdit, checkSharedAccess, dsId);
        }
        /// <summary>
        /// Produces the dictionary that FromJson reads, so the key strings here and in FromJson
        /// must stay in step.
        /// </summary>
        public Dictionary<string, object> ToJson()
        {
            var result = new Dictionary<string, object>();
            JsonUtility.SaveObject(result, "tid", this.WorkspaceId);
            var obj = new Dictionary<string, object>();
            var allKeys = NativeDataLayerUtility.GetJsonKeysList(GlobalFiltersSelectedItems);
            for (int i = 0; i < allKeys.Count; i++)
            {
                JsonUtility.SaveContainer(obj, allKeys[i], this.GlobalFiltersSelectedItems[allKeys[i]]);
            }
            JsonUtility.SaveJsonObject(result, "gf", obj);

            var objDate = new Dictionary<string, object>();
            allKeys = NativeDataLayerUtility.GetJsonKeysList(GlobalDateFiltersRanges);
            for (int i = 0; i < allKeys.Count; i++)
            {
                JsonUtility.SaveObject(objDate, allKeys[i], this.GlobalDateFiltersRanges[allKeys[i]]);
            }
            JsonUtility.SaveJsonObject(result, "df", objDate);

            var objfilters = new Dictionary<string, object>();
            allKeys = NativeDataLayerUtility.GetJsonKeysList(GlobalFilters);
            for (int i = 0; i < allKeys.Count; i++)
            {
                JsonUtility.SaveObject(objfilters, allKeys[i], this.GlobalFilters[allKeys[i]]);
            }
            JsonUtility.SaveJsonObject(result, "gfs", objfilters);

            JsonUtility.SaveObject(result, "mw", this.MaximizedWidgetId);
            JsonUtility.SaveBool(result, "e", this.IsEditting);
            JsonUtility.SaveBool(result, "icsa", this.InvokeCheckSharedAccess);
            JsonUtility.SaveBool(result, "cae", this.CopyAndEdit);
            JsonUtility.SaveObject(result, "ds", this.DatasourceId);
            JsonUtility.SaveObject(result, "ewid", this.EdittingWidgetId);
            JsonUtility.SaveObject(result, "fid", this.FileId);
           
            JsonUtility.SaveObject(result, "pid", this.ProviderId);
            JsonUtility.SaveObject(result, "ssid", this.SubsiteId);

            // "dsii" and "pp" are written only when present. FromJson leaves DataSourceItemInfo
            // null when "dsii" is absent, and an absent or empty "pp" comes back as null rather
            // than as an empty list.
            if (this.DataSourceItemInfo != null)
            {
                JsonUtility.SaveObject(result, "dsii", this.DataSourceItemInfo.ToJson());
            }

            if (this.parentParts != null && this.parentParts.Count > 0)
            {
                JsonUtility.SaveStringList(result, "pp", ToStringList(this.parentParts));
            }

            return result;
        }

        static List<string> ToStringList(CPList list)
        {
            var result = new List<string>();
            int cnt = list.Count;
            for (int i = 0; i < cnt; i++ )
            {
                result.Add((string)list[i]);
            }

            return result;
        }
        /// <summary>
        /// Returns null for a null or empty list, so a round trip never produces an empty CPList.
        /// </summary>
        static CPList FromStringList(List<string> strList)
        {
            int cnt = strList == null ? 0 : strList.Count;
            if (cnt == 0)
            {
                return null;
            }
            var result = new CPList();
            for (int i = 0; i < cnt; i++)
            {
                result.Add(strList[i]);
            }

            return result;
        }

        /// <summary>
        /// Each of the three filter dictionaries is created even when its key is missing, so the
        /// result's dictionaries are never null.
        /// </summary>
        public static DashboardViewParameters FromJson(Dictionary<string, object> json)
        {
            var result = new DashboardViewParameters();
            result.WorkspaceId = JsonUtility.LoadString(json, "tid");
            result.GlobalFiltersSelectedItems = new Dictionary<string, object>();
            if (JsonUtility.ContainsKey(json, "gf"))
            {
                var filterJson = NativeDataLayerUtility.GetJsonObject(json["gf"]);
                var keys = NativeDataLayerUtility.GetJsonKeysList(filterJson);
                for (int i = 0, cnt = keys.Count; i < cnt; i++)
                {
                    var selectedItemList = new List<GlobalFilterSelectedItem>();
                    // Each key maps to a list of item dictionaries, and each one becomes a
                    // GlobalFilterSelectedItem. The key is kept, so it still matches the filter's
                    // index.
                    var list = NativeDataLayerUtility.GetJsonList(filterJson, keys[i]); ;
                    for (int itemIdx = 0; itemIdx < list.Count; itemIdx++)
                    {
                        selectedItemList.Add(new GlobalFilterSelectedItem((Dictionary<string, object>)list[itemIdx]));
                    }
                    result.GlobalFiltersSelectedItems[keys[i].ToString()] = selectedItemList;
                }
            }
            result.GlobalDateFiltersRanges = new Dictionary<string, object>();
            if (JsonUtility.ContainsKey(json, "df"))
            {
                var filterJson = NativeDataLayerUtility.GetJsonObject(json["df"]);
                var keys = NativeDataLayerUtility.GetJsonKeysList(filterJson);
                for (int i = 0, cnt = keys.Count; i < cnt; i++)
                {
                    // Each key is read as a list, and only its first entry becomes a DateRange. A
                    // key with an empty list adds nothing.
                    var list = NativeDataLayerUtility.GetJsonList(filterJson, keys[i]); ;
                    if (list.Count > 0)
                    {
                        result.GlobalDateFiltersRanges[keys[i].ToString()] = new DateRange((Dictionary<string, object>)list[0]);
                    }
                }
            }
            result.GlobalFilters = new Dictionary<string, object>();
            if (JsonUtility.ContainsKey(json, "gfs"))
            {
                var filterJson = NativeDataLayerUtility.GetJsonObject(json["gfs"]);
                var keys = NativeDataLayerUtility.GetJsonKeysList(filterJson);
                for (int i = 0, cnt = keys.Count; i < cnt; i++)
                {
                    // Same pattern: the first entry of each list is rebuilt through
                    // GlobalFilter.FromJson, and empty lists are skipped.
                    var list = NativeDataLayerUtility.GetJsonList(filterJson, keys[i]);
                    if (list.Count > 0)
                    {
                        result.GlobalFilters[keys[i].ToString()] = GlobalFilter.FromJson((Dictionary<string, object>)list[0]);
                    }
                }
            }
            result.MaximizedWidgetId =JsonUtility.LoadString(json, "mw");
            result.IsEditting =JsonUtility.LoadBool(json,"e");
            result.InvokeCheckSharedAccess = JsonUtility.LoadBool(json, "icsa");
            result.DatasourceId = JsonUtility.LoadString(json, "ds");
            result.EdittingWidgetId = JsonUtility.LoadString(json, "ewid");
            result.FileId = JsonUtility.LoadString(json, "fid");
            result.ProviderId = JsonUtility.LoadString(json, "pid");
            result.SubsiteId = JsonUtility.LoadString(json, "ssid");
            result.CopyAndEdit = JsonUtility.LoadBool(json, "cae");
            if (JsonUtility.ContainsKey(json, "dsii"))
            {
                result.DataSourceItemInfo = SelectedDataSourceItemInfo.FromJson(NativeDataLayerUtility.GetJsonObject(json["dsii"]));
            }
            result.parentParts = FromStringList(JsonUtility.LoadStringList(json, "pp"));
            return result;
        }
	}
}
