/*
 * Builds one level of an ad hoc date hierarchy on top of HierarchyDataBuilderBase. During
 * construction, InitDateBuilder takes the first summarization row as the date dimension and drops
 * drill-down elements that cannot be used. When drilling, or when the builder is made for an
 * expanded item, it parses that item, narrows the field filter to the item's timeframe, and
 * switches the row to the next inner aggregation level. It then refreshes rows and grand totals
 * and creates one child builder per expanded item at the current level. Setup errors are collected
 * and surfaced later by ValidatePreConditions. GetChildBuilderForExpandedItem matches result rows
 * to children by date.
 */
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Engine.Filtering;
using Infragistics.ReportPlus.DataLayer.Engine.Expressions;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using Infragistics.ReportPlus.DataLayer.Engine.Calendar;

namespace Infragistics.ReportPlus.DataLayer.Engine.AdHoc
{
    internal class DateHierarchyDataBuilder : HierarchyDataBuilderBase
    {
        private static ILogger logger = LoggerFactory.Instance.GetLogger("DateHierarchyDataBuilder");
        /// <summary>
        /// The level this builder aggregates at. It starts as the dimension row's level and is
        /// replaced by the inner level on drill or expansion; expanded items and cell names are
        /// checked against it.
        /// </summary>
        private DashboardDateAggregationType CurrentAggregationLevel { get; set; }

        /// <summary>
        /// Set only when drilling or when built for an expanded item. Child lookup compares each
        /// result row's date against it.
        /// </summary>
        internal DateHierarchyAxisItem ParsedExpandedItem { get; set; }

        /// <summary>
        /// Collected during InitDateBuilder; an early return after adding an error skips the rest
        /// of setup.
        /// </summary>
        private List<string> _errors;

        /// <summary>
        /// Root builder: level 0 and no expanded item.
        /// </summary>
        public DateHierarchyDataBuilder(IDataLayerContext context, TabularDataService service, TabularDataServiceRequest baseRequest) :
            base(context, service, baseRequest)
        {
            InitDateBuilder(context, service, baseRequest, 0, null);
        }

        /// <summary>
        /// Child builder for one expanded item string. It starts from the parent's level; the
        /// parent's context and service are reused.
        /// </summary>
        private DateHierarchyDataBuilder(HierarchyDataBuilderBase parentBuilder, TabularDataServiceRequest baseRequest,
            string axisItem, bool isDrill) : base(parentBuilder, baseRequest, axisItem, isDrill)
        {
            InitDateBuilder(parentBuilder.Context, parentBuilder.Service, baseRequest, parentBuilder.Level, axisItem);
        }

        protected override void UpdateDataSpecRows()
        {
            base.UpdateDataSpecRows();
            // The drill-down elements are set to null after the base row update, so the spec
            // leaves this step without any.
            SummarizationDimensionField.DrillDownElements = null;
        }


