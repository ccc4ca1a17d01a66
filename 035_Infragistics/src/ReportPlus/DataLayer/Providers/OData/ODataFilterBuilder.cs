/*
 * Builds one OData $filter expression from a list of dashboard fields and their filters.
 * ProcessFilters clears the stored result and walks the fields. It sends each active filter to the
 * empty-value, selected-values or custom-rule builder and joins the conditions that come back with
 * " and ". GetFilterValue then returns that result. Custom rules are dispatched again by filter
 * class, checked against the field's data type. Values are formatted by the serializer passed in,
 * and the V3 and V4 subclasses add the Contains and NotContains string rules that the base class
 * leaves without output.
 */
using System;
using System.Collections.Generic;
using System.Text;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Engine;

namespace Infragistics.ReportPlus.DataLayer.Providers.OData
{
    /// <summary>
    /// The result is kept in instance state, so call ProcessFilters before GetFilterValue. Each
    /// call replaces the previous filter, so one builder holds one filter expression at a time.
    /// </summary>
    public abstract class ODataFilterBuilder
    {
        private readonly IDataLayerContext _dataLayerContext;
        private readonly RequestContext _requestContext;
        private readonly ODataValueSerializer _valueSerializer;

        /// <summary>
        /// Null means no condition was produced. Only ProcessFilters assigns this field.
        /// </summary>
        private string _filterValue;

        public ODataFilterBuilder(IDataLayerContext dataLayerContext, RequestContext requestContext, ODataValueSerializer valueSerializer)
        {
            this._dataLayerContext = dataLayerContext;
            this._requestContext = requestContext;
            this._valueSerializer = valueSerializer;

            this._filterValue = null;
        }

        public string GetFilterValue()
        {
            return this._filterValue;
        }

        public void ProcessFilters(List<Field> filters, DataLayerErrorBlock errorHandler)
        {
            // The reset comes before the null check, so a null list, or a list whose filters all
            // produce nothing, leaves null here rather than a stale expression from an earlier
            // call.
            this._filterValue = null;

            if (filters == null)
            {
                return;
            }

            // Although typed as objects, the entries are always strings, and AppendConditions
            // casts them back.
            List<Object> finalConditions = new List<Object>();

            foreach (Field field in filters)
            {
                string fieldFilterValue = null;
                Filter filter = field.Filter;

                // A field with no filter, or with filter type None, adds nothing. A SelectedValues
                // filter whose list is null also adds nothing, because no branch below matches it.
                if (filter != null && filter.FilterType != DashboardFilterEnumType.None)
                {
                    string fieldPath = GetFieldPath(field.FieldName);

                    if (filter.FilterType == DashboardFilterEnumType.Empty)
                    {
                        fieldFilterValue = ProcessEmptyValuesRule(fieldPath, field.FieldType);
                    }
                    else if (filter.FilterType == DashboardFilterEnumType.SelectedValues && filter.SelectedValues != null)
                    {
                        fieldFilterValue = this.ProcessSelectedValuesRule(filter.SelectedValues, fieldPath, field.FieldType, errorHandler);
                    }
                    else if (filter.FilterType == DashboardFilterEnumType.CustomRule)
                    {
                        fieldFilterValue = this.ProcessFilterRule(field, filter, fieldPath, field.FieldType);
                    }

                    // Every builder returns null when its rule cannot be expressed, for example an
                    // unsupported rule type or a filter class that does not match the field type.
                    // That field is then left out silently and nothing is reported.
                    if (fieldFilterValue != null)
                    {
                        finalConditions.Add(fieldFilterValue);
                    }
                }
            }

            if (finalConditions.Count > 0)
            {
                // Only reached with at least one condition. Multi-value and two-sided range
                // conditions come back already parenthesized, so the " and " joins keep the right
                // precedence. For example, "Price gt 5" and "(Cat eq 'a' or Cat eq 'b')" become
                // "Price gt 5 and (Cat eq 'a' or Cat eq 'b')".
                this._filterValue = AppendConditions(finalConditions, " and ");
            }
        }

        /// <summary>
        /// Turns dotted names into OData navigation paths, for example "Customer.Name" becomes
        /// "Customer/Name".
        /// </summary>
        private static string GetFieldPath(string fieldName)
        {
            return fieldName.Replace(".", "/");
        }

        /// <summary>
        /// Puts the separator between items only, never before or after. One condition comes back
        /// unchanged.
        /// </summary>
        private static string AppendConditions(List<Object> conditions, string separator)
        {
            StringBuilder builder = new StringBuilder();
            int length = conditions.Count;

            for (int i = 0; i < length; i++)
            {
                string condition = (string)conditions[i];

                if (i > 0)
                {
                    builder.Append(separator);
                }

                builder.Append(condition);
            }

            return NativeDataLayerUtility.GetStringFromBuilder(builder);
        }

