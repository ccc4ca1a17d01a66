using Infragistics.ReportPlus.DashboardModel;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Infragistics.ReportPlus.DataLayer.Engine.AdHoc
{
    public class AdHocUtility
    {
        /// <summary>
        /// Unique name of the hierarchy used for ad-hoc expansion.
        /// </summary>
        internal const string HierarchyUniqueName = "__adhoc";

        /// <summary>
        /// Generates the unique name suffix for a date aggregation level. These names are case sensitive.
        /// </summary>
        /// <param name="aggregation">aggregation</param>
        public static string GetDateLevelUniqueName(DashboardDateAggregationType aggregation)
        {
            // The returned suffixes must match the names that GetDateAggregationType accepts. A
            // level not listed here returns null.
            switch (aggregation)
            {
                case DashboardDateAggregationType.Year:
                    return "_year";
                case DashboardDateAggregationType.Semester:
                    return "_semester";
                case DashboardDateAggregationType.Quarter:
                    return "_quarter";
                case DashboardDateAggregationType.Month:
                    return "_month";
                case DashboardDateAggregationType.Day:
                    return "_day";
                case DashboardDateAggregationType.Hour:
                    return "_hour";
                case DashboardDateAggregationType.Minute:
                    return "_minute";
                default:
                    return null;
            }
        }

        /// <summary>
        /// This is the inverse of GetDateLevelUniqueName. The comparison is case sensitive, and any
        /// unknown name or null falls back to Year.
        /// </summary>
        public static DashboardDateAggregationType GetDateAggregationType(string dateLevelUniqueName)
        {
            if (dateLevelUniqueName == "_minute")
            {
                return DashboardDateAggregationType.Minute;
            }
            else if (dateLevelUniqueName == "_hour")
            {
                return DashboardDateAggregationType.Hour;
            }
            else if (dateLevelUniqueName == "_day")
            {
                return DashboardDateAggregationType.Day;
            }
            else if (dateLevelUniqueName == "_month")
            {
                return DashboardDateAggregationType.Month;
            }
            else if (dateLevelUniqueName == "_quarter")
            {
                return DashboardDateAggregationType.Quarter;
            }
            else if (dateLevelUniqueName == "_semester")
            {
                return DashboardDateAggregationType.Semester;
            }
            else
            {
                return DashboardDateAggregationType.Year;
            }
        }

        /// <summary>
        /// Builds an inclusive UTC range covering the period of the given aggregation level that
        /// contains targetTimeFrame. Each To is the start plus one period minus one second, for
        /// example 1 Jul to 30 Sep 23:59:59 for a quarter.
        /// </summary>
        public static DateRange CreateDateTimeRangeForTimeFrame(int fiscalYearStartMonth, DateTime targetTimeFrame, DashboardDateAggregationType timeframeType )
        {
            int year = NativeDataLayerUtility.GetYear(targetTimeFrame);
            int month = NativeDataLayerUtility.GetMonth(targetTimeFrame);
            int day = NativeDataLayerUtility.GetDay(targetTimeFrame);
            int hour = NativeDataLayerUtility.GetHour(targetTimeFrame);
            int minute = NativeDataLayerUtility.GetMinute(targetTimeFrame);
            // A fiscal start month that fails validation falls back to 1, which means calendar
            // periods.
            int trueFiscalMonthStart = FilterUtility.IsValidFiscalYearStartMonth(fiscalYearStartMonth) ? fiscalYearStartMonth : 1;
            DateTime start;
            DateRange customTimeRange = new DateRange();
            switch (timeframeType)
            {
                // The year begins in the fiscal start month of the target's calendar year. With
                // fiscal start 4 and a target of 2 Feb 2020, the range is 1 Apr 2020 to 31 Mar
                // 2021 23:59:59.
                case DashboardDateAggregationType.Year:
                    start = DateUtility.CreateUtcDate(trueFiscalMonthStart, 1, year);
                    customTimeRange.From = start;
                    customTimeRange.To = NativeDateUtility.AddToUTCDate(start, years: 1, months: 0, days: 0, hours: 0, minutes: 0, seconds: -1);
                    break;
                case DashboardDateAggregationType.Semester:
                    // With a fiscal start of 1, the month is rounded down to the first month of
                    // its half. For month 8, (7 / 6 * 6) + 1 gives 7 (July). Any other fiscal
                    // start uses the target month itself as the start.
                    int month2 = trueFiscalMonthStart > 1 ? month : ((month - 1) / 6 * 6) + trueFiscalMonthStart;
                    if (month2 > 12)
                    {
                        month2 -= 12;
                        year++;
                    }
                    start = DateUtility.CreateUtcDate(month2, 1, year);
                    customTimeRange.From = start;
                    customTimeRange.To = NativeDateUtility.AddToUTCDate(start, years: 0, months: 6, days: 0, hours: 0, minutes: 0, seconds: -1);
                    break;
                case DashboardDateAggregationType.Quarter:
                    // Same rounding as the semester, in steps of three. For month 8, (7 / 3 * 3) +
                    // 1 gives 7 (July), so the quarter runs July to September.
                    int month3 = trueFiscalMonthStart > 1 ? month : ((month - 1) / 3 * 3) + trueFiscalMonthStart;
                    if (month3 > 12)
                    {
                        month3 -= 12;
                        year++;
                    }
                    start = DateUtility.CreateUtcDate(month3, 1, year);
                    customTimeRange.From = start;
                    customTimeRange.To = NativeDateUtility.AddToUTCDate(start, years: 0, months: 3, days: 0, hours: 0, minutes: 0, seconds: -1);
                    break;
                case DashboardDateAggregationType.Month:
                    start = DateUtility.CreateUtcDate(month, 1, year);
                    customTimeRange.From = start;
                    customTimeRange.To = NativeDateUtility.AddToUTCDate(start, months: 1, years: 0, days: 0, hours: 0, minutes: 0, seconds: -1);
                    break;
                case DashboardDateAggregationType.Day:
                    start = DateUtility.CreateUtcDate(month, day, year);
                    customTimeRange.From = start;
                    customTimeRange.To = NativeDateUtility.AddToUTCDate(start, days: 1, years: 0, months: 0, hours: 0, minutes: 0, seconds: -1);
                    break;
                case DashboardDateAggregationType.Hour:
                    start = DateUtility.CreateUtcDate(month, day, year,hour, 0);
                    customTimeRange.From = start;
                    customTimeRange.To = NativeDateUtility.AddToUTCDate(start, hours: 1, days: 0, years: 0, months: 0, minutes: 0, seconds: -1);
                    // Only the hour and minute ranges are flagged as date-time filters, because
                    // the finer levels need the time of day.
                    customTimeRange.IsDateTimeFilter = true;
                    break;
                case DashboardDateAggregationType.Minute:
                    start = DateUtility.CreateUtcDate(month, day, year, hour, minute);
                    customTimeRange.From = start;
                    customTimeRange.To = NativeDateUtility.AddToUTCDate(start, minutes: 1, days: 0, years: 0, months: 0, hours: 0, seconds: -1);
                    customTimeRange.IsDateTimeFilter = true;
                    break;
            }
            return customTimeRange;
        }


        /// <summary>
        /// This method is necessary for SinglePanelVisualization in order to be able to expand in ad-hoc mode
        /// a grouping level
        /// </summary>
        internal static void AddFilterForExpandedItem(IDataLayerContext ctx,  TabularDataSpec dataSpec, string fieldName, String expandedItem )
        {
            // Any filter already on the field is replaced by a fresh single-value filter on the
            // expanded item.
            Field field = DashboardModelUtils.GetField(DashboardModelUtils.GetActiveFields(dataSpec), fieldName);
            field.Filter = DashboardModelUtils.CreateDefaultFilter(field);
            field.Filter.FilterType = DashboardFilterEnumType.SelectedValues;
            List<FilterValue> selectedValues = new List<FilterValue>();

            object value = null;
            // Date-type items are parsed with the field's own date format, or with the context
            // default when the field has none. Types not listed here get a null value, and only
            // the name is kept.
            switch (field.FieldType)
            {
                case DashboardDataType.String:
                    value = expandedItem;
                    break;
                case DashboardDataType.Number:
                    value = NativeDataLayerUtility.ToDouble(expandedItem);
                    break;
                case DashboardDataType.Date:
                case DashboardDataType.DateTime:
                case DashboardDataType.Time:
                    value = NativeDateUtility.ParseString(expandedItem, GetDateFormatting(ctx, field).DateFormat);
                    break;

            }
            FilterValue fv = new FilterValue();
            fv.Name = expandedItem;
            fv.Value = value;
            selectedValues.Add(fv);

            field.Filter.IsAdHocFilter = true;
            field.Filter.SelectedValues = selectedValues;
        }

        /// <summary>
        /// The field's formatting is used only when it is a DateFormattingSpec. Otherwise the
        /// context's default for the field type is cast to DateFormattingSpec.
        /// </summary>
        internal static DateFormattingSpec GetDateFormatting(IDataLayerContext context, Field field)
        {
            if (field.Formatting != null && field.Formatting is DashboardModel.DateFormattingSpec)
                return (DateFormattingSpec)field.Formatting;

            return (DateFormattingSpec)context.Formatting.GetDefaultFormattingSpec(field.FieldType);
        }
        /// <summary>
        /// This method is necessary for SinglePanelVisualization in order to be able to expand in ad-hoc mode
        /// a grouping level
        /// </summary>
        internal static void AddDateFilterForExpandedItem(IDataLayerContext ctx, TabularDataSpec dataSpec, string fieldName, String expandedItem)
        {
            Field field = DashboardModelUtils.GetField(DashboardModelUtils.GetActiveFields(dataSpec), fieldName);
            field.Filter = DashboardModelUtils.CreateDefaultFilter(field);
           
            // Date and DateTime fields get a custom-range rule and a null value. Only Time fields
            // parse the item, and they require the field's formatting to be a DateFormattingSpec.
            field.Filter.FilterType = DashboardFilterEnumType.FilterByRule;
            object value = null;
            switch (field.FieldType)
            {
                case DashboardDataType.DateTime:
                case DashboardDataType.Date:
                    ((DateTimeFilter)field.Filter).RuleType = DashboardDateRuleType.CustomRange;
                    break;
                case DashboardDataType.Time:
                    value = NativeDateUtility.ParseString(expandedItem, ((DateFormattingSpec)field.Formatting).DateFormat);
                    break;

            }
            FilterValue fv = new FilterValue();
            fv.Name = expandedItem;
            fv.Value = value;
            List<FilterValue> selectedValues = new List<FilterValue>();
            selectedValues.Add(fv);

            field.Filter.IsAdHocFilter = true;
            field.Filter.SelectedValues = selectedValues;
        }

        /// <summary>
        /// The fiscal start of originalFilter does not move the range, because the fiscal offset is
        /// already in the axis item's aggregation level.
        /// </summary>
        internal static Filter CreateDateTimeFilterForTimeframe(DateHierarchyAxisItem axisItem, Filter originalFilter, int fiscalYearStartMonth, IDataLayerContext dataLayerContext, IDataLayerRequestContext requestContext)
        {
            // Also the original settings for FiscalYearStartMonth in the filter do not affect
            // because the fiscal year start is in the aggregation level name, for example Quater-3 has really the quater starting in September.
            DateTime targetTimeFrame = axisItem.TargetDateValue;

            DashboardDateAggregationType levelType = axisItem.AggregationLevel;
            return CreateDateTimeFilterForTimeFrame(axisItem.DataType, originalFilter, fiscalYearStartMonth, targetTimeFrame, levelType, dataLayerContext, requestContext);
        }

        
        public static Filter CreateDateTimeFilterForTimeFrame(DashboardDataType dataType, Filter originalFilter, int fiscalYearStartMonth, DateTime targetTimeFrame, DashboardDateAggregationType timeframeType, IDataLayerContext dataLayerContext, IDataLayerRequestContext requestContext)
        {
            // The range always ends one second before the next period starts, so From and To are
            // both inclusive. Time fields get a TimeFilter, and every other type gets a
            // DateTimeFilter.
            DateRange customTimeRange = CreateDateTimeRangeForTimeFrame(fiscalYearStartMonth, targetTimeFrame, timeframeType);
            if (dataType == DashboardDataType.Time)
            {
                return new TimeFilter()
                {
                    RuleType = DashboardTimeRuleType.CustomRange,
                    FilterType = DashboardFilterEnumType.FilterByRule,
                    CustomTimeRange = customTimeRange
                };
            }
            else
            {
                var f = new DateTimeFilter();
                f.RuleType = DashboardDateRuleType.CustomRange;
                f.FilterType = DashboardFilterEnumType.FilterByRule;
                f.CustomDateRange = customTimeRange;
                // When the original filter is a DateTimeFilter, it is merged with the new range,
                // and its fiscal year start month is copied onto the result so the merged filter
                // keeps the caller's fiscal setting.
                DateTimeFilter df = originalFilter as DateTimeFilter;
                if (df != null)
                {
                    f = (DateTimeFilter)TabularQueryPlanner.MergeDateFilters(f, df, dataLayerContext, requestContext);
                    f.DateFiscalYearStartMonth = df.DateFiscalYearStartMonth;
                }
                return f;
            }
        }
        /// <summary>
        /// Compares two values at the given aggregation level, using calendar semesters and
        /// quarters rather than fiscal ones. For month 7, the semester is 2 and the quarter is 3.
        /// </summary>
        internal static bool AreDateTimeValuesMatching(DashboardDataType dataType, DashboardDateAggregationType aggregationtype, DateTime v1, DateTime v2)
        {
            
            int hour1 = NativeDataLayerUtility.GetHour(v1);
            int hour2 = NativeDataLayerUtility.GetHour(v2);
            int minute1 = NativeDataLayerUtility.GetMinute(v1);
            int minute2 = NativeDataLayerUtility.GetMinute(v2);
            // Time values only match at Hour or Minute. Any other level falls through and returns
            // false.
            if (dataType == DashboardDataType.Time)
            {
                switch(aggregationtype)
                {
                    case DashboardDateAggregationType.Hour:
                        return hour1 == hour2;
                    case DashboardDateAggregationType.Minute:
                        return hour1 == hour2 && minute1 == minute2;
                }
            }
            else
            {
                int year1 = NativeDataLayerUtility.GetYear(v1);
                int year2 = NativeDataLayerUtility.GetYear(v2);
                int month1 = NativeDataLayerUtility.GetMonth(v1);
                int month2 = NativeDataLayerUtility.GetMonth(v2);
                int semester1 = (month1 - 1) / 6 + 1;
                int semester2 = (month2 - 1) / 6 + 1;
                int quarter1 = (month1 - 1) / 3 + 1;
                int quarter2 = (month2 - 1) / 3 + 1;
                int day1 = NativeDataLayerUtility.GetDay(v1);
                int day2 = NativeDataLayerUtility.GetDay(v2);
                switch (aggregationtype)
                {
                    case DashboardDateAggregationType.Year:
                        return year1 == year2;
                    case DashboardDateAggregationType.Semester:
                        return year1 == year2 && semester1 == semester2;
                    case DashboardDateAggregationType.Quarter:
                        return year1 == year2 && quarter1 == quarter2;
                    case DashboardDateAggregationType.Month:
                        return year1 == year2 && month1 == month2;
                    case DashboardDateAggregationType.Day:
                        return year1 == year2 && month1 == month2 && day1 == day2;
                    case DashboardDateAggregationType.Hour:
                        return year1 == year2 && month1 == month2 && day1 == day2 && hour1 == hour2;
                    case DashboardDateAggregationType.Minute:
                        return year1 == year2 && month1 == month2 && day1 == day2 && hour1 == hour2 && minute1 == minute2;
                }
            }
            // This is reached for a Time value at a day or coarser level, and for any level not
            // listed.
            return false;
        }

        /// <summary>
        /// One more than the deepest builder, so an empty list gives 1.
        /// </summary>
        internal static int CalcLevelsCount(List<HierarchyDataBuilderBase> builders)
        {
            int levelsCount = 0;
            for(int i=0;i<builders.Count;i++)
            {
                levelsCount = Math.Max(levelsCount, builders[i].LevelsCount);
            }
            return levelsCount + 1;
        }

        /// <summary>
        /// Merges two data columns based on whether their types match or not.
        /// If they both have the same type then we just insert the 'insertedColumn' into the host
        /// at the specified index. If not we convert the data of the columns to the dashboard data 
        /// type of the ad-hoc column. That means that the host column will change its type to
        /// the one that is set as type in the 'adHocColumn'. This type will be used to convert the
        /// values of the inserted column. After conversion the 'insertedColumn' will be inserted
        /// into the host column.
        /// </summary>
        internal static DataColumn MergeDataColumns(
            DataColumn hostColumn,
            DataColumn insertedColumn,
            int indexOfInsertion,
            PivotAdhocColumn adHocColumn)
        {
            //We copy the host column since we have a parallel applying of several ad-hoc elements
            //and we need to preserve host columns. If not then we will always change the types of
            //the columns in our table which will result in breaking computations logic since at that
            //point we don't track types in our ad-hoc hierarchies
            hostColumn = hostColumn.Clone();
            // When the types match, the cloned host column takes the inserted data as is.
            // Otherwise both sides are converted to the ad-hoc column's type before the insertion.
            if (hostColumn.type == insertedColumn.type)
            {
                hostColumn.InsertDataOfDataColumnAtIndex(insertedColumn, indexOfInsertion);
                return hostColumn;
            }
            //We copy the inserted column for the same reason.
            DataColumn adHocTempDataColumn = hostColumn.Clone();//We copy if we have a new column or not to build the DataColumn. We will overwrite the labels of this column since it keeps the correct hirerarchy and ids of this hierarchy, while its values are not correct
            // The clone keeps the host's hierarchy and ids, and takes the type, name and label of
            // the ad-hoc column. It is never a total column.
            adHocTempDataColumn.type = adHocColumn.Type;
            adHocTempDataColumn.IsTotalColumn = false;
            adHocTempDataColumn.name = adHocColumn.Name;
            adHocTempDataColumn.label = adHocColumn.Label;
            DataColumn transformedHostColumn = TransformColumnData(adHocTempDataColumn, hostColumn.type, adHocColumn.Type);
            DataColumn transformedInsertedColumn = TransformColumnData(insertedColumn, insertedColumn.type, adHocColumn.Type);
            transformedHostColumn.InsertDataOfDataColumnAtIndex(transformedInsertedColumn, indexOfInsertion);
            return transformedHostColumn;
        }

        /// <summary>
        /// When the types differ, labels are rebuilt from each cell's FormattedValue (or from the
        /// existing labels or values when there are no cells) and values are
        /// cleared, so later readers of this column see only labels.
        /// </summary>
        internal static DataColumn TransformColumnData(
            DataColumn column,
            DashboardDataType fromType,
            DashboardDataType toType)
        {
            if (fromType == toType)
            {
                return column;
            }
            // The count is taken from cells, then values, then labels, whichever is set first. It
            // stays -1, and the assert fails, when all three are null.
            int cellsCount = -1;
            if (column.cells != null)
            {
                cellsCount = column.cells.Length;
            }
            else if (column.values != null)
            {
                cellsCount = column.values.Length;
            }
            else if (column.labels != null)
            {
                cellsCount = column.labels.Length;
            }
            NativeDataLayerUtility.Assert(cellsCount >= 0, "InputColumn should have at least one of its cells, values or labels fields to be different than null");
            var previousLabels = column.labels;
            column.labels = new object[cellsCount];
            for (int i = 0; i < cellsCount; i++)
            {
                column.labels[i] = column.cells != null ? (object)((TableCell)column.cells[i]).FormattedValue : previousLabels != null ? (object)previousLabels[i] : (object)column.values[i];
            }
            column.values = null;
            return column;
        }
        

        /// <summary>
        /// Runs the builders one after another, starting at index. Each one starts only after the
        /// previous one has delivered its data. The handler is called once, after the last builder
        /// finishes.
        /// </summary>
        internal static void ExecuteBuilders(
            List<HierarchyDataBuilderBase> builders,
            Int32 index,
            DataLayerSuccessBlock handler,
            DataLayerErrorBlock errorHandler,
            Infragistics.ReportPlus.DataLayer.Api.TaskHandle currentTaskHandle)
        {
            builders[index].BuildData(
                (IDataTable data) =>
                {
                    // The data is stored before the cancellation check, so a cancelled run still
                    // keeps the result of the builder that just finished. A cancelled run calls
                    // neither the next builder nor the handler.
                    builders[index].Data = data;
                    if (currentTaskHandle.IsCancelled)
                    {
                        return;
                    }
                    if (builders.Count > index + 1)
                    {
                        ExecuteBuilders(builders, index + 1, handler, errorHandler, currentTaskHandle);
                    }
                    else
                    {
                        handler();
                        return;
                    }
                },
                errorHandler,
                currentTaskHandle
                );
        }

        /// <summary>
        /// Every row is cast to SummarizationDateField, so a row that is not a date field throws
        /// InvalidCastException. The first row with a matching aggregation wins.
        /// </summary>
        internal static int GetNextDateAdHocFieldIndex(List<SummarizationDimensionField> rows, DashboardDateAggregationType aggregation)
        {
            int length = rows.Count;
            int foundIndex = -1;
            for (int i = 0; i < length; i++)
            {
                if (((SummarizationDateField)rows[i]).DateAggregationType == aggregation)
                {
                    //This is the field that we want to get the next ad-hoc element for.
                    foundIndex = i;
                    break;
                }
            }
            //We don't found this aggregation in the rows
            //This exact aggregation is also the last field since we can't go deeper.
            //this date aggregation or one of it's lower date aggregations is not
            //the last field in the rows, meaning that we definitely have a next ad-hoc element.
            if (foundIndex < 0 || foundIndex >= length - 1)
            {
                return -1;
            }
            //At this point we know for sure that the current aggregation is not the last element.
            return foundIndex + 1;
        }

        /// <summary>
        /// Removes only the first entry that is the same instance as builderToRemove; equal but
        /// distinct builders stay. Null arguments and an instance that is not in the list leave the
        /// list unchanged.
        /// </summary>
        internal static void RemoveAlredyProccessedBuilder(List<HierarchyDataBuilderBase> builders, HierarchyDataBuilderBase builderToRemove)
        {
            if (builders == null || builderToRemove == null)
            {
                return;
            }
            int builderToRemoveIndex = 0;
            while (builderToRemoveIndex < builders.Count && !object.ReferenceEquals(builders[builderToRemoveIndex], builderToRemove)) { builderToRemoveIndex++; };
            //This is an unreachable case since we know that the given builder is the last builder to be proccessed and it has to be in the
            //builders list, it it was not there, then while building the hierarchies it would have been skipped and last built
            //builder would have never been the last builder to build.
            if (builderToRemoveIndex == builders.Count)
            {
                return;
            }
            builders.RemoveAt(builderToRemoveIndex);
        }

        /// <summary>
        /// Each element is unboxed as Int32, so any other boxed numeric type, such as a long or a
        /// double, throws InvalidCastException.
        /// </summary>
        public static Int32[] ToIntArray(List<Object> intList)
        {
            Int32[] intArray = new Int32[intList.Count];
            for (int i = 0; i < intList.Count; i++)
            {
                intArray[i] = (Int32)intList[i];
            }

            return intArray;
        }

        /// <summary>
        /// This method writes the hierarchy details of the given
        /// visualization in the translated result when the translated
        /// result is of type PivotTabularTranslatedResult in order
        /// to be aware of the hierarchies that are already selected
        /// in the visualization that we are working with.
        /// </summary>
        internal static Dictionary<string, object> AddHierarchyDetailsToJSON(Dictionary<string, object> json, List<object> hierarchyDetails)
        {
            // The details go into a new list, so later changes to the caller's list do not reach
            // the JSON. An existing HierarchyDetailsRaw entry is overwritten.
            List<object> hierarchyDetailsJson = new List<object>();
            for (int i = 0; i < hierarchyDetails.Count; i++)
            {
                hierarchyDetailsJson.Add(hierarchyDetails[i]);
            }
            json["HierarchyDetailsRaw"] = hierarchyDetailsJson;
            return json;
        }
        /// <summary>
        /// This method reads the rows hierarchy details of the given visualization
        /// in the translated result when the translated result is of type PivotTabularTranslatedResult in order
        /// to be aware of the hierarchies that are already selected
        /// in the visualization that we are working with.
        /// </summary>
        internal static List<object> ReadRowHierarchyDetailsFromJSON(Dictionary<string, object> json)
        {
            List<object> hierarchyDetails = new List<object>();
            CPList hierarchyDetailsRaw = NativeDataLayerUtility.GetJsonList(json, "HierarchyDetailsRaw");
            int hierarchyDetailsCount = hierarchyDetailsRaw.Count;
            for (int i = 0; i < hierarchyDetailsCount; i++)
            {
                // Each entry must already be an Int32 array, or the cast throws.
                Int32[] hierarchyDetail = (Int32[])hierarchyDetailsRaw[i];
                hierarchyDetails.Add(hierarchyDetail);
            }
            return hierarchyDetails;
        }
    }

    class AggregationChangeResult
    {
        public AggregationChangeResult(bool isSuccessful)
        {
            this.IsSuccessfull = isSuccessful;
        }
        public AggregationChangeResult(bool isSuccessful, DashboardDateAggregationType result)
        {
            this.IsSuccessfull = isSuccessful;
            this.Result = result;
        }
        public bool IsSuccessfull { get; set; }

        public DashboardDateAggregationType Result { get; set; }
    }
}
