/*
 * Builds a query tree from a dashboard widget request. It produces either a summarization (row and
 * column axis fields plus aggregated values) or a plain table of the selected fields. Each public
 * Transform first creates the field-reference transformer that every ReferenceField call goes
 * through. It then appends to the shared projection, search-condition and sort lists and wraps
 * them in a SummarizationNode or TableNode. Filter rules become comparison nodes, case-insensitive
 * string checks built from LOWER and FIND, or sub-queries for averages, top/bottom N items and
 * percent thresholds. Neither Transform resets these lists, so a fresh instance per call keeps
 * each result independent.
 */
using System;
using System.Collections.Generic;
using Antlr4.Runtime;
using Infragistics.Reveal.Core;
using Infragistics.Reveal.Core.Query;

using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Engine;
using Infragistics.ReportPlus.DataLayer.Engine.Transformations;
using Infragistics.ReportPlus.DataLayer.Engine.Util;

namespace Infragistics.Reveal.E2Adapter
{
    public class WidgetRequestToQueryTransformer
    {
        private readonly IDataLayerContext dataLayerContext;
        private readonly IDataLayerRequestContext requestContext;
        /// <summary>
        /// Set only by PrepareDefines, which only the summarization Transform calls.
        /// CreateDefinesListNode reads it, so it must run after PrepareDefines; the table path
        /// builds an empty defines list instead.
        /// </summary>
        private List<Field> sortedCalculatedFields;
        /// <summary>
        /// Recreated at the start of each Transform from the selected fields. ReferenceField
        /// dereferences it, so no field can be referenced before InitFieldRefToQueryNodeTransformer
        /// has run.
        /// </summary>
        private FieldReferenceToQueryNodeTransformer fieldRefToQueryNodeTransformer;
        /// <summary>
        /// Order here is the column order of the result. For a summarization it is row axis fields,
        /// then column axis fields, then aggregated values; for a table it is the selected fields
        /// in their given order.
        /// </summary>
        private readonly List<ExpressionNode> projectionList = new List<ExpressionNode>();
        private readonly List<ExpressionNode> searchConditions = new List<ExpressionNode>();

        private readonly List<ExpressionNode> postSummarizationSearchConditions = new List<ExpressionNode>();
        /// <summary>
        /// Filled from value sorting in a summarization or from filter sorting in a table. When a
        /// summarization adds nothing here, EnsureSorting supplies a default.
        /// </summary>
        private readonly List<SortSpecificationNode> sortList = new List<SortSpecificationNode>();

        public WidgetRequestToQueryTransformer(IDataLayerContext dataLayerContext, IDataLayerRequestContext requestContext)
        {
            this.dataLayerContext = dataLayerContext;
            this.requestContext = requestContext;
        }

        /// <summary>
        /// The call order matters. The transformer must exist before any field is referenced, and
        /// PrepareDefines must run before CreateDefinesListNode. Value sorts must be in sortList
        /// before EnsureSorting decides whether a default is needed. outputSchema receives one
        /// column per projected axis field and value, in the same order as the projection.
        /// </summary>
        public SummarizationNode Transform(SummarizationSpec spec, List<Field> selectedFields,
            List<Field> filters, int? limit, List<TableSchemaColumn> outputSchema)
        {
            InitFieldRefToQueryNodeTransformer(selectedFields);

            PrepareDefines(selectedFields);

            // Shared by both axis passes, so a field already placed on the rows is skipped when it
            // also appears on the columns and is projected only once.
            List<string> fieldsFound = new List<string>();

            TransformAxisFields(selectedFields, spec.Rows, outputSchema, fieldsFound);
            TransformAxisFields(selectedFields, spec.Columns, outputSchema, fieldsFound);
            TransformValues(selectedFields, spec.Values, outputSchema);

            // With isSummarization true, the sorting set on filter fields is ignored. Only the
            // filter conditions are added, as pre-aggregation search conditions.
            TransformFilters(filters, searchConditions, true);

            EnsureSorting();


            return new SummarizationNode(
                CreateDefinesListNode(),
                new ProjectionNode(projectionList),
                new AndOperationNode(searchConditions),
                new AndOperationNode(postSummarizationSearchConditions),
                new SortSpecificationListNode(sortList), limit);
        }