        /// <summary>
        /// Keeps rows whose value is present. Text fields also exclude the empty string, for
        /// example "Name ne null and Name ne ''". Other types only test for null. The result is not
        /// parenthesized, which is safe because it is joined with other conditions by "and".
        /// </summary>
        private static string ProcessEmptyValuesRule(string fieldIdentifier, DashboardDataType fieldType)
        {
            if (fieldType == DashboardDataType.TEXT)
            {
                return fieldIdentifier + " ne null and " + fieldIdentifier + " ne ''";
            }

            return fieldIdentifier + " ne null";
        }

        /// <summary>
        /// Builds an OR of equality tests, one per value the serializer can format, and skips
        /// values that serialize to null. For example, numeric values 1 and 2 on Id give "(Id eq 1
        /// or Id eq 2)", one value gives "Id eq 1" with no parentheses, and no formattable values
        /// gives null.
        /// </summary>
        private string ProcessSelectedValuesRule(List<FilterValue> selectedValues, string fieldIdentifier, DashboardDataType fieldType, DataLayerErrorBlock errorHandler)
        {
            bool needParenthesis = false;
            StringBuilder sb = new StringBuilder();

            int count = selectedValues.Count;
            for (int i = 0; i < count; i++)
            {
                FilterValue filterValue = selectedValues[i];
                String formatedValue = this._valueSerializer.SerializeValue(filterValue.Value, fieldType, errorHandler);

                if (formatedValue != null)
                {
                    // The separator is written only before a value that follows one already
                    // written, so values that serialize to null never leave a dangling " or ".
                    if (!NativeDataLayerUtility.IsStringBuilderEmpty(sb))
                    {
                        sb.Append(" or ");
                        // The flag is set only once a second value is written, so a single
                        // equality stays bare.
                        needParenthesis = true;
                    }

                    sb.Append(fieldIdentifier);
                    sb.Append(" eq ");
                    sb.Append(formatedValue);
                }
            }

            if (!NativeDataLayerUtility.IsStringBuilderEmpty(sb))
            {
                string result = NativeDataLayerUtility.GetStringFromBuilder(sb);

                if (needParenthesis)
                {
                    result = "("+result+")";
                }

                return result;
            }

            return null;
        }

        /// <summary>
        /// The filter class must agree with the field's data type; for example, a NumberFilter on a
        /// TEXT field yields null. Both DATE and DATETIME fields accept a DateTimeFilter.
        /// </summary>
        private string ProcessFilterRule(Field field, Filter filter, string fieldIdentifier, DashboardDataType fieldType)
        {
            string result = null;

            if (filter is NumberFilter && fieldType == DashboardDataType.NUMERIC)
            {
                result = ProcessNumericFilter((NumberFilter)filter, fieldIdentifier);
            }
            else if (filter is StringFilter && fieldType == DashboardDataType.TEXT)
            {
                result = ProcessStringFilter((StringFilter)filter, fieldIdentifier);
            }
            else if (filter is DateTimeFilter && (fieldType == DashboardDataType.DATE || fieldType == DashboardDataType.DATETIME))
            {
                result = ProcessDateFilter(field, (DateTimeFilter)filter, fieldIdentifier);
            }
            else if (filter is TimeFilter && fieldType == DashboardDataType.TIME)
            {
                result = ProcessTimeFilter((TimeFilter)filter, fieldIdentifier);
            }

            return result;
        }

        /// <summary>
        /// Only the four comparison rules produce a condition. Every other numeric rule type
        /// returns null.
        /// </summary>
        private string ProcessNumericFilter(NumberFilter filter, string fieldIdentifier)
        {
            switch (filter.RuleType)
            {
                case DashboardNumberRuleType.Greater:
                case DashboardNumberRuleType.Less:
                case DashboardNumberRuleType.GreaterOrEqual:
                case DashboardNumberRuleType.LessOrEqual:
                    return CreateNumberRuleTypeCondition(fieldIdentifier, filter.RuleType, filter.Value);
            }

            return null;
        }

        /// <summary>
        /// A null value gives no condition. For example, Greater with 10 gives "Amount gt "
        /// followed by the serializer's text for 10.
        /// </summary>
        private static string CreateNumberRuleTypeCondition(string fieldIdentifier, DashboardNumberRuleType ruleType, double? value)
        {
            string result = null;

            if (!NativeDataLayerUtility.IsNullDouble(value))
            {
                string operand = GetOperandForNumberRuleType(ruleType);
                string formatedValue = GetFormatedDouble(value);

                result = fieldIdentifier + " " + operand + " " + formatedValue;
            }

            return result;
        }

