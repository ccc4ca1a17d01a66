/*
 * Static helpers that let an XMLA (cube) widget be served as tabular data. They map a date field's
 * name and its dotted level names to date aggregation types, find the date field in a field list,
 * and resolve which date filter applies. The filter comes from a global-filter binding when the
 * field is bound, and otherwise from the XMLA spec's dimension elements. CopyDateRange then turns
 * a rule-based date filter into start-date and end-date parameters on a parameter dictionary.
 */
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Engine;
using Infragistics.ReportPlus.DataLayer.Engine.Xmla;

namespace Infragistics.ReportPlus.DataLayer.Providers
{
	public abstract class XmlaPretenderUtils
	{
		/// <summary>
		/// Parameter keys that CopyDateRange writes into the data source item's parameters.
		/// </summary>
		public static readonly string START_DATE = "start-date";
		public static readonly string END_DATE = "end-date";

		/// <summary>
		/// For "OrderDate" this maps "OrderDate.year", ".semester", ".quarter", ".month" and ".day"
		/// to their serialized aggregation types. The bare "OrderDate" maps to Day, so an
		/// unqualified date field is treated as daily.
		/// </summary>
		public static CPDictionary FieldNameToAggregation(string dateFieldName)
		{
			string prefix = dateFieldName + ".";

			CPDictionary fTOa = new CPDictionary();
			fTOa[prefix + "year"] = DashboardEnumSerialization.WriteDateAggregationType(DashboardDateAggregationType.Year);
			fTOa[prefix + "semester"] = DashboardEnumSerialization.WriteDateAggregationType(DashboardDateAggregationType.Semester);
			fTOa[prefix + "quarter"] = DashboardEnumSerialization.WriteDateAggregationType(DashboardDateAggregationType.Quarter);
			fTOa[prefix + "month"] = DashboardEnumSerialization.WriteDateAggregationType(DashboardDateAggregationType.Month);
			fTOa[prefix + "day"] = DashboardEnumSerialization.WriteDateAggregationType(DashboardDateAggregationType.Day);

			fTOa[dateFieldName] = DashboardEnumSerialization.WriteDateAggregationType(DashboardDateAggregationType.Day);

			return fTOa;
		}

		/// <summary>
		/// Returns the first field in list order whose name is a key of the map, or null if none
		/// matches.
		/// </summary>
		public static Field DateField(List<Field> fieldList, CPDictionary fieldNameToAggregation)
		{
			foreach (var field in fieldList)
			{
				if (fieldNameToAggregation.ContainsKey(field.FieldName))
				{
					return field;
				}
			}

			return null;
		}

		/// <summary>
		/// Matches the exact name or any dotted child name, so "OrderDate.month" matches
		/// "OrderDate". A name such as "OrderDateX" does not match, because the prefix includes the
		/// dot.
		/// </summary>
		public static Field DateField(List<Field> fieldList, string dateFieldName)
		{
			string prefix = dateFieldName + ".";

			foreach (var field in fieldList)
			{
				if (field.FieldName == dateFieldName || field.FieldName.StartsWith(prefix))
				{
					return field;
				}
			}

			return null;
		}

		public static DashboardDateAggregationType DateAggregation(CPDictionary fieldNameToAggregation, string fieldName)
		{
			// Reads the serialized string stored by FieldNameToAggregation back into the enum
			// value.
			return DashboardEnumDeserialization.ReadDateAggregationType((string) fieldNameToAggregation[fieldName]);
		}

		public static XmlaDateFilter GetDateFilter(XmlaDataSpec xmlaSpec, TabularDataSpec spec, WidgetDataRequest request, string fieldName)
		{
			// When the field is bound, the binding's filter fully decides the result. If the
			// binding filter is not a DateTimeFilter, null is returned and the XMLA spec's own
			// elements are not consulted.
			if (IsFieldBound(spec, fieldName))
			{
				Field f = DashboardModelUtils.GetField(spec.Fields, fieldName);
				Filter fi = BindingSupport.GetBindingFilterForField(request, f);

				if (fi is DateTimeFilter)
				{
					DateTimeFilter dxf = (DateTimeFilter) fi;
					XmlaDateFilter xdf = new XmlaDateFilter {CustomDateRange = dxf.CustomDateRange, FilterType = dxf.FilterType, RuleType = dxf.RuleType, SelectedValues = dxf.SelectedValues, IncludeToday = dxf.IncludeToday};
					return xdf;
				}

				return null;
			}

			// Unbound case: the filter of the first matching element in Filters, DataFilters,
			// Rows, then Columns is used. The result is null if that element has no filter or its
			// filter is not an XmlaDateFilter.
			XmlaDimensionElement dateElement = GetDateElement(xmlaSpec, fieldName);
			var df = dateElement != null && dateElement.XmlaFilter != null ? dateElement.XmlaFilter.Filter : null;

			return df as XmlaDateFilter;
		}