        private void InitFieldRefToQueryNodeTransformer(List<Field> allFields)
        {
            fieldRefToQueryNodeTransformer = new FieldReferenceToQueryNodeTransformer(dataLayerContext, allFields);
        }

        /// <summary>
        /// Applies only when no explicit sort was collected. It then sorts ascending on every
        /// non-aggregated projection, in projection order. For example, a projection of Region,
        /// truncated Date and Sum(Sales) sorts by Region and then by the date; the sum is skipped.
        /// </summary>
        private void EnsureSorting()
        {
            if (sortList.Count > 0)
            {
                return;
            }

            for (int i = 0; i < projectionList.Count; i++)
            {
                ExpressionNode node = projectionList[i];
                if (node is AggregatedValueNode)
                {
                    continue;
                }

                // The second argument is the descending flag, as in the value and filter sorts, so
                // false means ascending.
                sortList.Add(new SortSpecificationNode(node, false));
            }
        }

        private void PrepareDefines(List<Field> selectedFields)
        {
            // A null result is treated as a failure to order the calculated fields by their
            // dependencies, and the whole transform aborts.
            sortedCalculatedFields = CalculatedFieldsDataLoader.SortedCalculatedFields(selectedFields);

            if (sortedCalculatedFields == null)
            {
                throw new Exception("Calculated fields dependencies issue");
            }
        }

        /// <summary>
        /// Calculated values are skipped entirely: they get no projection, no sort and no output
        /// column. Every other value becomes an aggregate of its field, appended after the axis
        /// fields. It gets a Number output column named by GetAggregationLabel and captioned by the
        /// display caption helper.
        /// </summary>
        private void TransformValues(List<Field> selectedFields, List<SummarizationValueField> values, List<TableSchemaColumn> outputSchema)
        {
            foreach (var value in values)
            {
                if (value.IsCalculated)
                {
                    continue;
                }

                // find the field
                var field = DashboardModelUtils.GetField(selectedFields, value.FieldName);
                var fieldNode = ReferenceField(field);
                var valueProjection = new AggregatedValueNode(value.AggregationType, fieldNode);

                projectionList.Add(valueProjection);

                if (value.Sorting != DashboardSortingType.None)
                {
                    sortList.Add(new SortSpecificationNode(valueProjection, value.Sorting == DashboardSortingType.Desc));
                }
                string resultColumnName =
                    FilterUtility.GetAggregationLabel(value.FieldName, value.AggregationType, false);

                string resultCaption = DashboardModelUtils.GetSummarizationValueFieldDisplayCaption(value);

                outputSchema.Add(new TableSchemaColumn(resultColumnName, resultCaption,
                    DashboardDataType.Number));
            }
        }