        /// <summary>
        /// Children are made only when not drilling. Each expanded item whose level equals
        /// CurrentAggregationLevel is removed from the resolved list and turned into a child. Items
        /// at other levels stay in that same list, which may be owned by the dimension field or by
        /// an original row.
        /// </summary>
        protected override void CreateChildBuilders()
        {
            ChildBuilders = new List<HierarchyDataBuilderBase>();
            if (!IsDrilling)
            {
                var expandedItems = ResolveExpandedItems();

                if (expandedItems != null && expandedItems.Count > 0)
                {
                    // Items whose level cannot be expanded in this hierarchy are removed before
                    // matching, so they never become children.
                    ClearInvalidExpandedItems(expandedItems);

                    for (var i = 0; i < expandedItems.Count; i++)
                    {
                        var axisItem = new DateHierarchyAxisItem(expandedItems[i], SummarizationField.FieldType,
                            FilterUtility.GetFiscalYearStartMonth(SummarizationField));
                        if (axisItem.AggregationLevel == CurrentAggregationLevel)
                        {
                            var expandedItem = expandedItems[i];
                            expandedItems.RemoveAt(i);
                            ChildBuilders.Add(CreateNewBuilder(this, new TabularDataServiceRequest(BaseRequest, DataSpec),
                                expandedItem, false));
                            // Steps back after RemoveAt so the item that shifted into slot i is
                            // not skipped.
                            i--;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// A drilled builder sets DrillDownLevels to its own level, so it counts as a root just
        /// like level 0.
        /// </summary>
        protected override bool IsRootLevel()
        {
            return Level == 0 || Level == DrillDownLevels;
        }

        /// <summary>
        /// Prefers the dimension field's own expanded items. Otherwise it scans the original rows
        /// from Level - 1 down to 0 and returns the first non-empty list. The list itself is
        /// returned, not a copy, so callers' removals change it.
        /// </summary>
        private List<string> ResolveExpandedItems()
        {
            if (SummarizationDimensionField.ExpandedItems != null &&
                SummarizationDimensionField.ExpandedItems.Count > 0)
            {
                return SummarizationDimensionField.ExpandedItems;
            }
            var rows = OriginalAdHocRows;
            // If Level - 1 is not below rows.Count, the loop ends at once and null is returned.
            for (int i = Level - 1; i >= 0 && i < rows.Count; i--)
            {
                var expItems = rows[i].ExpandedItems;
                if (expItems != null && expItems.Count > 0)
                {
                    return expItems;
                }
            }
            return null;
        }

        /// <summary>
        /// Removes expanded items whose level does not appear among the original ad hoc rows before
        /// the last one.
        /// </summary>
        private void ClearInvalidExpandedItems(List<string> expandedItems)
        {
            if (expandedItems != null && expandedItems.Count > 0)
            {
                for (int i = 0; i < expandedItems.Count; i++)
                {
                    var item = new DateHierarchyAxisItem(expandedItems[i], SummarizationField.FieldType,
                        FilterUtility.GetFiscalYearStartMonth(SummarizationField));

                    if (!IsAggregationLevelValidForExpansionDrillDown(SummarizationField.FieldType, item.AggregationLevel, true))
                    {
                        logger.Error("ExpandedItem {} is invalid for the current hierarchy and will be disregarded.", item);
                        expandedItems.RemoveAt(i);
                        i--;
                    }
                }
            }
        }

        /// <summary>
        /// Elements without "&amp;" cannot be parsed as axis items, so they become null and are
        /// removed along with those whose level is not valid for drilling. The error log then shows
        /// a null item.
        /// </summary>
        private void ClearInvalidDrillDownElements()
        {
            var drillDownElements = SummarizationDimensionField.DrillDownElements;
            if (drillDownElements != null && drillDownElements.Count > 0)
            {
                for (int i = 0; i < drillDownElements.Count; i++)
                {
                    var item = NativeStringUtility.Contains(drillDownElements[i], "&") ? new DateHierarchyAxisItem(drillDownElements[i], 
                        SummarizationField.FieldType, FilterUtility.GetFiscalYearStartMonth(SummarizationField)) : null;

                    if(item == null || !IsAggregationLevelValidForExpansionDrillDown(SummarizationField.FieldType, item.AggregationLevel, false))
                    {
                        logger.Error("DrillDownElement {} is invalid for the current hierarchy and will be disregarded.", item);
                        drillDownElements.RemoveAt(i);
                        i--;
                    }
                }
            }
        }

        /// <summary>
        /// A level is valid when it matches any original row except the last, since expansion or
        /// drilling needs an inner row after it. With no match, only a drill (isExpand false) can
        /// still pass, and only when there is at most one original row and the level is not the
        /// field type's last aggregation. Example: a single Year row lets a Year item be drilled,
        /// as long as Year is not the type's last aggregation.
        /// </summary>
        private bool IsAggregationLevelValidForExpansionDrillDown(DashboardDataType type, DashboardDateAggregationType aggregationType, bool isExpand)
        {
            var rows = OriginalAdHocRows;
            var rowCount = rows.Count;
            for (int i = 0; i < rowCount - 1; i++) // exclude last
            {
                if(((SummarizationDateField)rows[i]).DateAggregationType == aggregationType)
                {
                    return true;
                }
            }

            return !isExpand && rowCount <= 1 && DashboardModelUtils.GetLastDateAggregation(type) != aggregationType;
        }

        protected override HierarchyDataBuilderBase CreateNewBuilder(HierarchyDataBuilderBase parentBuilder, 
            TabularDataServiceRequest baseRequest, string axisItem, bool isDrill)
        {
            return new DateHierarchyDataBuilder((DateHierarchyDataBuilder)parentBuilder, baseRequest, axisItem, isDrill);
        }

        /// <summary>
        /// Rows whose first cell is not a DateTime get no child. Otherwise the first child whose
        /// parsed item matches the cell date at that item's type and level is returned.
        /// </summary>
        protected override HierarchyDataBuilderBase GetChildBuilderForExpandedItem(int rowIndex, IDataTable dataTable)
        {
            var firstCellValue = Data.GetValue(rowIndex, 0);
            if (!(firstCellValue is DateTime))
            {
                return null;
            }
            DateTime cellDate = (DateTime)firstCellValue;

            for (var i = 0; i < ChildBuilders.Count; i++)
            {
                var childBuilder = (DateHierarchyDataBuilder)ChildBuilders[i];
                DateHierarchyAxisItem expItem = ((DateHierarchyDataBuilder)ChildBuilders[i]).ParsedExpandedItem;
                if(AdHocUtility.AreDateTimeValuesMatching(expItem.DataType, expItem.AggregationLevel, expItem.TargetDateValue, cellDate))
                {
                    return childBuilder;
                }
            }
            return null;
        }

        protected override DashboardDataType ResolveMergedColumnType()
        {
            // The merged column takes the type of the active field with the dimension's field
            // name.
            var field = (DashboardModelUtils.GetField(DashboardModelUtils.GetActiveFields(DataSpec), SummarizationDimensionField.FieldName));
            return field.FieldType;
        }

        /// <summary>
        /// Date cells are named with the same "field.levelLevel&amp;value" text that the axis item
        /// string constructor parses, built at the current level. Other non-null values use
        /// ToString, and null gives null.
        /// </summary>
        protected override string GetCellUniqueName(TableCell originalCell)
        {
            if(originalCell.Value is DateTime)
            {
                DateTime cellDate = (DateTime)originalCell.Value;
                return new DateHierarchyAxisItem(SummarizationField.FieldName, SummarizationField.FieldType, CurrentAggregationLevel, cellDate, FilterUtility.GetFiscalYearStartMonth(SummarizationField)).ToString();
            } else if(originalCell.Value != null)
            {
                return originalCell.Value.ToString();
            }
            return null;
        }

        protected override string ConstructAdHocColumnLabel()
        {
            return Data.Columns[0].Label;
        }

        /// <summary>
        /// Setup order matters. Original rows must be captured before the invalid drill-down
        /// elements are cleared, because validity is checked against those rows. The drill and
        /// expansion steps must run before the rows and totals update, because they change the
        /// aggregation level, filter and formatting.
        /// </summary>
        private void InitDateBuilder(IDataLayerContext context, TabularDataService service, TabularDataServiceRequest baseRequest, int level, string expandedItem)
        {
            int adHocItems = DashboardModelUtils.GetAdhocFieldCount(DataSpec.SummarizationSpec);
            AdHocFields = adHocItems;
            InitOriginalRows();

            _errors = new List<string>();

            // The first summarization row is the date dimension and is cast to
            // SummarizationDateField.
            SummarizationDimensionField = DataSpec.SummarizationSpec.Rows[0];
            var summDateDimensionField = (SummarizationDateField)SummarizationDimensionField;
            SummarizationField = DashboardModelUtils.GetField(DashboardModelUtils.GetActiveFields(DataSpec), SummarizationDimensionField.FieldName);
            CurrentAggregationLevel = summDateDimensionField.DateAggregationType;
            // Holds the fiscal-year start month from FilterUtility; it is passed on to the
            // timeframe filters below.
            int firstQuarterMonth = FilterUtility.GetFiscalYearStartMonth(SummarizationField);

            ClearInvalidDrillDownElements();

            if (IsDrilling)
            {
                // The last drill-down element is the one being drilled into; it was kept by
                // ClearInvalidDrillDownElements above.
                int newDrillDownItemCount = SummarizationDimensionField.DrillDownElements.Count;
                var newDrillDownElement = SummarizationDimensionField.DrillDownElements[newDrillDownItemCount - 1];
                ParsedExpandedItem = new DateHierarchyAxisItem(newDrillDownElement, SummarizationField.FieldType, firstQuarterMonth);

                int adhocIndex = AdHocUtility.GetNextDateAdHocFieldIndex(OriginalAdHocRows, ParsedExpandedItem.AggregationLevel);
                DashboardDateAggregationType typeToInject;
                DateFormattingSpec formattingToInject;

                // With no inner ad hoc row, drilling fails if there are several original rows.
                // With a single row, it uses the type's next aggregation after the drilled level,
                // with default formatting, at index 0.
                if (adhocIndex < 0)
                {
                    if (OriginalAdHocRows.Count > 1)
                    {
                        _errors.Add("There is no inner aggregation level for drill down after " + DashboardEnumSerialization.WriteDateAggregationType(ParsedExpandedItem.AggregationLevel) + ".");
                        return;
                    }
                    else
                    {
                        adhocIndex = 0;
                        typeToInject = DashboardModelUtils.GetNextDateAggregation(SummarizationField.FieldType, ParsedExpandedItem.AggregationLevel);
                        formattingToInject = context.Formatting.GetDefaultDateAggregationFormattingSpec(SummarizationField.FieldType, typeToInject);
                    }
                } else
                {
                    var rowSpec = OriginalAdHocRows[adhocIndex];
                    if (!(rowSpec is SummarizationDateField))
                    {
                        _errors.Add("Invalid summarization field type.");
                        return;
                    }
                    var adhocDateFieldSpec = (SummarizationDateField)rowSpec;
                    typeToInject = adhocDateFieldSpec.DateAggregationType;
                    formattingToInject = adhocDateFieldSpec.DateFormatting;
                }

                // Moves the dimension row to the inner level, limits the field filter to the
                // drilled item's timeframe, empties the drill-down list and applies the inner
                // formatting. Setting Level and DrillDownLevels to the index makes IsRootLevel
                // treat this builder as a root.
                CurrentAggregationLevel = summDateDimensionField.DateAggregationType = typeToInject;
                SummarizationField.Filter = AdHocUtility.CreateDateTimeFilterForTimeframe(ParsedExpandedItem, SummarizationField.Filter, firstQuarterMonth, context, baseRequest.RequestContext);
                SummarizationDimensionField.DrillDownElements = new List<string>();
                summDateDimensionField.DateFormatting = formattingToInject;

                Level = adhocIndex;
                DrillDownLevels = Level;
            }

            // Expansion child: CurrentAggregationLevel still holds the level copied from the
            // parent's spec. The next inner level and its formatting come from the parent's
            // original rows, and the filter is limited to the expanded item's timeframe.
            if (expandedItem != null)
            {
                List<SummarizationDimensionField> parentRows = ((DateHierarchyDataBuilder)ParentBuilder).OriginalAdHocRows;
                var adHocIndex = AdHocUtility.GetNextDateAdHocFieldIndex(parentRows, CurrentAggregationLevel);
                if (adHocIndex < 0)
                {
                    _errors.Add("There is no inner aggregation level for expansion after " + DashboardEnumSerialization.WriteDateAggregationType(CurrentAggregationLevel) + ".");
                    return;
                }
                SummarizationDateField parentField = (SummarizationDateField)parentRows[adHocIndex];
                var aggregationType = parentField.DateAggregationType;

                ParsedExpandedItem = new DateHierarchyAxisItem(expandedItem, SummarizationField.FieldType, FilterUtility.GetFiscalYearStartMonth(SummarizationField));
                SummarizationField.Filter = AdHocUtility.CreateDateTimeFilterForTimeframe(ParsedExpandedItem, SummarizationField.Filter, firstQuarterMonth, context, baseRequest.RequestContext);
                CurrentAggregationLevel = summDateDimensionField.DateAggregationType = aggregationType;
                summDateDimensionField.DateFormatting = parentField.DateFormatting;
            }

            // Rows are rebuilt only when the spec has ad hoc fields.
            if (adHocItems > 0)
            {
                UpdateDataSpecRows();
            }

            UpdateGrandTotals();
            CreateChildBuilders();

            // Children are built before this reset, because CreateChildBuilders reads the expanded
            // items.
            SummarizationDimensionField.ExpandedItems = new List<string>();
        }

        /// <summary>
        /// Reports only the first collected error; null means setup succeeded.
        /// </summary>
        protected override ReportPlusError ValidatePreConditions()
        {
            if (_errors.Count > 0)
            {
                return new ReportPlusError(_errors[0]);
            }
            return null;
        }
    }
}
