using Infragistics.ReportPlus.CompressionUtility;

namespace Infragistics.ReportPlus.DashboardModel
{
    /// <summary>
    /// Filter by Date range created by global filter service
    /// </summary>
    public class DateGlobalFilter : GlobalFilter, IDashboardModelObject, IJSONSerializable, IDateRangeSpec
    {
        /// <summary>
        /// Date range rule type
        /// </summary>
        public DashboardDateRuleType RuleType { get; set; }

        /// <summary>
        /// Custom date range specified by range rules
        /// </summary>
        public DateRange CustomDateRange { get; set; }

        /// <summary>
        /// Indicates whether to include today or not
        /// </summary>
        public bool IncludeToday { get; set; }

        /// <summary>
        /// Default constructor
        /// </summary>
        public DateGlobalFilter()
        {
            // A new filter starts with no date rule and counts today in the range. The JSON
            // constructor falls back to the same IncludeToday value when the key is absent.
            RuleType = DashboardDateRuleType.None;
            IncludeToday = true;
        }


        /// <summary>
        /// A copy constructor.
        /// </summary>
        /// <param name="other"></param>
        public DateGlobalFilter(DateGlobalFilter other)
            : base(other)
        {
            RuleType = other.RuleType;
            // The custom range is cloned, so editing the copy's range never changes the source
            // filter.
            CustomDateRange = (DateRange)CloneUtils.CloneObject(other.CustomDateRange);
            IncludeToday = other.IncludeToday;
        }

        /// <summary>
        /// A constructor for deserialization.
        /// </summary>
        /// <param name="json"></param>
        public DateGlobalFilter(System.Collections.Generic.IReadOnlyDictionary<string, object> json)
            : base(json)
        {
            // Reading goes through DashboardEnumDeserialization and writing through
            // DashboardEnumSerialization, so a new rule type has to be added to both sides.
            RuleType = DashboardEnumDeserialization.ReadDateRuleType(DataLayer.JsonUtility.LoadString(json, "RuleType"));

            // Without the key, CustomDateRange stays null, as it does for a filter built by the
            // default constructor.
            if (DataLayer.JsonUtility.ContainsKey(json, "CustomDateRange"))
            {
                CustomDateRange = new DateRange(DataLayer.NativeDataLayerUtility.GetJsonObject(json["CustomDateRange"]));
            }

            // A missing "IncludeToday" key reads as true, so such JSON behaves like a newly
            // constructed filter.
            IncludeToday = DataLayer.JsonUtility.LoadBool(json, "IncludeToday", true);
        }

        /// <summary>
        /// Clone content
        /// </summary>
        public virtual object Clone()
        {
            return new DateGlobalFilter(this);
        }

        /// <summary>
        /// Serializes the DateGlobalFilter to JSON
        /// </summary>
        /// <returns></returns>
        public override System.Collections.Generic.Dictionary<string, object> ToJson()
        {
            System.Collections.Generic.Dictionary<string, object> dataSpecJson = new System.Collections.Generic.Dictionary<string, object>();

            // The concrete class name is stored under "_type" next to the filter's own values.
            DataLayer.JsonUtility.SaveObject(dataSpecJson, "_type", DataLayer.JsonUtility.GetClassTypeName(this));

            DataLayer.JsonUtility.SaveObject(dataSpecJson, "Id", Id);
            DataLayer.JsonUtility.SaveObject(dataSpecJson, "Title", Title);
            DataLayer.JsonUtility.SaveObject(dataSpecJson, "RuleType", DashboardEnumSerialization.WriteDateRuleType(RuleType));

            DataLayer.JsonUtility.SaveJsonObject(dataSpecJson, "CustomDateRange", CustomDateRange);
            DataLayer.JsonUtility.SaveBool(dataSpecJson, "IncludeToday", IncludeToday);
            DataLayer.JsonUtility.SaveObject(dataSpecJson, "CrossFilteringSourceWidgetId", CrossFilteringSourceWidgetId);

            return dataSpecJson;
        }

        /// <summary>
        /// The main date global filter identifier.
        /// </summary>
        public static readonly string MainDateGlobalFilterId = "_date";

        /// <summary>
        /// The global filter identifier used by cross filtering service.
        /// </summary>
        public static readonly string XFilteringGlobalFilterId = GlobalFilter.X_FILTERING_PREFIX + "date";
    }
}