        /// <summary>
        /// Builds one projection and one output column per distinct axis field. Date fields are not
        /// projected raw. They are truncated to their date part, and when the field has a fiscal
        /// year start month the year and quarter parts are shifted to fiscal boundaries.
        /// </summary>
        private void TransformAxisFields(List<Field> selectedFields, List<SummarizationDimensionField> summFields, List<TableSchemaColumn> outputSchema, List<String> fieldsFound)
        {
            for (int ix = 0; ix < summFields.Count; ix++)
            {
                SummarizationDimensionField axisField = summFields[ix];
                if (EngineUtility.StringListContains(fieldsFound, axisField.FieldName))
                {
                    continue;
                }

                fieldsFound.Add(axisField.FieldName);

                var field = DashboardModelUtils.GetField(selectedFields, axisField.FieldName);
                var fieldNode = ReferenceField(field);

                if (axisField is SummarizationDateField)
                {
                    int fyMonthStart = FilterUtility.GetFiscalYearStartMonth(field);

                    DashboardDateAggregationType datePart =
                        ((SummarizationDateField) axisField).DateAggregationType;

                    // A start month above zero selects the fiscal calendar; zero or less falls
                    // through to plain truncation of any date part.
                    if (fyMonthStart > 0)
                    {
                        ExpressionNode origField = fieldNode;

                        switch (datePart)
                        {
                            // The fiscal year is the calendar year when the month is at or after
                            // the start month, else the year before. The bucket is the first day
                            // of that fiscal year. With a start month of 4, month 2 of year Y
                            // becomes DATE(Y-1, 4, 1) and month 7 of year Y becomes DATE(Y, 4, 1).
                            case DashboardDateAggregationType.Year:
                                fieldNode = new FunctionNode(Functions.DATE,
                                    new FunctionNode(Functions.IF,
                                        new ComparisonNode(ComparisonOperator.GreaterThanOrEqual,
                                            new FunctionNode(Functions.MONTH, origField), new ConstantNode(fyMonthStart)),
                                        new FunctionNode(Functions.YEAR, origField),
                                        new NumericBinaryOperationNode(NumericOperator.Subtraction,
                                            new FunctionNode(Functions.YEAR, origField),
                                            new ConstantNode(1))
                                    ), new ConstantNode(fyMonthStart), new ConstantNode(1));
                                break;
                            // Only the fiscal branch rejects semesters; without a fiscal start
                            // month a semester goes to DateTruncNode like the other parts.
                            case DashboardDateAggregationType.Semester:
                                throw new Exception("Semester not implemented");
                            case DashboardDateAggregationType.Quarter:
                                // Shifting back by start-1 months lines the fiscal year up with
                                // the calendar. The value is then truncated to a quarter and
                                // shifted forward again. With start month 4 the shift is 3: month
                                // 5 moves to month 2, truncates to month 1, and returns as month
                                // 4, the first month of that fiscal quarter.
                                int monthShift = fyMonthStart - 1;
                                fieldNode = new FunctionNode(Functions.DATEADD,
                                    new DateTruncNode(new FunctionNode(Functions.DATEADD, fieldNode, new ConstantNode("month"), new ConstantNode(-monthShift)),
                                        DashboardDateAggregationType.Quarter), new ConstantNode("month"), new ConstantNode(monthShift));
                                break;
                            // Month and finer parts do not depend on where the fiscal year starts,
                            // so they use the same truncation as the non-fiscal case.
                            case DashboardDateAggregationType.Month:
                            case DashboardDateAggregationType.Day:
                            case DashboardDateAggregationType.Hour:
                            case DashboardDateAggregationType.Minute:
                                fieldNode = new DateTruncNode(fieldNode, datePart);
                                break;
                            default:
                                throw new Exception("Unsupported date aggregation type " + datePart);
                        }
                    }
                    else
                    {
                        fieldNode = new DateTruncNode(fieldNode, datePart);
                    }
                }

                projectionList.Add(fieldNode);

                // The output column keeps the field's own name, label and type even when the
                // projection is a truncated or fiscal-adjusted expression.
                outputSchema.Add(new TableSchemaColumn(field.FieldName, field.FieldLabel,
                    field.FieldType));
            }
        }

        /// <summary>
        /// The table path has no calculated-field defines and no default sorting. Rows come back in
        /// the order given by filter sorts only, and unsorted when no filter carries a sort.
        /// </summary>
        public TableNode Transform(List<Field> selectedFields, List<Field> filters, int? limit)
        {
            InitFieldRefToQueryNodeTransformer(selectedFields);
            TransformSelectedFields(selectedFields);
            // With isSummarization false, a filter field's sorting is turned into a sort
            // specification as well as any condition.
            TransformFilters(filters, searchConditions, false);

            return new TableNode(new DefinesListNode(new List<DefineNode>()), new ProjectionNode(projectionList),
                new AndOperationNode(searchConditions),
                new SortSpecificationListNode(sortList), limit);
        }

        /// <summary>
        /// Filters are visited in list order, so table sort priority follows the filter list. A
        /// field whose Filter is null can still contribute a sort but adds no condition.
        /// </summary>
        private void TransformFilters(List<Field> filters, List<ExpressionNode> searchConditions, bool isSummarization)
        {
            for (int i = 0; i < filters.Count; i++)
            {
                var fieldFilter = filters[i];

                DashboardSortingType sortType = fieldFilter.Sorting;

                if (!isSummarization && sortType != DashboardSortingType.None)
                {
                    var sortSpec = new SortSpecificationNode(ReferenceField(fieldFilter), sortType == DashboardSortingType.Desc);
                    sortList.Add(sortSpec);
                }

                Filter filter = fieldFilter.Filter;

                if (filter != null)
                {
                    TransformFilter(searchConditions, fieldFilter, filter);
                }
            }
        }

