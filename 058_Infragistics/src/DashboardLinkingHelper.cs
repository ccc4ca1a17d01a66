/*
 * Turns a widget's link actions into filter selections on a target dashboard, and fills bracketed
 * field placeholders in text with values from a query result row. ApplyActionOnDashboard reads
 * each action parameter from an origin global filter, a clicked data row or a literal value. It
 * writes the result into the matching global filter of the target dashboard and returns the
 * filters it changed. CreateDashboardLinkPopup runs that step. When any filter changed, it first
 * fetches full selected values for those filters one at a time through
 * CompleteGlobalFiltersSelection, then builds view parameters and hands them to the caller's
 * block. The other methods build, look up and remove action parameters, and read or write a
 * dashboard id stored in an action's Url.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using System;
using System.Collections.Generic;
using Action = Infragistics.ReportPlus.DashboardModel.Action;

namespace Infragistics
{
    /// <summary>
    /// Everything related to dashboard linking should go in this class.
    /// </summary>
    public static class DashboardLinkingHelper
    {
        /// <summary>
        /// Returns true only when some action has a column-sourced parameter whose value equals
        /// field exactly, compared case-sensitively; global filter and literal parameters never
        /// count.
        /// </summary>
        public static bool IsFieldUsedInLinking(Widget widget, string field)
        {
            if (HasDashboardLink(widget))
            {
                for (int i = 0; i < widget.ActionsModel.Actions.Count; i++)
                {
                    Action action = widget.ActionsModel.Actions[i];
                    for (int p = 0; p < action.Parameters.Count; p++)
                    {
                        ActionParameter param = action.Parameters[p];
                        if (param.Type == DashboardActionParameterSourceType.Column && param.Value == field)
                            return true;
                    }
                }
            }
            return false;
        }

        /// <summary>
        /// A link exists when the widget has an actions model with at least one action; the trigger
        /// type is not checked here.
        /// </summary>
        public static bool HasDashboardLink(Widget widget)
        {
            return (widget.ActionsModel != null && widget.ActionsModel.Actions.Count > 0);
        }

        /// <summary>
        /// Same test as HasDashboardLink, but it also requires a non-null Actions list and the
        /// Maximize trigger.
        /// </summary>
        public static bool HasMaximizeDashboardLink(Widget widget)
        {
            return (widget.ActionsModel != null
                && widget.ActionsModel.Actions != null
                && widget.ActionsModel.Actions.Count > 0
                && widget.ActionsModel.Trigger == DashboardActionTriggerType.Maximize);
        }

        /// <summary>
        /// Replaces the placeholder [fieldName] in text with that field's value at rowIndex and
        /// returns the new text, or returns text unchanged when no value is found. Result columns
        /// are matched case-insensitively, and pivot measure columns by their value field name. If
        /// no column matches, a dimension in vizSpec with the same identifier supplies its first
        /// drill-down element instead.
        /// </summary>
        private static string ReplaceFieldValue(string contextId, IDataTableResult data, VisualizationDataSpec vizSpec, string fieldName, string text, int rowIndex, bool encodeValue)
        {
            string textToReplace = null;
            bool found = false;
            for (int i = 0; i < data.Table.ColumnCount; i++)
            {
                string columnName;
                bool breakAfterFound = true;

                // Only a total column stops the scan, so when several pivot measure columns match,
                // the total column wins, or else the last match does.
                if (data.Table.Columns[i] is PivotMeasureColumn)
                {
                    PivotMeasureColumn pivotValueFieldColumn = (PivotMeasureColumn)data.Table.Columns[i];
                    columnName = pivotValueFieldColumn.ValueField == null ? null : pivotValueFieldColumn.ValueField.FieldName;

                    breakAfterFound = pivotValueFieldColumn.IsTotalColumn;
                }
                else
                {
                    columnName = data.Table.Columns[i].Name;
                }

                if (columnName != null && fieldName.ToLower().Equals(columnName.ToLower()))
                {
                    string cellFormattedValue = DataTableResultHelper.GetCellFormattedValue(data, rowIndex, i);
                    // A null formatted value still counts as found, so the placeholder is replaced
                    // with an empty string rather than left in place.
                    if (cellFormattedValue == null)
                    {
                        textToReplace = "";
                    }
                    else
                    {
                        textToReplace = NativeStringUtility.ToString(cellFormattedValue);
                    }

                    found = true;

                    // We can break now in most of the cases. The only case when we want to get totals is
                    // vertical total for a column. Like column NoOfProducts has 3 values 1,2,3 and total is 6.
                    // If we break we are going to set 1,2,3 when clicking on tag cloud (SumOfNoOfProductsByCategory)
                    if (breakAfterFound)
                        break;
                }
            }

            // Finally we will check if field spec can provide proper field value
            if (!found && vizSpec != null)
            {
                // The fallback matches identifiers exactly and stops at the first match; a
                // matching column that is not a dimension, or has no drill-down elements, ends the
                // search with nothing found.
                CPList columns = vizSpec.GetAllColumns();
                for (int i = 0; i < columns.Count; i++)
                {
                    BaseColumnSpec columnSpec = (BaseColumnSpec)columns[i];
                    if (columnSpec.Identifier == fieldName)
                    {
                        if (!(columnSpec is DimensionColumnSpec)) break;

                        DimensionColumnSpec dimColumn = (DimensionColumnSpec)columnSpec;
                        if (dimColumn.SummarizationField == null || dimColumn.SummarizationField.DrillDownElements == null || dimColumn.SummarizationField.DrillDownElements.Count <= 0) break;

                        found = true;
                        // Only the first drill-down element is used, formatted through the
                        // visualization spec.
                        textToReplace = DataSpevelviDex.FormatDrillDownElement(contextId, vizSpec, dimColumn, dimColumn.SummarizationField.DrillDownElements[0]);
                        break;
                    }
                }
            }

            if (found)
            {
                // Encoding applies to whatever value was chosen, including the empty string from a
                // null cell; the caller decides per placeholder whether to encode.
                textToReplace = encodeValue ? NativeRequestUtility.Utility().URLEncodeString(textToReplace) : textToReplace;
                text = NativeStringUtility.Replace(text, "[" + fieldName + "]", textToReplace);
            }

            return text;
        }

        /// <summary>
        /// Walks the bracket pairs of text from left to right, replacing each one ReplaceFieldValue
        /// can resolve and leaving the rest as they are. Example: for id=[A] where A resolves to 5,
        /// beginIndex is 3 and endIndex is 5, and the text becomes id=5. Since endIndex 5 is not
        /// less than the new length 4, the loop ends.
        /// </summary>
        public static string BuildTextWithFieldVariables(string contextId, IDataTableResult data, VisualizationDataSpec vizSpec, string text, int rowIndex, bool encodeString)
        {
            // We support all the fields that are present in the query result based on the filters, widget actions and XMLA measures.
            // We support data false and if there is no exact match we won't replace the field.
            // We support cases when field is inside of quotes "[fieldname]" but only if there is a "?" sign somewhere before them otherwise we don't know what encode.

            int beginIndex = NativeStringUtility.IndexOf(text, "[");
            int endIndex = NativeStringUtility.IndexOf(text, "]");

            // The loop stops as soon as either bracket can no longer be found in the remaining
            // text.
            while (beginIndex >= 0 && endIndex >= 0)
            {
                // The field name is everything between the brackets, without the brackets
                // themselves.
                string fieldName = NativeStringUtility.SubstringToIndex(text, beginIndex + 1, endIndex);
                string oldText = text;

                // A value is URL-encoded only when the first ? in the text comes before the
                // opening bracket and the character just before the bracket is =, as in
                // a?x=[Name]. A bracket at position 0 is never encoded.
                bool encodeValue = NativeStringUtility.Contains(text, "?");
                int questionIndex = encodeValue ? NativeStringUtility.IndexOf(text, "?") : -1;
                string sq = beginIndex > 0 ? NativeStringUtility.Substring(text, beginIndex - 1, 1) : "";
                encodeValue = (beginIndex > 0) && encodeValue && beginIndex > questionIndex && sq.Equals("=");

                text = ReplaceFieldValue(contextId, data, vizSpec, fieldName, text, rowIndex, encodeValue);

                // Strings are the same - means we didn't find the replacement - so iterate forward
                if (endIndex < text.Length && oldText == text)
                {
                    // Both searches restart just after the unresolved placeholder's closing
                    // bracket, so that placeholder is not visited again.
                    beginIndex = NativeStringUtility.IndexOf(text, "[", endIndex + 1);
                    endIndex = NativeStringUtility.IndexOf(text, "]", endIndex + 1);
                    continue;
                }

                // If this is true then the index is at the last item in the array
                if (endIndex >= text.Length)
                {
                    break;
                }

                // They changed so iterate forward to the next itme and the string is already changed so we don't have to index properly to next item
                endIndex = NativeStringUtility.IndexOf(text, "]", beginIndex + 1);
                beginIndex = NativeStringUtility.IndexOf(text, "[", beginIndex + 1);
            }

            return text;
        }

        /// <summary>
        /// Builds filter selections for the target dashboard from an action's parameters and
        /// returns the target global filters it modified, in parameter order. Each parameter names
        /// its target filter in Namespace. A parameter is skipped when that filter is missing from
        /// targetDash or when its Value is null or empty. The target filters are changed in place,
        /// not copied.
        /// </summary>
        public static CPList ApplyActionOnDashboard(IDashboardDocument originDash, IDashboardDocument targetDash, Action action, DashboardActionTriggerType trigger, IDataTableResult data, VisualizationDataSpec vizSpec, int rowIndex, string categoryField, string categoryValue)
        {
            CPList result = new CPList();
            for (int p = 0; p < action.Parameters.Count; p++)
            {
                ActionParameter param = action.Parameters[p];
                CPList values = new CPList();
                // All means no date rule came from an origin date filter; only a date global
                // filter source replaces it.
                DashboardDateRuleType dateRuleType = DashboardDateRuleType.All;

                GlobalFilter targetFilter = DashboardDocumentUtils.GetGlobalFilter(targetDash, param.Namespace);
                if (targetFilter != null && param.Value != null && !param.Value.Equals(""))
                {
                    if (param.Type == DashboardActionParameterSourceType.GlobalFilter)
                    {
                        // A GlobalFilter source value has the form filterId or filterId.fieldName,
                        // as written by CreateActionParameter. Without a field part, the origin
                        // filter's own selected field name is used.
                        string[] splitedValue = NativeStringUtility.Split(param.Value, ".");
                        string id = splitedValue[0];

                        GlobalFilter originFilter = DashboardDocumentUtils.GetGlobalFilter(originDash, id);
                        if (originFilter == null)
                        {
                            // An origin filter missing from originDash skips the whole parameter,
                            // so the target filter keeps its current selection.
                            continue;
                        }
                        string selectedFieldName = splitedValue.Length > 1 ? splitedValue[1] : GetFilterSelectedFieldName(originFilter);

                        if (selectedFieldName == null)
                        {
                            continue;
                        }

                        if (originFilter is DataSourceBasedGlobalFilter)
                        {
                            DataSourceBasedGlobalFilter dataSourceBasedFilter = (DataSourceBasedGlobalFilter)originFilter;
                            // Every selected item that carries the field adds one value, so a
                            // multi-selection in the origin yields several values.
                            for (int i = 0; i < dataSourceBasedFilter.SelectedItems.Count; i++)
                            {
                                GlobalFilterSelectedItem selected = dataSourceBasedFilter.SelectedItems[i];
                                if (selected.FieldValues.ContainsKey(selectedFieldName))
                                {
                                    values.Add(selected.FieldValues.GetObjectValue(selectedFieldName));
                                }
                            }
                        }
                        else if (originFilter is DateGlobalFilter)
                        {
                            DateGlobalFilter dateFilter = (DateGlobalFilter)originFilter;
                            // The date rule is always carried over; a custom range is also passed
                            // on as a value so the target can take it as a DateRange.
                            dateRuleType = dateFilter.RuleType;

                            if (dateRuleType == DashboardDateRuleType.Custom)
                            {
                                if (dateFilter.CustomDateRange != null)
                                {
                                    values.Add(dateFilter.CustomDateRange);
                                }
                            }
                        }
                    }
                    else if (param.Type == DashboardActionParameterSourceType.Column && trigger == DashboardActionTriggerType.DataItemClick)
                    {
                        // Column sources need the clicked row, so on any other trigger this branch
                        // is skipped and the parameter yields no values. The clicked category
                        // field is answered straight from categoryValue without reading the table.
                        if (param.Value.Equals(categoryField))
                        {
                            // categoryValue should always be string
                            values.Add(categoryValue);
                        }
                        else
                        {
                            // A negative index means the field is not a column of the result, so
                            // the value is looked for among drilled-down rows of a hierarchy spec.
                            int resolvedColIndex = DataTableResultHelper.ResolveColumnIndexForDashboardLinking(data, param.Value);

                            if (resolvedColIndex >= 0)
                            {
                                HierarchyCell hCell = DataTableResultHelper.GetHierarchyCell(data, rowIndex, resolvedColIndex);
                                if (hCell != null && hCell.HierarchyUniqueName == DateGlobalFilter.MainDateGlobalFilterId)
                                {
                                    // Currently there is no other way to filter date column to have exact month/year.
                                    // In the reporting client we will analyse data and in case it is the date column we are going to set a range of dates.
                                    DateRange selectedDateRange = new DateRange();

                                    DateTime selectedDate = (DateTime)hCell.Value; // shold be able to cast
                                    int monthNumber = NativeDataLayerUtility.GetMonth(selectedDate);
                                    int yearNumber = NativeDataLayerUtility.GetYear(selectedDate);

                                    // At month level, From is day 1 of the cell's month and To is
                                    // From plus one month minus one day, so a click covers the
                                    // whole month through its last day.
                                    if (hCell.LevelUniqueName.Equals("_month"))
                                    {
                                        selectedDateRange.From = NativeDateUtility.CreateUtcDateForMonth(monthNumber, 1, yearNumber);
                                        selectedDateRange.To = NativeDateUtility.AddToUTCDate(NativeDateUtility.AddToUTCDate(selectedDateRange.From.Value, 0, 1, 0, 0, 0, 0), 0, 0, -1, 0, 0, 0);
                                    }
                                    else if (hCell.LevelUniqueName.Equals("_year"))
                                    {
                                        // The year level uses a one-year offset, so a year click
                                        // yields the full year.
                                        selectedDateRange.From = NativeDateUtility.CreateUtcDateForMonth(1, 1, yearNumber);
                                        selectedDateRange.To = NativeDateUtility.AddToUTCDate(NativeDateUtility.AddToUTCDate(selectedDateRange.From.Value, 1, 0, 0, 0, 0, 0), 0, 0, -1, 0, 0, 0);
                                    }
                                    else
                                    {
                                        // Any other level selects only the cell's exact date.
                                        selectedDateRange.From = selectedDate;
                                        selectedDateRange.To = selectedDate;
                                    }

                                    values.Add(selectedDateRange);
                                }
                                else
                                {
                                    // cell value can be true/false though
                                    values.Add(DataTableResultHelper.GetCellValue(data, rowIndex, resolvedColIndex));
                                }
                            }
                            else
                            {
                                object drilledDown = GetDrilledDownValue(vizSpec, param.Value);
                                if (drilledDown != null)
                                {
                                    values.Add(drilledDown);
                                }
                            }
                        }
                    }
                    else if (param.Type == DashboardActionParameterSourceType.Value)
                    {
                        values.Add(param.Value);
                    }

                    if (targetFilter is DataSourceBasedGlobalFilter)
                    {
                        DataSourceBasedGlobalFilter dataSourceBasedFilter = (DataSourceBasedGlobalFilter)targetFilter;

                        // The target's previous selection is always cleared, even when no values
                        // were found; in that case the filter is not added to the result.
                        dataSourceBasedFilter.SelectedItems = new List<GlobalFilterSelectedItem>();
                        if (values.Count > 0)
                        {
                            int selectedValuesCount = values.Count;
                            // A single-selection filter keeps only the first value; for example,
                            // three origin values become one selected item.
                            if (!dataSourceBasedFilter.AllowMultipleSelection) selectedValuesCount = 1;

                            // Each new item stores its value under the target filter's selected
                            // field name. A filter kind without such a name gets no items and is
                            // not reported as changed.
                            if (GetFilterSelectedFieldName(dataSourceBasedFilter) != null)
                            {
                                for (int i = 0; i < selectedValuesCount; i++)
                                {
                                    GlobalFilterSelectedItem selectedItem = new GlobalFilterSelectedItem();
                                    selectedItem.FieldValues.SetObjectValue(GetFilterSelectedFieldName(dataSourceBasedFilter), values[i]);
                                    dataSourceBasedFilter.SelectedItems.Add(selectedItem);
                                }

                                result.Add(dataSourceBasedFilter);
                            }
                        }
                    }
                    else if (targetFilter is DateGlobalFilter)
                    {
                        DateGlobalFilter dateFilter = (DateGlobalFilter)targetFilter;
                        // A single DateRange value, from a clicked date cell or an origin custom
                        // range, becomes a custom range. Otherwise the origin's rule type is
                        // copied, unless it is All.
                        if (values.Count == 1 && values[0] is DateRange)
                        {
                            dateFilter.RuleType = DashboardDateRuleType.Custom;
                            dateFilter.CustomDateRange = (DateRange)values[0];
                            result.Add(dateFilter);
                        }
                        else if (dateRuleType != DashboardDateRuleType.All)
                        {
                            dateFilter.RuleType = dateRuleType;
                            result.Add(dateFilter);
                        }
                    }
                }
            }

            return result;
        }

        /// <summary>
        /// Searches the rows of a hierarchy spec for a dimension whose identifier equals fieldName.
        /// Returns its first drill-down element, or else the caption of its first XMLA drill-down
        /// member. Returns null for any other spec type or when nothing matches.
        /// </summary>
        private static object GetDrilledDownValue(VisualizationDataSpec vizSpec, string fieldName)
        {
            if (!(vizSpec is HierarchyVisualizationDataSpec))
            {
                return null;
            }

            List<DimensionColumnSpec> columns = ((HierarchyVisualizationDataSpec)vizSpec).Rows;
            int count = columns == null ? 0 : columns.Count;

            for (int i = 0; i < count; i++)
            {
                DimensionColumnSpec col = columns[i];
                if (col.Identifier != null && col.Identifier == fieldName)
                {
                    SummarizationDimensionField summarizationField = col.SummarizationField;
                    XmlaDimensionElement xmlaDimension = col.XmlaElement;

                    if (summarizationField != null && summarizationField.DrillDownElements != null && summarizationField.DrillDownElements.Count > 0)
                    {
                        return summarizationField.DrillDownElements[0];
                    }
                    else if (xmlaDimension != null && xmlaDimension.DrillDownMembers != null && xmlaDimension.DrillDownMembers.Count > 0)
                    {
                        return xmlaDimension.DrillDownMembers[0].Caption;
                    }
                }
            }

            return null;
        }

        /// <summary>
        /// Fetches the selected values of each filter in globalFilters, one after another, and
        /// calls block once when the chain ends. The list must hold at least one filter, because
        /// its first element is read unconditionally.
        /// </summary>
        public static void CompleteGlobalFiltersSelection(IDashboardDocument dashboard, CPList globalFilters, DataLayerBlock block)
        {
            CompleteGlobalFiltersSelection(dashboard, globalFilters, 0, block);
        }

        private static void CompleteGlobalFiltersSelection(IDashboardDocument dashboard, CPList filters, int pos, DataLayerBlock block)
        {
            // pos is the index of the filter being handled; the next position is started only
            // after the current fetch has called back.
            GlobalFilter filter = (GlobalFilter)filters[pos];

            if (filter is DataSourceBasedGlobalFilter)
            {
                // Only data-source-based filters need a value lookup; any other filter moves
                // straight on to the next position.
                FiltersUtility.Utility(dashboard.ContextId).GetGlobalFilterSelectedValues(dashboard, null, filter, false, new ObjectBlock((object result) =>
                {
                    CompleteGlobalFilterSelection(dashboard, filter, (GlobalFilterValuesResult)result);
                    int nextPos = pos + 1;
                    if (nextPos < filters.Count)
                    {
                        CompleteGlobalFiltersSelection(dashboard, filters, nextPos, block);
                    }
                    else
                    {
                        block();
                    }
                }), new DataLayerErrorBlock((ReportPlusError e) =>
                {
                    // A failed fetch is logged and block is called at once, so later filters are
                    // not completed, but the caller still continues.
                    LoggerFactory.Instance.GetLogger().Error("Unable to complete global filters selection: {}", e);
                    block();
                }));
            }
            else
            {
                int nextPos = pos + 1;
                if (nextPos < filters.Count)
                {
                    CompleteGlobalFiltersSelection(dashboard, filters, nextPos, block);
                }
                else
                {
                    block();
                }
            }
        }

        /// <summary>
        /// Replaces each selected item's FieldValues with the whole matching row from result, so an
        /// item that held only the selected field ends up with every field of that row. Items with
        /// no value or no matching row keep what they had.
        /// </summary>
        private static void CompleteGlobalFilterSelection(IDashboardDocument dashboard, GlobalFilter globalFilter, GlobalFilterValuesResult result)
        {
            if (globalFilter is DataSourceBasedGlobalFilter)
            {
                string selectedFieldName = GetFilterSelectedFieldName(globalFilter);
                if (selectedFieldName == null)
                {
                    return;
                }

                List<GlobalFilterSelectedItem> selectedItems = ((DataSourceBasedGlobalFilter)globalFilter).SelectedItems;
                int count = selectedItems.Count;
                for (int z = 0; z < count; z++)
                {
                    GlobalFilterSelectedItem selected = selectedItems[z];
                    object value = selected.FieldValues == null ? null : selected.FieldValues.GetObjectValue(selectedFieldName);
                    if (value != null)
                    {
                        GlobalFilterValue fieldResult = GetGlobalFilterValue(result, selectedFieldName, value);
                        if (fieldResult != null)
                        {
                            selected.FieldValues = fieldResult.Values;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Returns the first row whose value for field equals value according to
        /// CPMathUtility.IsObjectEqualToObject, or null if no row matches.
        /// </summary>
        private static GlobalFilterValue GetGlobalFilterValue(GlobalFilterValuesResult result, string field, object value)
        {
            int resultCount = result.Values.Count;
            for (int i = 0; i < resultCount; i++)
            {
                GlobalFilterValue resultRow = result.Values[i];
                object resultRowValue = resultRow.Values == null ? null : resultRow.Values.GetObjectValue(field);
                if (resultRowValue != null && CPMathUtility.IsObjectEqualToObject(value, resultRowValue))
                {
                    return resultRow;
                }
            }

            return null;
        }

        /// <summary>
        /// Runs the linking step and, once the target view parameters are ready, calls completion
        /// first and then navigates to the dashboard id stored in the action's Url.
        /// </summary>
        public static void CreateDashboardLinkPopup(IDashboardDocument originDash, IDashboardDocument targetDash, Action action, DashboardActionTriggerType trigger, IDataTableResult data, VisualizationDataSpec vizSpec, int rowIndex, string categoryField, string categoryValue, ExecutionBlock completion)
        {
            CreateDashboardLinkPopup(originDash, targetDash, action, trigger, data, vizSpec, rowIndex, categoryField, categoryValue, new ObjectBlock((object o) =>
            {
                if (completion != null)
                {
                    completion();
                }
                string targetDashboardId = GetTargetDashboardId(action);
                DashboardViewParameters parameters = (DashboardViewParameters)o;
                RVUtility.Utility(originDash.ContextId).CompleteDashboardNavigation(targetDashboardId, parameters);
            }));
        }

        /// <summary>
        /// The target opens in the personal workspace of the origin dashboard's app instance. When
        /// no filter changed, the parameters are built right away. Otherwise continueBlock runs
        /// only after every changed filter has been completed asynchronously.
        /// </summary>
        public static void CreateDashboardLinkPopup(IDashboardDocument originDash, IDashboardDocument targetDash, Action action, DashboardActionTriggerType trigger, IDataTableResult data, VisualizationDataSpec vizSpec, int rowIndex, string categoryField, string categoryValue, ObjectBlock continueBlock)
        {
            string targetWorkspaceId = RVUtility.Utility(originDash.ContextId).GetAppManager(originDash.AppInstanceId).GetPersonalWorkspace();
            CPList outputFilters = ApplyActionOnDashboard(originDash, targetDash, action, trigger, data, vizSpec, rowIndex, categoryField, categoryValue);
            if (outputFilters.Count > 0)
            {
                CompleteGlobalFiltersSelection(targetDash, outputFilters, new DataLayerBlock(() =>
                {
                    DashboardViewParameters parameters = DashboardViewParameters.CreateParams(targetWorkspaceId, targetDash, null, false, false, null);
                    continueBlock.Invoke(parameters);
                }));
            }
            else
            {
                DashboardViewParameters parameters = DashboardViewParameters.CreateParams(targetWorkspaceId, targetDash, null, false, false, null);
                continueBlock.Invoke(parameters);
            }
        }

        public static string GetTargetDashboardId(Action action)
        {
            return GetDashboardIdFromUrl(action.Url);
        }

        /// <summary>
        /// Accepts either id:X or a two-part prefix|id:X; for example, a|id:42 gives 42. Any other
        /// number of | separators falls back to removing id: from the whole string.
        /// </summary>
        public static string GetDashboardIdFromUrl(string url)
        {
            // Also we had inside the group by in add-in the url with separator so we might consider check for separator first.
            string[] urlParts = NativeStringUtility.Split(url, "|");
            if (urlParts.Length == 2)
                return NativeStringUtility.Replace(urlParts[1], "id:", "");

            return NativeStringUtility.Replace(url, "id:", "");
        }

        public static void SetTargetDashboardId(Action action, string dashId)
        {
            // Writes the form that GetDashboardIdFromUrl reads back, replacing any previous Url.
            action.Url = "id:" + dashId;
        }

        /// <summary>
        /// Gives the field name under which a filter's selected values are stored. It returns null
        /// for filter kinds not handled here, which makes callers skip them.
        /// </summary>
        public static string GetFilterSelectedFieldName(GlobalFilter filter)
        {
            if (filter is TabularGlobalFilter)
            {
                return ((TabularGlobalFilter)filter).SelectedFieldName;
            }
            else if (filter is XmlaGlobalFilter)
            {
                return "MEMBER_CAPTION";
            }
            else if (filter is DateGlobalFilter)
            {
                return ((DateGlobalFilter)filter).Title;
            }

            return null;
        }

        /// <summary>
        /// Creates a parameter that targets gFilter, keyed by its Id in Namespace, which
        /// ApplyActionOnDashboard uses to find the target filter. The source type follows the
        /// runtime type of value: a string becomes a literal, a global filter becomes id.field, and
        /// a column spec becomes a column reference. Any other value leaves Type and Value unset.
        /// </summary>
        public static ActionParameter CreateActionParameter(GlobalFilter gFilter, object value, bool isXmlaPretenderProvider)
        {
            ActionParameter param = new ActionParameter();
            param.Namespace = gFilter.Id;
            param.Name = gFilter.Title;

            if (value is string)
            {
                param.Type = DashboardActionParameterSourceType.Value;
                param.Value = (string)value;
            }
            else if (value is GlobalFilter)
            {
                GlobalFilter filter = (GlobalFilter)value;
                string selectedField = GetFilterSelectedFieldName(filter);
                param.Type = DashboardActionParameterSourceType.GlobalFilter;
                param.Value = filter.Id + "." + selectedField;
            }
            else if (value is BaseColumnSpec)
            {
                BaseColumnSpec field = (BaseColumnSpec)value;
                param.Type = DashboardActionParameterSourceType.Column;
                // XMLA fields are referenced by label unless isXmlaPretenderProvider is set; in
                // that case the identifier is used, as for any other field.
                param.Value = IsXmlaField(field) && !isXmlaPretenderProvider ? field.Label : field.Identifier;
            }

            return param;
        }

        /// <summary>
        /// A field counts as XMLA when it is a dimension with an XmlaElement or a measure with an
        /// XmlaMeasure.
        /// </summary>
        private static bool IsXmlaField(BaseColumnSpec field)
        {
            if (field is DimensionColumnSpec && ((DimensionColumnSpec)field).XmlaElement != null ||
                field is MeasureColumnSpec && ((MeasureColumnSpec)field).XmlaMeasure != null)
            {
                return true;
            }

            return false;
        }

        /// <summary>
        /// Falls back to String when the field is not in the schema.
        /// </summary>
        public static DashboardDataType GetFieldTypeFromSchema(CPList schema, String fieldId)
        {
            BaseColumnSpec fieldSpec = GetFieldFromSchema(schema, fieldId);
            if (fieldSpec != null)
            {
                return fieldSpec.DisplayType;
            }

            return DashboardDataType.String;
        }

        /// <summary>
        /// Falls back to the id itself when the field is not in the schema, so callers always get
        /// text to display.
        /// </summary>
        public static string GetFieldLabelFromSchema(CPList schema, string fieldId)
        {
            BaseColumnSpec fieldSpec = GetFieldFromSchema(schema, fieldId);
            if (fieldSpec != null)
            {
                return fieldSpec.DisplayCaption;
            }

            return fieldId;
        }

        /// <summary>
        /// Linear search for the first schema entry whose Identifier equals fieldId, compared
        /// case-sensitively; every entry is cast to BaseColumnSpec.
        /// </summary>
        private static BaseColumnSpec GetFieldFromSchema(CPList schema, String fieldId)
        {
            for (int c = 0; c < schema.Count; c++)
            {
                BaseColumnSpec col = (BaseColumnSpec)schema[c];
                if (fieldId.Equals(col.Identifier))
                {
                    return col;
                }
            }

            return null;
        }

        /// <summary>
        /// Returns the first parameter whose Namespace equals filterId, that is, the one targeting
        /// that filter, or null.
        /// </summary>
        public static ActionParameter GetActionParameterByFilterId(Action action, string filterId)
        {
            for (int i = 0; i < action.Parameters.Count; i++)
            {
                ActionParameter param = action.Parameters[i];
                if (param.Namespace.Equals(filterId))
                    return param;
            }

            return null;
        }

        /// <summary>
        /// Removes the parameters whose Namespace equals filterId, checking each one by index as
        /// the list is walked.
        /// </summary>
        public static void DeleteActionParameterByFilterId(Action action, string filterId)
        {
            for (int i = 0; i < action.Parameters.Count; i++)
            {
                ActionParameter param = action.Parameters[i];
                if (param.Namespace == filterId)
                    action.Parameters.Remove(param);
            }
        }

        /// <summary>
        /// True when any parameter reads from a column of the clicked row.
        /// </summary>
        public static bool ActionHasParameterWithColumnType(Action action)
        {
            for (int i = 0; i < action.Parameters.Count; i++)
            {
                if (action.Parameters[i].Type == DashboardActionParameterSourceType.Column)
                    return true;
            }
            return false;
        }
    }
}