        /// <summary>
        /// Both sides are lowercased, so the match ignores case. The value is lowercased with the
        /// invariant culture and then escaped by EncodeString before it is placed inside quotes,
        /// and the field is wrapped in tolower().
        /// </summary>
        private string ProcessStringFilter(StringFilter filter, string fieldIdentifier)
        {
            if (filter.Value == null)
            {
                return null;
            }

            string lowerTextValue = ODataValueSerializer.EncodeString(filter.Value.ToLowerInvariant());
            string lowerFieldIdentifier = "tolower(" + fieldIdentifier + ")";

            return this.ProcessStringFilter(filter.RuleType, lowerFieldIdentifier, lowerTextValue);
        }

        /// <summary>
        /// The base class handles Equals, NotEquals, StartsWith and EndsWith. Any other rule
        /// returns null unless a subclass override handles it first.
        /// </summary>
        protected virtual string ProcessStringFilter(DashboardStringRuleType ruleType, string lowerFieldIdentifier, string lowerTextValue)
        {
            string result = null;

            switch (ruleType)
            {
                case DashboardStringRuleType.Equals:
                    result = lowerFieldIdentifier + " eq '" + lowerTextValue + "'";
                    break;
                case DashboardStringRuleType.NotEquals:
                    result = lowerFieldIdentifier + " ne '" + lowerTextValue + "'";
                    break;
                case DashboardStringRuleType.StartsWith:
                    result = "startswith(" + lowerFieldIdentifier + ", '" + lowerTextValue + "')";
                    break;
                case DashboardStringRuleType.EndsWith:
                    result = "endswith(" + lowerFieldIdentifier + ", '" + lowerTextValue + "')";
                    break;
            }

            return result;
        }

        /// <summary>
        /// Returns null for None, All, or a CustomRange without a range. Otherwise FilterUtility
        /// computes the range, with the start inclusive (ge) and the end exclusive (lt). Both ends
        /// give "(F ge a and F lt b)", one end gives a bare comparison, and neither gives null.
        /// </summary>
        private string ProcessDateFilter(Field field, DateTimeFilter filter, string fieldIdentifier)
        {
            bool fromLocalToUTCDate = filter.RuleType == DashboardDateRuleType.CustomRange;
            if (filter.RuleType == DashboardDateRuleType.None
                  || filter.RuleType == DashboardDateRuleType.All
                || (fromLocalToUTCDate && filter.CustomDateRange == null))
            {
                return null;
            }

            DateRange dateRange = FilterUtility.ComputeDateTimeRange(field, filter, this._dataLayerContext, this._requestContext);

            DateTime? from = dateRange.From;
            DateTime? to = dateRange.To;

            string result = null;
            string fromFilterString = null;
            string toFilterString = null;

            if (!NativeNullableUtility.IsNullDateTime(from))
            {
                fromFilterString = fieldIdentifier + " ge " + SerializeDateToDateType(NativeNullableUtility.UnwrapDateTime(from), field.FieldType);
            }

            if (!NativeNullableUtility.IsNullDateTime(to))
            {
                toFilterString = fieldIdentifier + " lt " + SerializeDateToDateType(NativeNullableUtility.UnwrapDateTime(to), field.FieldType);
            }

            if (fromFilterString != null && toFilterString != null)
            {
                result = "(" + fromFilterString + " and " + toFilterString + ")";
            }
            else if (fromFilterString != null)
            {
                result = fromFilterString;
            }
            else if (toFilterString != null)
            {
                result = toFilterString;
            }

            return result;
        }

        /// <summary>
        /// Formats the value to match the field's type. From ProcessDateFilter the type is always
        /// DATE or DATETIME, so the final return is not reached from there.
        /// </summary>
        private string SerializeDateToDateType(DateTime value, DashboardDataType toType)
        {
            if (toType == DashboardDataType.DATE)
            {
                return this._valueSerializer.SerializeDateValue(value);
            }
            else if (toType == DashboardDataType.DATETIME)
            {
                return this._valueSerializer.SerializeDateTimeValue(value);
            }

            return null;
        }