        /// <summary>
        /// Every condition is added to the list it is given, and the conditions in that list are
        /// ANDed by the caller's AndOperationNode. Any filter type not listed here adds no
        /// condition.
        /// </summary>
        private void TransformFilter(List<ExpressionNode> searchConditions, Field fieldFilter, Filter filter)
        {
            switch (filter.FilterType)
            {
                // Removes nulls for every field type. For text fields it also removes empty
                // strings, adding two conditions.
                case DashboardFilterEnumType.FilterEmptyValues:
                    var fieldNode = ReferenceField(fieldFilter);
                    searchConditions.Add(new IsNotNullNode(fieldNode));
                    if (fieldFilter.FieldType == DashboardDataType.Text)
                    {
                        searchConditions.Add(new ComparisonNode(ComparisonOperator.NotEquals, fieldNode,
                            new ConstantNode("")));
                    }

                    break;
                case DashboardFilterEnumType.SelectedValues:
                {
                    var node = ReferenceField(fieldFilter);

                    // The raw values are put into a single IN-list test on the field, in selection
                    // order.
                    var allValues = GetAllValues(filter.SelectedValues);
                    searchConditions.Add(new ValueInListNode(node, allValues));
                }
                    break;
                case DashboardFilterEnumType.FilterByRule:
                {
                    var node = ReferenceField(fieldFilter);
                    TransformFilterByRule(node, fieldFilter, searchConditions);
                }
                    break;
            }
        }

        private void TransformSelectedFields(List<Field> selectedFields)
        {
            for (int ix = 0; ix < selectedFields.Count; ix++)
            {
                Field field = selectedFields[ix];
                var projectionNode = ReferenceField(field);

                projectionList.Add(projectionNode);
            }
        }

        /// <summary>
        /// Copies each FilterValue's Value in order, keeping duplicates and nulls as they are.
        /// </summary>
        private static List<Object> GetAllValues(List<FilterValue> selectedValues)
        {
            var list = new List<object>();
            for (int i = 0; i < selectedValues.Count; i++)
            {
                var selectedValue = selectedValues[i];

                list.Add(selectedValue.Value);
            }
            return list;
        }

        /// <summary>
        /// Dispatches on the runtime type of the field's filter. Any filter that is none of the
        /// three supported types aborts the transform.
        /// </summary>
        private void TransformFilterByRule(ExpressionNode node, Field field, List<ExpressionNode> searchConditions)
        {
            var fieldFilter = field.Filter;

            if (fieldFilter is NumberFilter)
            {
                TransformNumberFilter(node, (NumberFilter)fieldFilter, searchConditions);
            }
            else if (fieldFilter is DateTimeFilter)
            {
                TransformDateTimeFilter(node, (DateTimeFilter)fieldFilter, field, searchConditions);
            }
            else if (fieldFilter is StringFilter)
            {
                TransformStringFilter(node, (StringFilter)fieldFilter, searchConditions);
            }
            else
            {
                throw new Exception("Uknown filter " + fieldFilter);
            }
        }

