/*
 * Models one date axis item (field name, aggregation level, target date and fiscal-year start
 * month) and converts it to and from a string shaped "<field>.<level>Level&<value>". The string
 * constructor splits that text, reads the level, and parses the value with the default aggregation
 * format, falling back to a fixed alternative format. For year items with a valid fiscal start
 * month, it moves the date to the first day of that month. ToString writes the same shape back,
 * using an "FY" prefix for fiscal years. AreEquivalent compares items by level, field, type and
 * matching dates.
 */
using System;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Engine.Calendar;
using Infragistics.ReportPlus.DataLayer.Engine.Expressions;

namespace Infragistics.ReportPlus.DataLayer.Engine.AdHoc
{
    public class DateHierarchyAxisItem
    {
        /// <summary>
        /// Shared static formatter that ToString uses for every value except fiscal years.
        /// </summary>
        internal static FixedDateAggregationFormatter Formatter = new FixedDateAggregationFormatter();
        private static NativeDateTimeParser DateTimeParser = new NativeDateTimeParser();

        /// <summary>
        /// Builds an item straight from its parts with no parsing; the date builder uses it to name
        /// result cells.
        /// </summary>
        public DateHierarchyAxisItem(string fieldName, DashboardDataType dataType, DashboardDateAggregationType aggregationLevel, DateTime dateValue, int fiscalYearMonth)
        {
            DataType = dataType;
            AggregationLevel = aggregationLevel;
            TargetDateValue = dateValue;
            FieldName = fieldName;
            FiscalYearStartMonth = fiscalYearMonth;
        }

        /// <summary>
        /// Parses an axis item string, which must contain "&amp;". Example:
        /// "Orders.Date.MonthLevel&amp;2020-03" gives the value "2020-03", the field "Orders.Date"
        /// and the level text "Month".
        /// </summary>
        public DateHierarchyAxisItem(string axisItem, DashboardDataType dataType, int fiscalYearMonth)
        {
            DataType = dataType;
            var itemParams = NativeStringUtility.Split(axisItem, "&");
            string axisItemValue = itemParams[1];
            // The field name may itself contain dots, so every segment except the last is joined
            // back together; the last segment holds the level.
            itemParams = NativeStringUtility.Split(itemParams[0], ".");
            FieldName = Concatenate(itemParams, ".", 0, itemParams.Length - 1);
            var axisItemLevel = itemParams[itemParams.Length - 1];
            var axisLevelIndex = NativeStringUtility.IndexOf(axisItemLevel, "Level");
            var aggregationLevel = NativeStringUtility.Substring(axisItemLevel, 0, axisLevelIndex);
            AggregationLevel = DashboardEnumDeserialization.ReadDateAggregationType(aggregationLevel);
            bool isCalendarYear = true;
            // An "FY" prefix marks a fiscal year. It is stripped so the remaining digits parse
            // like a plain year, and the flag is kept for the year adjustment below.
            if (axisItemValue.StartsWith("FY"))
            {
                isCalendarYear = false;
                axisItemValue = NativeStringUtility.Substring(axisItemValue, 2, axisItemValue.Length - 2);
            }
            
            FiscalYearStartMonth = fiscalYearMonth;
            // if this is FY, restore calendar year
            TargetDateValue = ParseTargetDate(axisItemValue);
            // For year items with a valid fiscal start month, the date becomes the first day of
            // that month. Example: start month 7, value "FY2021" gives 2021, which is reduced to
            // 2020, giving 1 July 2020; a plain "2021" gives 1 July 2021.
            if (AggregationLevel == DashboardDateAggregationType.Year && FilterUtility.IsValidFiscalYearStartMonth(FiscalYearStartMonth))
            {
                int restoredYear = NativeDataLayerUtility.GetYear(TargetDateValue);
                if (!isCalendarYear)
                {
                    restoredYear -= 1;
                }
                var restoredDate = NativeDateUtility.CreateUTCDateForYear(restoredYear, FiscalYearStartMonth, 1, 0, 0, 0, 0, 0);
                // When no date can be created for the restored year, the parsed date is left
                // unchanged.
                if (!NativeNullableUtility.IsNullDateTime(restoredDate))
                {
                    TargetDateValue = NativeNullableUtility.UnwrapDateTime(restoredDate);
                }
            }
        }

        /// <summary>
        /// Joins array[from] up to but not including array[to] with the separator. Example:
        /// ["Orders","Date","MonthLevel"] with from 0 and to 2 gives "Orders.Date". It gives ""
        /// when to is not greater than from.
        /// </summary>
        private static string Concatenate(string[] array, string separator, int from, int to)
        {
            string result = "";
            for (int i = from; i < to; i++)
            {
                if(i > from)
                {
                    result += separator;
                }
                result += array[i];
            }
            return result;
        }