		/// <summary>
		/// True only if some binding has a field source whose name equals fieldName exactly; with
		/// no bindings it is false.
		/// </summary>
		private static bool IsFieldBound(TabularDataSpec spec, string fieldName)
		{
			var fields = spec.Fields;
			var bindings = spec.Bindings != null ? spec.Bindings.Bindings : null;

			if (bindings == null || bindings.Count == 0)
			{
				return false;
			}

			foreach (var binding in bindings)
			{
				if ((binding.Source is FieldBindingSource) && ((FieldBindingSource)binding.Source).FieldName == fieldName)
				{
					return true;
				}
			}

			return false;
		}

		private static XmlaDimensionElement GetDateElement(XmlaDataSpec spec, string uniqueName)
		{
			XmlaDimensionElement element = XmlaUtils.GetElement(spec.Filters, uniqueName);
			if (element != null)
			{
				return element;
			}

			element = XmlaUtils.GetElement(spec.DataFilters, uniqueName);
			if (element != null)
			{
				return element;
			}

			element = XmlaUtils.GetElement(spec.Rows, uniqueName);
			if (element != null)
			{
				return element;
			}

			element = XmlaUtils.GetElement(spec.Columns, uniqueName);
			if (element != null)
			{
				return element;
			}

			return null;
		}

		/// <summary>
		/// Leaves parameters untouched unless the filter is a rule-based XmlaDateFilter that yields
		/// both ends. AllTime and Days rules yield no range, and a custom range needs both From and
		/// To set.
		/// </summary>
		public static void CopyDateRange(Filter filter, NativeTypedDictionary parameters, IDataLayerContext dataLayerContext, IDataLayerRequestContext requestContext) 
		{
			if (!(filter is XmlaDateFilter))
			{
				return;
			}

			XmlaDateFilter dateFilter = (XmlaDateFilter) filter;

			if (dateFilter.FilterType != DashboardFilterEnumType.FilterByRule)
			{
				return;
			}

			DateTime? start = null, end = null;

			if (dateFilter.RuleType == DashboardDateRuleType.CustomRange)
			{
				DateRange customDateRange = dateFilter.CustomDateRange;
				if (customDateRange != null && !NativeNullableUtility.IsNullDateTime(customDateRange.From) && !NativeNullableUtility.IsNullDateTime(customDateRange.To))
				{
					start = NativeDateFilterUtility.AdjustCustomRangeFrom(customDateRange.From);
					end = NativeDateFilterUtility.AdjustCustomRangeTo(customDateRange.To);
				}
			}
			else if (dateFilter.RuleType != DashboardDateRuleType.AllTime && dateFilter.RuleType != DashboardDateRuleType.Days)
			{
				// Other rules are resolved by FilterUtility with 0 passed as its numeric argument,
				// honoring IncludeToday.
				DateRange dr = FilterUtility.GetDateRange(dateFilter.RuleType, 0, dateFilter.IncludeToday, dataLayerContext, requestContext);
				start = dr.From;
				end = dr.To;
			}

			// Both keys are written together or not at all, so a half-open range never reaches the
			// parameters.
			if (!NativeNullableUtility.IsNullDateTime(start) && !NativeNullableUtility.IsNullDateTime(end))
			{
				parameters.SetObjectValue(XmlaPretenderUtils.START_DATE, start);
				// The stored end is moved back by the -1 offset in AddToDate's third position; the
				// start is stored unchanged.
				parameters.SetObjectValue(XmlaPretenderUtils.END_DATE, NativeDateUtility.AddToDate(NativeNullableUtility.UnwrapDateTime(end), 0, 0, -1, 0, 0));
			}
		}
	}
}