        private void TransformNumberFilter(ExpressionNode node, NumberFilter filter, List<ExpressionNode> searchConditions)
        {
            // The constant is built once, but only the fixed-value rules use it. The item and
            // percent rules unwrap filter.Value themselves, with 0 as the fallback.
            var valueNode = new ConstantNode(filter.Value);

            ExpressionNode expression = null;
            switch (filter.RuleType)
            {
                case DashboardNumberRuleType.AboveValue:
                    expression = new ComparisonNode(ComparisonOperator.GreaterThan, node, valueNode);
                    break;
                case DashboardNumberRuleType.BelowValue:
                    expression = new ComparisonNode(ComparisonOperator.LessThan, node, valueNode);
                    break;
                case DashboardNumberRuleType.AboveEqualsValue:
                    expression = new ComparisonNode(ComparisonOperator.GreaterThanOrEqual, node, valueNode);
                    break;
                case DashboardNumberRuleType.BelowEqualsValue:
                    expression = new ComparisonNode(ComparisonOperator.LessThanOrEqual, node, valueNode);
                    break;
                // The average comes from a scalar sub-query over the same field. It carries no
                // search conditions of its own, so it does not see the other filters.
                case DashboardNumberRuleType.AboveAverage:
                    expression = new ComparisonNode(ComparisonOperator.GreaterThan, node, CreateAvgSubQueryNode(node));
                    break;
                case DashboardNumberRuleType.BelowAverage:
                    expression = new ComparisonNode(ComparisonOperator.LessThan, node, CreateAvgSubQueryNode(node));
                    break;
                // The count is the unwrapped value truncated toward zero, so 5.7 means 5 items.
                // The field must be among the top values returned by the sub-query. Rows equal to
                // the last value kept also pass, since the test is list membership.
                case DashboardNumberRuleType.TopItems:
                    expression = new ValueInListNode(node,
                        CreateTopNItemsSubQueryNode(node,
                            (int) NativeNullableUtility.UnwrapDouble(filter.Value, 0), true));
                    break;
                case DashboardNumberRuleType.BottomItems:
                    expression = new ValueInListNode(node,
                        CreateTopNItemsSubQueryNode(node,
                            (int) NativeNullableUtility.UnwrapDouble(filter.Value, 0), false));
                    break;
                // The threshold is min + (max - min) * (1 - p/100). With min 0, max 200 and p 25
                // the factor is 0.75, the threshold is 150, and values of 150 or more pass.
                // BottomPercent uses p/100, giving 50, and keeps values of 50 or less.
                case DashboardNumberRuleType.TopPercent:
                    expression = new ComparisonNode(ComparisonOperator.GreaterThanOrEqual, node,
                        CreatePercentThresholdQueryNode(node,
                            1 - NativeNullableUtility.UnwrapDouble(filter.Value, 0) / 100));
                    break;
                case DashboardNumberRuleType.BottomPercent:
                    expression = new ComparisonNode(ComparisonOperator.LessThanOrEqual, node,
                        CreatePercentThresholdQueryNode(node,
                            NativeNullableUtility.UnwrapDouble(filter.Value, 0) / 100));
                    break;
                case DashboardNumberRuleType.None:
                    break;
                default:
                    throw new Exception("Unknown ruleType " + filter.RuleType);
            }

            if (expression != null)
            {
                searchConditions.Add(expression);
            }
        }

        /// <summary>
        /// Returns a scalar sub-query computing min + (max - min) * v over the whole field. The
        /// arithmetic is wrapped as a post-aggregation expression so it is evaluated on the
        /// aggregates, not per row. v is a fraction, not a percent.
        /// </summary>
        private ExpressionNode CreatePercentThresholdQueryNode(ExpressionNode node, double v)
        {
            var minNode = new AggregatedValueNode(DashboardAggregationType.Min, node);
            var maxNode = new AggregatedValueNode(DashboardAggregationType.Max, node);
            var minNode2 = new AggregatedValueNode(DashboardAggregationType.Min, node);

            var maxMinusMinNode =
                new NumericBinaryOperationNode(NumericOperator.Subtraction, maxNode, minNode);

            var maxMinuxMinTimeSV =
                new NumericBinaryOperationNode(NumericOperator.Multiplication, maxMinusMinNode,
                    new ConstantNode(v));

            var minPlus = new NumericBinaryOperationNode(NumericOperator.Addition, minNode2,
                maxMinuxMinTimeSV);

            var projectionNode =
                new ProjectionNode(new List<ExpressionNode>
                {
                    new PostAggregationExpressionNode(minPlus)
                });

            return new ScalarSubQueryNode(new SummarizationNode(new DefinesListNode( new List<DefineNode>()), projectionNode, new AndOperationNode(new List<ExpressionNode>()),
                new AndOperationNode(new List<ExpressionNode>()),
                new SortSpecificationListNode(new List<SortSpecificationNode>()), null));
        }