        public DashboardDataType DataType { get; private set; }
        public DashboardDateAggregationType AggregationLevel { get; private set; }
        public string FieldName { get; private set; }
        public DateTime TargetDateValue { get; private set; }
        public int FiscalYearStartMonth { get; private set; }

        private DateTime ParseTargetDate(string value)
        {
            DateTime? parsed = null;
            var format = BaseFormattingService.GetDefaultDateAggregationFormat(DataType, AggregationLevel);
            // Semester and quarter values are read as full "yyyy-MM-dd" dates first, in place of
            // their default aggregation format.
            if (AggregationLevel == DashboardDateAggregationType.Semester || AggregationLevel == DashboardDateAggregationType.Quarter)
            {
                format = "yyyy-MM-dd";
            }
            
            
            NativeDateTimeParser dateParser = new NativeDateTimeParser(format, format, format);
            parsed = TryParseDate(value, dateParser);
            // When the first format fails, the level's fixed alternative format is tried, which
            // ignores any user-chosen format.
            if (NativeDataLayerUtility.IsNull(parsed))
            {
                // might be one of alternative formats that ignore user specified format
                format = GetAlternativeDateAggregationFormat(DataType, AggregationLevel);
                dateParser = new NativeDateTimeParser(format, format, format);
                parsed = TryParseDate(value, dateParser);
            }
            // When both formats fail, default(DateTime) is returned instead of throwing, so the
            // item still gets built.
            if (NativeDataLayerUtility.IsNull(parsed))
            {
                NativeDataLayerUtility.Assert(true, "DateHierarchyDataBuilder is unable to parse axis item.");
                return default(DateTime);
            }
            return NativeNullableUtility.UnwrapDateTime(parsed);
        }

        /// <summary>
        /// Picks the parse method by DataType. Any type other than Date, DateTime or Time yields
        /// null, which makes ParseTargetDate fall back to default(DateTime).
        /// </summary>
        private DateTime? TryParseDate(string value, NativeDateTimeParser parser)
        {
            switch (DataType)
            {
                case DashboardDataType.Date: return parser.ParseDate(value);
                case DashboardDataType.DateTime: return parser.ParseDateTime(value);
                case DashboardDataType.Time: return parser.ParseTime(value);
            };
            return null;
        }

        /// <summary>
        /// Produces the text that the string constructor reads: field, ".", the serialized level
        /// name, "Level&amp;", then the value.
        /// </summary>
        public override string ToString()
        {
            string axisItem = FieldName + "." + DashboardEnumSerialization.WriteDateAggregationType(AggregationLevel) + "Level&";
            if (FilterUtility.IsValidFiscalYearStartMonth(FiscalYearStartMonth) && AggregationLevel == DashboardDateAggregationType.Year)
            {
                // Fiscal years are written as "FY" followed by the fiscal year computed from the
                // stored date and start month; the constructor later subtracts one year when it
                // reads this back.
                var fixedAggregatedDate = "FY" + Expressions.NativeExprUtility.GetFiscalYear(TargetDateValue, FiscalYearStartMonth);
                return axisItem + fixedAggregatedDate;
            }
            else
            {
                return axisItem + Formatter.FormatAggregatedDate(TargetDateValue, DataType, AggregationLevel);
            }
        }

        /// <summary>
        /// Dates are compared at this item's type and level only after level, field and type are
        /// confirmed equal. FiscalYearStartMonth is not compared.
        /// </summary>
        public bool AreEquivalent(DateHierarchyAxisItem other)
        {
            return 
                AggregationLevel == other.AggregationLevel && 
                FieldName == other.FieldName &&
                DataType == other.DataType &&
                AdHocUtility.AreDateTimeValuesMatching(DataType, AggregationLevel, TargetDateValue, other.TargetDateValue);
        }

        /// <summary>
        /// Fixed fallback formats by level; levels not listed return null. The data type matters
        /// only for Hour and Minute, where a Time field drops the date part.
        /// </summary>
        public static string GetAlternativeDateAggregationFormat(DashboardDataType type, DashboardDateAggregationType aggregation)
        {
            switch (aggregation)
            {
                case DashboardDateAggregationType.Year: return "yyyy";
                case DashboardDateAggregationType.Semester: return "yyyy-WW";
                case DashboardDateAggregationType.Quarter: return "yyyy-QQ";
                case DashboardDateAggregationType.Month: return "yyyy-MM";
                case DashboardDateAggregationType.Day: return "yyyy-MM-dd";
                case DashboardDateAggregationType.Hour: return (type == DashboardDataType.Time ? "HH:00" : "yyyy-MM-dd H");
                case DashboardDateAggregationType.Minute: return (type == DashboardDataType.Time ? "HH:mm" : "yyyy-MM-dd H:mm");
            }
            return null;
        }
    }
}