        /// <summary>
        /// Only a CustomRange with a range produces a condition. The end passes through
        /// AdjustTimeRangeEnd before it is used as the exclusive upper bound. The ends are combined
        /// the same way as in ProcessDateFilter.
        /// </summary>
        private string ProcessTimeFilter(TimeFilter filter, string fieldIdentifier)
        {
            if (filter.RuleType != DashboardTimeRuleType.CustomRange || filter.CustomTimeRange == null)
            {
                return null;
            }

            DateTime? from = filter.CustomTimeRange.From;
            DateTime? to = filter.CustomTimeRange.To;
            to = NativeDateFilterUtility.AdjustTimeRangeEnd(to);

            string result = null;
            string fromFilterString = null;
            string toFilterString = null;

            if (!NativeNullableUtility.IsNullDateTime(from))
            {
                fromFilterString = fieldIdentifier + " ge " + this._valueSerializer.SerializeTimeValue(NativeNullableUtility.UnwrapDateTime(from));
            }

            if (!NativeNullableUtility.IsNullDateTime(to))
            {
                toFilterString = fieldIdentifier + " lt " + this._valueSerializer.SerializeTimeValue(NativeNullableUtility.UnwrapDateTime(to));
            }

            if (fromFilterString != null && toFilterString != null)
            {
                result = "(" + fromFilterString + " and " + toFilterString + ")";
            }
            else if (fromFilterString != null)
            {
                result = fromFilterString;
            }
            else if (toFilterString != null)
            {
                result = toFilterString;
            }

            return result;
        }

        /// <summary>
        /// Callers have already checked that the value is not null before unwrapping it.
        /// </summary>
        private static string GetFormatedDouble(double? value)
        {
            double nativeValue = NativeDataLayerUtility.UnwrapDouble(value);
            return ODataValueSerializer.SerializeDoubleValue(nativeValue);
        }

        /// <summary>
        /// Maps each comparison rule to its OData operator. Callers only pass the four listed
        /// rules.
        /// </summary>
        private static string GetOperandForNumberRuleType(DashboardNumberRuleType ruleType)
        {
            switch (ruleType)
            {
                case DashboardNumberRuleType.Greater:
                    return "gt";
                case DashboardNumberRuleType.Less:
                    return "lt";
                case DashboardNumberRuleType.GreaterOrEqual:
                    return "ge";
                case DashboardNumberRuleType.LessOrEqual:
                    return "le";
            }

            return null;
        }
    }

    /// <summary>
    /// OData V3 builder with a V3 serializer. It expresses Contains as "indexof(tolower(F), 'v') ge
    /// 0" and NotContains with "lt 0". Other rules fall through to the base switch.
    /// </summary>
    public class ODataFilterBuilderV3 : ODataFilterBuilder
    {
        public ODataFilterBuilderV3(IDataLayerContext dataLayerContext, RequestContext requestContext)
            : base(dataLayerContext, requestContext, new ODataValueSerializerV3())
        {
        }

        protected override string ProcessStringFilter(DashboardStringRuleType ruleType, string lowerFieldIdentifier, string lowerTextValue)
        {
            string result;

            switch (ruleType)
            {
                case DashboardStringRuleType.Contains:
                    result = "indexof(" + lowerFieldIdentifier + ", '" + lowerTextValue + "') ge 0";
                    break;
                case DashboardStringRuleType.NotContains:
                    result = "indexof(" + lowerFieldIdentifier + ", '" + lowerTextValue + "') lt 0";
                    break;
                default:
                    result = base.ProcessStringFilter(ruleType, lowerFieldIdentifier, lowerTextValue);
                    break;
            }

            return result;
        }
    }

    /// <summary>
    /// OData V4 builder with a V4 serializer. It uses the contains() function, and "not
    /// contains(...)" for NotContains. Other rules fall through to the base switch.
    /// </summary>
    public class ODataFilterBuilderV4 : ODataFilterBuilder
    {
        public ODataFilterBuilderV4(IDataLayerContext dataLayerContext, RequestContext requestContext)
            : base(dataLayerContext, requestContext, new ODataValueSerializerV4())
        {
        }

        protected override string ProcessStringFilter(DashboardStringRuleType ruleType, string lowerFieldIdentifier, string lowerTextValue)
        {
            string result;

            switch (ruleType)
            {
                case DashboardStringRuleType.Contains:
                    result = "contains(" + lowerFieldIdentifier + ", '" + lowerTextValue + "')";
                    break;
                case DashboardStringRuleType.NotContains:
                    result = "not contains(" + lowerFieldIdentifier + ", '" + lowerTextValue + "')";
                    break;
                default:
                    result = base.ProcessStringFilter(ruleType, lowerFieldIdentifier, lowerTextValue);
                    break;
            }

            return result;
        }
    }
}