        /// <summary>
        /// Projects the field from a sub-query that drops nulls, sorts by the field and keeps at
        /// most value rows. isTop is passed as the descending flag, so top means largest first and
        /// bottom means smallest first.
        /// </summary>
        private TableSubQueryNode CreateTopNItemsSubQueryNode(ExpressionNode node, int value, bool isTop)
        {
            var projectionNode = new ProjectionNode(new List<ExpressionNode>{node});

            var searchConditions = new IsNotNullNode(node);

            var sortSpecList = new List<SortSpecificationNode>();
            var sortSpec = new SortSpecificationNode(node, isTop);
            sortSpecList.Add(sortSpec);

            return new TableSubQueryNode(
                new TableNode(new DefinesListNode(new List<DefineNode>()), projectionNode, searchConditions, new SortSpecificationListNode(sortSpecList), value));

        }

        /// <summary>
        /// The sub-query has no defines, conditions, sorts or limit, so it returns a single average
        /// over the field's whole source.
        /// </summary>
        private static ExpressionNode CreateAvgSubQueryNode(ExpressionNode node)
        {
            var aggregatedValueNode = new AggregatedValueNode(DashboardAggregationType.Avg, node);
            var projectionNode = new ProjectionNode(new List<ExpressionNode>{aggregatedValueNode});

            return new ScalarSubQueryNode(
                new SummarizationNode(new DefinesListNode(new List<DefineNode>()), projectionNode, new AndOperationNode(new List<ExpressionNode>()), new AndOperationNode(new List<ExpressionNode>()),
                    new SortSpecificationListNode(new  List<SortSpecificationNode>()), null));
        }

        private void TransformDateTimeFilter(ExpressionNode node, DateTimeFilter filter, Field field, List<ExpressionNode> searchConditions)

        {
            // AllTime and None mean no date restriction, so they add nothing and skip the range
            // computation.
            if (filter.RuleType == DashboardDateRuleType.AllTime || filter.RuleType == DashboardDateRuleType.None)
            {
                return;
            }
            // The range is computed from the field, the filter and both contexts. A null range
            // adds no condition.
            DateRange dateFilter = FilterUtility.ComputeDateTimeRange(field, filter, dataLayerContext, requestContext);
            if (dateFilter == null)
            {
                return;
            }
            // The range is half-open: From is included and To is excluded, added as two separate
            // conditions.
            searchConditions.Add(new ComparisonNode(ComparisonOperator.GreaterThanOrEqual, node, new ConstantNode(dateFilter.From)));
            searchConditions.Add(new ComparisonNode(ComparisonOperator.LessThan, node, new ConstantNode(dateFilter.To)));
        }

        /// <summary>
        /// All string rules compare case-insensitively by lowering both sides. For contains,
        /// starts-with and ends-with, the filter value is the text searched for and the field is
        /// the text searched in. None adds nothing, and any other rule aborts.
        /// </summary>
        private void TransformStringFilter(ExpressionNode node, StringFilter filter, List<ExpressionNode> searchConditions)
        {
            var valueNode = new ConstantNode(filter.Value);
            ExpressionNode expression = null;
            switch (filter.RuleType)
            {
                case DashboardStringRuleType.Equals:
                    expression = StringEqualsCaseInsensitiveExpression(node, valueNode);
                    break;
                case DashboardStringRuleType.NotEquals:
                    expression = new NotNode(StringEqualsCaseInsensitiveExpression(node, valueNode));
                    break;
                case DashboardStringRuleType.Contains:
                    expression = StringContainsCaseInsensitiveExpression(valueNode, node);
                    break;
                case DashboardStringRuleType.NotContains:
                    expression = new NotNode(StringContainsCaseInsensitiveExpression(valueNode, node));
                    break;
                case DashboardStringRuleType.EndsWith:
                    expression = StringEndsWithCaseInsensitiveExpression(valueNode, node);
                    break;
                case DashboardStringRuleType.StartsWith:
                    expression = StringStartsWithCaseInsensitiveExpression(valueNode, node);
                    break;
                case DashboardStringRuleType.None:
                    break;

                default:
                    throw new Exception("unknown string rule: " + filter.RuleType);
            }

            if (expression != null)
            {
                searchConditions.Add(expression);
            }
        }

