using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics.ReportPlus.DashboardModel
{
	/// <summary>
	/// Date filter to validate xmla dimension time values.
	/// </summary>
	public class XmlaDateFilter : Filter, IDashboardModelObject, IJSONSerializable, IDateRangeSpec
	{
		#region Constructors & cloning

		#region Basic functions

		/// <summary>
		/// Type of rule to use.
		/// </summary>
		public DashboardDateRuleType RuleType { get; set; }

		/// <summary>
		/// Custom date range used when RuleType == DashboardDateRuleType.CustomRange.
		/// </summary>
		public DateRange CustomDateRange { get; set; }

		/// <summary>
		/// Flag used for including or excluding TODAY (to be used when doing relative calculations like LAST 5 DAYS).
		/// </summary>
		public bool IncludeToday { get; set; }

		/// <summary>
		/// default instance constructor
		/// </summary>
		public XmlaDateFilter()
		{
			// A new filter means all dates, today included, so it does not narrow results until a
			// rule is chosen.
			this.RuleType = DashboardDateRuleType.AllTime;
			this.IncludeToday = true;
		}

		/// <summary>
		/// clone constructor
		/// </summary>
		/// <param name="other"></param>
		public XmlaDateFilter(XmlaDateFilter other)
			: base(other)
		{
			this.RuleType = other.RuleType;
			// The range is cloned so editing the copy's dates does not change the source filter.
			this.CustomDateRange = (DateRange)CloneUtils.CloneObject(other.CustomDateRange);
			this.IncludeToday = other.IncludeToday;
		}

		/// <summary>
		/// json object constructor
		/// </summary>
		/// <param name="json"></param>
		public XmlaDateFilter(IReadOnlyDictionary<string, object> json)
			: base(json)
		{
			// RuleType is always read through the enum reader, and the result for a missing key
			// depends on that reader.
			this.RuleType = DashboardEnumDeserialization.ReadDateRuleType(JsonUtility.LoadString(json, "RuleType"));
			if (JsonUtility.ContainsKey(json, "CustomDateRange"))
			{
				this.CustomDateRange = new DateRange(NativeDataLayerUtility.GetJsonObject(json["CustomDateRange"]));
			}
			// IncludeToday defaults to true when absent, matching the default constructor.
			this.IncludeToday = JsonUtility.LoadBool(json, "IncludeToday", true);
		}

		/// <summary>
		/// hardcopy this instance
		/// </summary>
		/// <returns></returns>
		public virtual object Clone()
		{
			return new XmlaDateFilter(this);
		}

		/// <summary>
		/// Converts this object to json.
		/// </summary>
		/// <returns>The json for this object.</returns>
		public override Dictionary<string, object> ToJson()
		{
			Dictionary<string, object> dictionary = new Dictionary<string, object>();
			JsonUtility.SaveObject(dictionary, "_type", JsonUtility.GetClassTypeName(this));
			// FilterType and SelectedValues come from the base Filter and must be written here,
			// since this override builds the dictionary from scratch.
			JsonUtility.SaveObject(dictionary, "FilterType", DashboardEnumSerialization.WriteFilterEnumType(this.FilterType));
			JsonUtility.SaveContainer(dictionary, "SelectedValues", this.SelectedValues);
			JsonUtility.SaveObject(dictionary, "RuleType", DashboardEnumSerialization.WriteDateRuleType(this.RuleType));
			JsonUtility.SaveJsonObject(dictionary, "CustomDateRange", this.CustomDateRange);
			JsonUtility.SaveBool(dictionary, "IncludeToday", this.IncludeToday);
			return dictionary;
		}


		#endregion
		#endregion
	}
}
