/*
 * Static helpers that migrate stored widget models to newer layouts and answer questions about
 * date aggregation hierarchies, summarization and filters. The migration path starts at
 * MigrateDateHierarchyIfNeeded, which screens a widget and then expands a single date row into one
 * row per finer date level, using GetNextMigrationDateAggregation to step down and the copy
 * helpers to build each level. The date-level helpers share one ordering: Year, Quarter, Month,
 * Day, Hour, Minute, with Semester joining at Quarter. Date fields stop at Day, and Time fields
 * start at Hour. The filter helpers gather filter columns from tabular or XMLA data specs.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Engine;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using Infragistics.ReportPlus.DataLayer.Xmla;

namespace Infragistics.ReportPlus.DataLayer
{
    public partial class DashboardModelUtils
    {
        /// <summary>
        /// Replaces a tabular data spec with a ResourceDataSpec built from its own JSON, but only
        /// when the data source item's render mode parameter equals "Report". Other specs and items
        /// without that parameter are left as they are.
        /// </summary>
        static void MigrateReportingServices(Widget widget)
        {
            var dataSpec = widget.DataSpec;
            if (dataSpec is TabularDataSpec)
            {
                var dataSourceItem = dataSpec.DataSourceItem;
                if (dataSourceItem == null) return;
                var renderMode = dataSourceItem.Parameters.GetObjectValue(EngineConstants.RenderModePropertyName);
                if (renderMode != null && renderMode.Equals("Report"))
                {
                    var resourceDataSpec = new ResourceDataSpec(dataSpec.ToJson());
                    widget.DataSpec = resourceDataSpec;
                }
            }
        }

        /// <summary>
        /// Hands the XMLA element of each dimension column to MigrateDrillDownElements. Measure and
        /// tabular columns, and dimension columns without an XMLA element, are skipped.
        /// </summary>
        static void MigrateVisualizationDrillDownElements(VisualizationDataSpec spec)
        {
            var columns = spec.GetAllColumns();
            for (int i=0, length = columns.Count; i<length; i++)
            {
                BaseColumnSpec column = (BaseColumnSpec)columns[i];
                if (column is DimensionColumnSpec)
                {
                    var dimCol = (DimensionColumnSpec)column;
                    if (dimCol.XmlaElement != null)
                    {
                        MigrateDrillDownElements(dimCol.XmlaElement);
                    }
                }
            }
        }

        /// <summary>
        /// An unwrapped AdHocFields value of 0 or 1 means no ad hoc hierarchy, so it yields 0.
        /// Larger values are capped at the row count. For example, AdHocFields 4 with 3 rows gives
        /// 3, and AdHocFields 1 gives 0.
        /// </summary>
        public static int GetAdhocFieldCount(SummarizationSpec spec)
        {
            var adhocFieldCount = NativeDataLayerUtility.UnwrapInt(spec.AdHocFields, 0);
            if (adhocFieldCount <= 1)
            {
                return 0;
            }
            return Math.Min(spec.Rows.Count, adhocFieldCount);
        }

        /// <summary>
        /// Takes one of two paths. If the widget has a visualization spec, that spec is migrated.
        /// Otherwise the tabular summarization spec is migrated. Each path returns early unless the
        /// first row is a date field that has not yet been expanded into a hierarchy.
        /// </summary>
        static void MigrateDateHierarchyIfNeeded(Widget widget)
        {
            var vizSpec = widget.VisualizationDataSpec;
            if (vizSpec != null)
            {
                if (!(vizSpec is HierarchyVisualizationDataSpec)) return;
                var hvs = (HierarchyVisualizationDataSpec)vizSpec;

                // FormatVersion 1 is written after migration, so this check stops the hierarchy
                // from being expanded twice.
                if (hvs.FormatVersion > 0) return;
                var rows = hvs.Rows;
                var adhocFields = NativeDataLayerUtility.UnwrapInt(hvs.AdHocFields, 0);
                if (rows == null || rows.Count == 0) return;
                var firstRow = rows[0];
                if (!(firstRow.SummarizationField is SummarizationDateField)) return;
                if (!(widget.DataSpec is TabularDataSpec)) return;
                var dateSf = (SummarizationDateField)firstRow.SummarizationField;
                var dateField = GetField(GetActiveFields((TabularDataSpec)widget.DataSpec), dateSf.FieldName);
                if (dateField == null) return;
                // An AdHocFields value above 1 means the levels already exist. A level that is
                // already the last one has nothing below it. Quarter and Semester are left out
                // because the migration step maps them to themselves, so the expansion loops could
                // never reach their end.
                if (adhocFields > 1 || IsLastDateAggregation(dateField.FieldType, dateSf.DateAggregationType) ||
                    dateSf.DateAggregationType == DashboardDateAggregationType.Quarter || dateSf.DateAggregationType == DashboardDateAggregationType.Semester)
                {
                    return;
                }
                MigrateDateHierarchy(hvs, dateField);
                hvs.FormatVersion = 1;
            }
            else
            {
                var dataSpec = widget.DataSpec;
                if (!(dataSpec is TabularDataSpec)) return;

                var specAll = (TabularDataSpec)dataSpec;
                var specAgg = specAll.SummarizationSpec;

                var rows = specAgg?.Rows;
                if (rows == null || rows.Count == 0) return;
                var firstRow = rows[0];
                // Unlike the visualization path, this path needs a user ad hoc action (drill-down
                // or expanded items) before it expands the hierarchy.
                if (!(firstRow is SummarizationDateField)) return;
                var adhocFields = GetAdhocFieldCount(specAgg);
                if (adhocFields >= 2) return;
                if (!HasAdhocOperation(specAgg)) return;

                MigrateSummarizationSpecDateHierarchy(specAll);
            }
        }

        /// <summary>
        /// Looks only at the first row's drill-down elements and expanded items, plus the
        /// spec-level ad hoc expanded elements. Any one of them that is non-empty counts. Later
        /// rows are not checked.
        /// </summary>
        public static bool HasAdhocOperation(SummarizationSpec spec)
        {
            if (spec.Rows.Count == 0) return false;
            var row0 = spec.Rows[0];
            if (row0.DrillDownElements != null && row0.DrillDownElements.Count > 0) return true;
            if (row0.ExpandedItems != null && row0.ExpandedItems.Count > 0) return true;
            if (spec.AdHocExpandedElements != null && spec.AdHocExpandedElements.Count > 0) return true;
            return false;
        }

        /// <summary>
        /// Rebuilds Rows so that the first date row is followed by a copy at each finer level.
        /// AdHocFields is set to the number of date levels, and the original remaining rows follow
        /// them. For example, a DateTime field at Year gives Year, Month, Day, Hour and Minute, so
        /// AdHocFields is 5. A Date field at Month gives Month and Day (2). A Time field at Hour
        /// gives Hour and Minute (2). The caller must ensure Rows[0] is a SummarizationDateField,
        /// or the cast throws.
        /// </summary>
        public static void MigrateSummarizationSpecDateHierarchy(TabularDataSpec dataSpec)
        {
            var spec = dataSpec.SummarizationSpec;
            var firstRow = (SummarizationDateField)spec.Rows[0];
            var dateField = GetField(GetActiveFields(dataSpec), firstRow.FieldName);
            if (dateField == null) return;
            if (firstRow.DateAggregationType == DashboardDateAggregationType.Quarter || firstRow.DateAggregationType == DashboardDateAggregationType.Semester) return;

            var rows = new List<SummarizationDimensionField>();
            rows.Add(firstRow);
            var currentAgg = firstRow.DateAggregationType;
            var type = dateField.FieldType;

            if (type != DashboardDataType.Time)
            {
                // Only Year and Month step down to Day here. Quarter, Semester, Hour or Minute map
                // to themselves, so they skip this loop.
                if (currentAgg == DashboardDateAggregationType.Year || currentAgg == DashboardDateAggregationType.Month)
                {
                    while (currentAgg != DashboardDateAggregationType.Day)
                    {
                        currentAgg = GetNextMigrationDateAggregation(type, currentAgg);
                        rows.Add(GetDateSummarizationRowCopy(firstRow, currentAgg));
                    }
                }
            }

            // Date fields end at Day, so only DateTime and Time fields continue on to Minute.
            // Non-Time fields that started at Day or Hour pick up here without the first block.
            if (type != DashboardDataType.Date)
            {
                while (currentAgg != DashboardDateAggregationType.Minute)
                {
                    currentAgg = GetNextMigrationDateAggregation(type, currentAgg);
                    rows.Add(GetDateSummarizationRowCopy(firstRow, currentAgg));
                }
            }

            // This is counted before the other original rows are appended, so it covers only the
            // generated date levels.
            spec.AdHocFields = NativeDataLayerUtility.WrapInt(rows.Count);
            var rowCount = spec.Rows.Count;
            for (var i = 1; i < rowCount; i++) {
                rows.Add(spec.Rows[i]);
            }
            spec.Rows = rows;
        }

        /// <summary>
        /// Does the same expansion as MigrateSummarizationSpecDateHierarchy, but on visualization
        /// dimension columns. It does not check Quarter or Semester itself, so it relies on
        /// MigrateDateHierarchyIfNeeded having excluded them. Otherwise the Minute loop would never
        /// end.
        /// </summary>
        static void MigrateDateHierarchy(HierarchyVisualizationDataSpec hvs, Field dateField)
        {
            var firstRow = hvs.Rows[0];
            var rows = new List<DimensionColumnSpec>();
            rows.Add(firstRow);
            var currentAgg = firstRow.DateAggregation;
            var type = dateField.FieldType;

            if (type != DashboardDataType.Time)
            {
                if (currentAgg == DashboardDateAggregationType.Year || currentAgg == DashboardDateAggregationType.Month)
                {
                    while (currentAgg != DashboardDateAggregationType.Day)
                    {
                        currentAgg = GetNextMigrationDateAggregation(type, currentAgg);
                        rows.Add(GetDateDimensionColumnCopy(firstRow, currentAgg));
                    }
                }
            }
            if (type != DashboardDataType.Date)
            {
                while (currentAgg != DashboardDateAggregationType.Minute)
                {
                    currentAgg = GetNextMigrationDateAggregation(type, currentAgg);
                    rows.Add(GetDateDimensionColumnCopy(firstRow, currentAgg));
                }
            }
            hvs.AdHocFields = NativeDataLayerUtility.WrapInt(rows.Count);
            var rowCount = hvs.Rows.Count;
            for (var i = 1; i < rowCount; i++) {
                rows.Add(hvs.Rows[i]);
            }
            hvs.Rows = rows;
        }

        /// <summary>
        /// The copy takes the requested level and has DateFormatting cleared, so it does not keep
        /// the source row's date format.
        /// </summary>
        static SummarizationDateField GetDateSummarizationRowCopy(SummarizationDateField dateSf, DashboardDateAggregationType agg)
        {
            return new SummarizationDateField(dateSf) { DateAggregationType = agg, DateFormatting = null };
        }

        /// <summary>
        /// Copies the column and gives it a level-specific date field. Drill-down elements are
        /// cleared, so each generated level starts with none.
        /// </summary>
        static DimensionColumnSpec GetDateDimensionColumnCopy(DimensionColumnSpec dateDimensionColumn, DashboardDateAggregationType agg)
        {
            var dateSf = (SummarizationDateField)dateDimensionColumn.SummarizationField;
            var copy = new DimensionColumnSpec(dateDimensionColumn);
            copy.SummarizationField = GetDateSummarizationRowCopy(dateSf, agg);
            copy.SummarizationField.DrillDownElements = null;
            return copy;
        }

        /// <summary>
        /// This stepping is used only for migration, and it skips Quarter: Year goes to Month,
        /// Month to Day, Day to Hour (or stays at Day for Date fields), and Hour to Minute. Minute,
        /// Quarter and Semester, like any other value, map to themselves.
        /// </summary>
        public static DashboardDateAggregationType GetNextMigrationDateAggregation(DashboardDataType type, DashboardDateAggregationType agg)
        {
            switch (agg)
            {
                case DashboardDateAggregationType.Year:
                    return DashboardDateAggregationType.Month;
                case DashboardDateAggregationType.Month:
                    return DashboardDateAggregationType.Day;
                case DashboardDateAggregationType.Day:
                    return type == DashboardDataType.Date ? agg : DashboardDateAggregationType.Hour;
                case DashboardDateAggregationType.Hour:
                    return DashboardDateAggregationType.Minute;
            }
            return agg;
        }


        /// <summary>
        /// If the first map color measure has no resolved tabular field, the whole MapColor list is
        /// replaced with an empty one.
        /// </summary>
        static void FixScatterMapVisualizationDataSpec(VisualizationDataSpec spec)
        {
            if (!(spec is ScatterMapVisualizationDataSpec)) return;
            var scatterMapViz = (ScatterMapVisualizationDataSpec) spec;
            if (scatterMapViz.MapColor != null && scatterMapViz.MapColor.Count > 0 && scatterMapViz.MapColor[0].TabularField == null)
            {
                scatterMapViz.MapColor = new List<MeasureColumnSpec>();
            }
        }
        /// <summary>
        /// Resolves each column's field object by name against the data spec's active fields.
        /// Tabular columns are always reassigned. Measure and dimension columns are reassigned only
        /// when they have a summarization field with a name; otherwise their TabularField is left
        /// unchanged. Non-tabular data specs are ignored.
        /// </summary>
        static void SetTabularFields(VisualizationDataSpec vizSpec, VisualizationSettings vizSettings, DataSpec dataSpec)
        {
            if (!(dataSpec is TabularDataSpec)) return;
            var fields = GetActiveFields((TabularDataSpec)dataSpec);
            var allCols = vizSpec.GetAllColumns();
            for (int i=0, length = allCols.Count; i<length; i++)
            {
                BaseColumnSpec column = (BaseColumnSpec)allCols[i];
                if (column is TabularColumnSpec)
                {
                    var tabularCol = (TabularColumnSpec)column;
                    var tabularFieldName = tabularCol.FieldName;
                    tabularCol.TabularField = GetField(fields, tabularFieldName);
                }
                else if (column is MeasureColumnSpec)
                {
                    var measureCol = (MeasureColumnSpec)column;
                    if (measureCol.SummarizationField != null && measureCol.SummarizationField.FieldName != null)
                    {
                        measureCol.TabularField = GetField(fields, measureCol.SummarizationField.FieldName);
                    }
                }
                else if (column is DimensionColumnSpec)
                {
                    var dimCol = (DimensionColumnSpec)column;
                    if (dimCol.SummarizationField != null && dimCol.SummarizationField.FieldName != null)
                    {
                        dimCol.TabularField = GetField(fields, dimCol.SummarizationField.FieldName);
                    }
                }
            }
        }

        /// <summary>
        /// A summarization counts as present if any of its rows, columns or values holds at least
        /// one entry. A null spec gives false.
        /// </summary>
        public static bool IsSummarized(SummarizationSpec summarization)
        {
            if (summarization == null)
            {
                return false;
            }
            return !IsEmptySummarizationFieldsArray(summarization.Rows) ||
                   !IsEmptySummarizationFieldsArray(summarization.Columns) ||
                   !IsEmptySummarizationValuesArray(summarization.Values);
        }

        public static bool IsEmptySummarizationFieldsArray(List<SummarizationDimensionField> list)
        {
            return list == null || list.Count == 0;
        }

        public static bool IsEmptySummarizationValuesArray(List<SummarizationValueField> list)
        {
            return list == null || list.Count == 0;
        }

        /// <summary>
        /// Both format lookups defer to the application-wide FormattingDefaultSettings instance.
        /// </summary>
        public static FormattingSpec GetDefaultFormattingSpec(DashboardDataType type)
        {
            return FormattingDefaultSettings.AppInstance().GetDefaultFormattingSpec(type);
        }

        public static string GetDefaultDateFormatForType(DashboardDataType type)
        {
            return FormattingDefaultSettings.AppInstance().GetDefaultDateFormat(type);
        }

        /// <summary>
        /// Works on Fields only, never TransposedFields. It drops Filter objects that FilterUtility
        /// reports as not actually filtering the field.
        /// </summary>
        public static void RemoveEmptyFilters(DataSpec dataSpec)
        {
            if (dataSpec is TabularDataSpec)
            {
                var tabularData = (TabularDataSpec)dataSpec;
                var fields = tabularData.Fields;

                var fieldsCount = fields.Count;

                for (var i = 0; i < fieldsCount; i++)
                {
                    var fieldFilter = fields[i];

                    if (fieldFilter.Filter != null)
                    {
                        if (!FilterUtility.FieldIsFiltered(fieldFilter))
                        {
                            fieldFilter.Filter = null;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Builds filter-section columns for the filters that are not shown as quick filters. For
        /// tabular specs, this uses the transposed field list when IsTransposed is set. With
        /// nullFilters true, any field with a non-null Filter is included even if it does not
        /// filter anything. For XMLA specs, it collects the data filters not present in Filters.
        /// Any other spec type yields an empty list.
        /// </summary>
        public static CPList GetFieldFilters(DataSpec dataSpec, bool nullFilters)
        {
            CPList retval = new CPList();
            if (dataSpec is TabularDataSpec)
            {
                var tabularData = (TabularDataSpec)dataSpec;
                var fields = tabularData.IsTransposed ? tabularData.TransposedFields : tabularData.Fields;
                var filters = tabularData.QuickFilters;

                var fieldsCount = fields.Count;
                var filtersCount = filters?.Count ?? 0;

                for (var i = 0; i < fieldsCount; i++)
                {
                    var field = fields[i];
                    if ((nullFilters && field.Filter != null) || FilterUtility.FieldIsFiltered(field))
                    {
                        var isQuickFilter = false;
                        for (var j = 0; j < filtersCount; j++)
                        {
                            var quickFilter = filters[j];
                            // Matching is by exact field name. Quick filters with a null name
                            // never match.
                            if (quickFilter.FieldName != null && quickFilter.FieldName == field.FieldName)
                            {
                                isQuickFilter = true;
                                break;
                            }
                        }

                        if (!isQuickFilter)
                        {
                            retval.Add(new TabularColumnSpec(VisualizationDataSpec.FiltersSection, field));
                        }
                    }
                }

            }
            else if (dataSpec is XmlaDataSpec)
            {
                var dataXmla = (XmlaDataSpec)dataSpec;
                AddXmlaElements(retval, dataXmla.DataFilters, dataXmla.Filters);
            }
            return retval;
        }

        /** Returns whether the tree map is a date based tree map */
        public static bool IsDateBasedTreeMap(TreeMapVisualizationDataSpec treeMap)
        {
            var labels = treeMap.Labels;
            if (labels.Count == 0) return false;
            var sf = labels[0].SummarizationField;
            return sf != null && sf is SummarizationDateField;
        }

        /// <summary>
        /// Applies the single step count times. A count of 0 or less returns agg unchanged, and
        /// overshooting stops at the last level. For example, DateTime at Year with count 3 goes to
        /// Quarter, Month and then Day.
        /// </summary>
        public static DashboardDateAggregationType GetNextDateAggregation(DashboardDataType type, DashboardDateAggregationType agg, int count)
        {
            var retval = agg;
            for (int i = 0; i < count; i++)
            {
                retval = GetNextDateAggregation(type, retval);
            }
            return retval;
        }

        /// <summary>
        /// This is the standard drill order, which includes Quarter. Semester drills into Quarter.
        /// Day stays at Day for Date fields. Minute and any unmatched value map to themselves.
        /// </summary>
        public static DashboardDateAggregationType GetNextDateAggregation(DashboardDataType type, DashboardDateAggregationType agg)
        {
            switch (agg)
            {
                case DashboardDateAggregationType.Year:
                    return DashboardDateAggregationType.Quarter;
                case DashboardDateAggregationType.Semester:
                    return DashboardDateAggregationType.Quarter;
                case DashboardDateAggregationType.Quarter:
                    return DashboardDateAggregationType.Month;
                case DashboardDateAggregationType.Month:
                    return DashboardDateAggregationType.Day;
                case DashboardDateAggregationType.Day:
                    return type == DashboardDataType.Date ? agg : DashboardDateAggregationType.Hour;
                case DashboardDateAggregationType.Hour:
                    return DashboardDateAggregationType.Minute;
            }
            return agg;
        }

        /// <summary>
        /// The first level for the type returns itself. Quarter and Semester both go up to Year,
        /// and Month goes to Quarter, never to Semester. Year on a Time field, and any unmatched
        /// value, also return themselves.
        /// </summary>
        public static DashboardDateAggregationType GetPreviousDateAggregation(DashboardDataType type, DashboardDateAggregationType agg)
        {
            if (DashboardModelUtils.GetFirstDateAggregation(type) == agg)
            {
                return agg;
            }
            switch (agg)
            {
                case DashboardDateAggregationType.Semester:
                case DashboardDateAggregationType.Quarter:
                    return DashboardDateAggregationType.Year;
                case DashboardDateAggregationType.Month:
                    return DashboardDateAggregationType.Quarter;
                case DashboardDateAggregationType.Day:
                    return DashboardDateAggregationType.Month;
                case DashboardDateAggregationType.Hour:
                    return DashboardDateAggregationType.Day;
                case DashboardDateAggregationType.Minute:
                    return DashboardDateAggregationType.Hour;
            }
            return agg;
        }

        /// <summary>
        /// Counts the steps from the type's first level. For example, a DateTime field at Day gives
        /// 3 (Year, Quarter, Month, Day). The loop ends only when agg is reached, so agg must lie
        /// on the standard chain for the type. Semester, for instance, is never reached by
        /// stepping.
        /// </summary>
        public static int GetLevelInStandardDateHierarchy(DashboardDataType type, DashboardDateAggregationType agg)
        {
            int length = 0;
            var first = DashboardModelUtils.GetFirstDateAggregation(type);
            var current = first;
            while (current != agg)
            {
                length++;
                current = DashboardModelUtils.GetNextDateAggregation(type, current);
            }
            return length;
        }

        public static bool IsLastDateAggregation(DashboardDataType type, DashboardDateAggregationType agg)
        {
            return type == DashboardDataType.Date ? agg == DashboardDateAggregationType.Day : agg == DashboardDateAggregationType.Minute;
        }

        public static DashboardDateAggregationType GetFirstDateAggregation(DashboardDataType type)
        {
            return type != DashboardDataType.Time ?
                DashboardDateAggregationType.Year : DashboardDateAggregationType.Hour;
        }

        public static DashboardDateAggregationType GetLastDateAggregation(DashboardDataType type)
        {
            return type == DashboardDataType.Date ?
                DashboardDateAggregationType.Day : DashboardDateAggregationType.Minute;
        }

        /// <summary>
        /// Walks down from lowerThan, not counting lowerThan itself, until the type's last level.
        /// It is true only if agg appears strictly below it. For example, a DateTime field with
        /// lowerThan Quarter and agg Day steps through Month and Day, so the result is true. When
        /// agg equals lowerThan, the result is false.
        /// </summary>
        public static bool IsLowerDateAggregation(DashboardDataType type, DashboardDateAggregationType agg,
            DashboardDateAggregationType lowerThan)
        {
            while (!IsLastDateAggregation(type, lowerThan))
            {
                lowerThan = DashboardModelUtils.GetNextDateAggregation(type, lowerThan);
                if (lowerThan == agg)
                {
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// The XMLA element takes precedence. When it is present, the summarization field is not
        /// consulted.
        /// </summary>
        public static bool IsDrilledDown(DimensionColumnSpec colSpec)
        {
            if (colSpec.XmlaElement != null)
            {
                XmlaDimensionElement xmlaEl = colSpec.XmlaElement;
                return xmlaEl.DrillDownMembers != null && xmlaEl.DrillDownMembers.Count > 0;
            }
            else if (colSpec.SummarizationField != null)
            {
                SummarizationDimensionField summarizationEl = colSpec.SummarizationField;
                return summarizationEl.DrillDownElements != null && summarizationEl.DrillDownElements.Count > 0;
            }
            return false;
        }

        /// <summary>
        /// Null elements add nothing. Each element is added as a filter column unless
        /// exceptElements holds one with the same unique name.
        /// </summary>
        private static void AddXmlaElements(CPList result, List<XmlaDimensionElement> elements, List<XmlaDimensionElement> exceptElements)
        {
            var elementsCount = elements?.Count ?? 0;
            for (var i = 0; i < elementsCount; i++)
            {
                var item = elements[i];
                if (GetXmlaElement(exceptElements, item.UniqueName) == null)
                {
                    result.Add(new DimensionColumnSpec(VisualizationDataSpec.FiltersSection, item));
                }
            }
        }
    }
}