        /// <summary>
        /// Both sides are lowered, so the Equals rule compares without regard to case.
        /// </summary>
        private static ExpressionNode StringEqualsCaseInsensitiveExpression(ExpressionNode s1, ExpressionNode s2)
        {
            return new ComparisonNode(ComparisonOperator.Equals, 
                new FunctionNode(Functions.LOWER, s1), new FunctionNode(Functions.LOWER, s2));
        }

        /// <summary>
        /// FIND positions are treated as 1-based here, so any position of 1 or more counts as
        /// found.
        /// </summary>
        private static ExpressionNode StringContainsCaseInsensitiveExpression(ExpressionNode text, ExpressionNode withinText)
        {
            return new ComparisonNode(ComparisonOperator.GreaterThanOrEqual,
                IndexOfCaseInsensitive(text, withinText, null), new ConstantNode(1));
        }

        /// <summary>
        /// Requires the first match of the lowered filter value to be at position 1 of the lowered
        /// field.
        /// </summary>
        private static ExpressionNode StringStartsWithCaseInsensitiveExpression(ExpressionNode text, ExpressionNode withinText)
        {
            return new ComparisonNode(ComparisonOperator.Equals, IndexOfCaseInsensitive(text, withinText, null), new ConstantNode(1));
        }

        /// <summary>
        /// A non-string filter value yields a null constant as the condition. Otherwise the field
        /// must be at least as long as the suffix, and a match must exist when searching from
        /// position len(field) - len(suffix) + 1.
        /// </summary>
        private static ExpressionNode StringEndsWithCaseInsensitiveExpression(ConstantNode text, ExpressionNode withinText)
        {
            if (!(text.Value is string))
            {
                return new ConstantNode(null);
            }

            // The length check keeps the start position at 1 or more. From that start only
            // len(suffix) characters remain, so any match there is exactly the suffix. For
            // "report.pdf" (10) and ".pdf" (4), the search starts at 7 and finds it at 7.
            return new FunctionNode(Functions.AND,
                new ComparisonNode(ComparisonOperator.LessThanOrEqual, new ConstantNode(((string) text.Value).Length),
                    new FunctionNode(Functions.LEN, withinText)),
                new ComparisonNode(ComparisonOperator.GreaterThanOrEqual,
                    IndexOfCaseInsensitive(text, withinText,
                        new NumericBinaryOperationNode(NumericOperator.Addition,
                            new NumericBinaryOperationNode(NumericOperator.Subtraction,
                                new FunctionNode(Functions.LEN, withinText),
                                new ConstantNode(((string) text.Value).Length)), new ConstantNode(1))),
                    new ConstantNode(1)));
        }

        /// <summary>
        /// Builds FIND(LOWER(text), LOWER(withinText)), with the start position added as a third
        /// argument only when one is given.
        /// </summary>
        private static ExpressionNode IndexOfCaseInsensitive(ExpressionNode text, ExpressionNode withinText, ExpressionNode optionalStart)
        {
            var list = new List<ExpressionNode>
            {
                new FunctionNode(Functions.LOWER, text), new FunctionNode(Functions.LOWER, withinText)
            };
            if (optionalStart != null)
            {
                list.Add(optionalStart);
            }

            return new FunctionNode(Functions.FIND, list);
        }

        private ExpressionNode ReferenceField(Field field)
        {
            return fieldRefToQueryNodeTransformer.ReferenceField(field);
        }

        /// <summary>
        /// Keeps the order of sortedCalculatedFields. Calculated fields for which the transformer
        /// returns no define node are left out of the list.
        /// </summary>
        private DefinesListNode CreateDefinesListNode()
        {
            var list = new List<DefineNode>();

            for (int i = 0; i < sortedCalculatedFields.Count; i++)
            {
                var calculatedField = sortedCalculatedFields[i];
                var defineNode = fieldRefToQueryNodeTransformer.GetQueryNodeForCalculatedField(calculatedField.FieldName);
                if (defineNode != null)
                {
                    list.Add(defineNode);
                }
            }
            return new DefinesListNode(list);
        }
    }
}
