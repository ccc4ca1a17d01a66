/*
 * Static helpers that read and change dashboard data-spec models for the field editor and for
 * visualizations. They list and sort fields, merge filters, count visible values, track hierarchy
 * drill-down and expansion, swap post transformations, and build a new visualization data spec
 * when settings change. Most methods branch first on the spec type: tabular or XMLA data specs,
 * and, for hierarchy visualization specs, on IsTabular. Drill state lives on the model itself:
 * DrillDownElements and ExpandedItems on tabular summarization fields, and DrillDownMembers and
 * ExpandedItems on XMLA dimension elements. DrillDown, DrillUp, UpdateExpansion and
 * RemoveDrillDowns change what CanDrillDown, CanDrillUp and GetDrillLabelParts later read. The
 * transformation helpers work on a clone of the widget and return it, and the class itself
 * declares no fields.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
    public class DataSpevelviDex
    {
        /// <summary>
        /// Builds the list of fields an editor section can offer. Tabular specs ignore si and
        /// schema and return the wrapped fields from GetTabularFields. For XMLA, schema entries are
        /// filtered by si.NumericAggregationAllowed: when it is true only measure wrappers are
        /// kept, and when false only dimension wrappers, in schema order. Entries of any other kind
        /// are dropped. Any other spec type yields an empty list, never null.
        /// </summary>
        public static CPList GetFields(DataSpec ds, VisualizationEditorSectionInfo si, CPList schema)
        {
            CPList toReturn = null;

            if (ds is TabularDataSpec)
            {
                toReturn = GetTabularFields(ds);
            }
            else if (ds is XmlaDataSpec)
            {
                toReturn = new CPList();
                // schema must be non-null on this path because its count is read before the loop.
                // Example: two dimensions and one measure with NumericAggregationAllowed false
                // return just the two dimensions.
                int schemaCount = schema.Count;

                for (int i = 0; i < schemaCount; i++)
                {
                    object fieldOrMeasure = schema[i];
                    if (fieldOrMeasure is RPEditorXMLADimensionFieldWrapper && !si.NumericAggregationAllowed)
                    {
                        toReturn.Add(fieldOrMeasure);
                    }
                    else if (fieldOrMeasure is RPEditorXMLAMeasureFieldWrapper && si.NumericAggregationAllowed)
                    {
                        toReturn.Add(fieldOrMeasure);
                    }
                }
            }
            else
            {
                toReturn = new CPList();
            }

            return toReturn;
        }

        /// <summary>
        /// Merges editor filters with the filters already saved on the widget. When editorFilters
        /// is null or the spec is not tabular, the widget list is returned as is, and it may itself
        /// be null. Otherwise the result follows the order of editorFilters. For each identifier,
        /// the matching widget filter is reused; failing that, a new TabularColumnSpec is built
        /// from the active field of that name; failing that, the entry is skipped. Widget filters
        /// whose identifiers are absent from editorFilters do not appear in the result.
        /// </summary>
        public static CPList GetFilteredFields(CPList editorFilters, CPList widgetFilters, DataSpec dataSpec)
        {
            if (editorFilters == null || !(dataSpec is TabularDataSpec))
            {
                return widgetFilters;
            }

            List<Field> fields = DashboardModelUtils.GetActiveFields((TabularDataSpec)dataSpec);

            int editorDataColumnCount = editorFilters.Count;
            // A null widget list counts as empty, so every editor filter falls through to the
            // active-field lookup below.
            int widgetFiltersCount = widgetFilters == null ? 0 : widgetFilters.Count;
            CPList mergedFilters = new CPList();

            for (int i = 0; i < editorDataColumnCount; i++)
            {
                BaseColumnSpec baseColumnSpec = (BaseColumnSpec)editorFilters[i];
                string baseIdentifier = baseColumnSpec.Identifier;

                TabularColumnSpec widgetFilter = null;
                /**find the widget filter that corresponds to the current editor filter*/
                for (int j = 0; j < widgetFiltersCount; j++)
                {
                    // Every widget filter is cast to TabularColumnSpec. The first one with the
                    // same identifier wins, so later duplicates are never reached.
                    TabularColumnSpec currentWidgetFilter = (TabularColumnSpec)widgetFilters[j];
                    if (currentWidgetFilter.Identifier == baseIdentifier)
                    {
                        widgetFilter = currentWidgetFilter;
                        break;
                    }
                }
                /**if not found, use the current fileld in the dataspec as a filter*/
                if (widgetFilter == null)
                {
                    // The new filter takes the editor column's Location together with the active
                    // field found by identifier. An identifier with no active field leaves
                    // widgetFilter null, and the entry is dropped.
                    Field field = DashboardModelUtils.GetField(fields, baseIdentifier);
                    if (field != null)
                    {
                        widgetFilter = new TabularColumnSpec(baseColumnSpec.Location, field);
                    }
                }
                if (widgetFilter != null)
                {
                    mergedFilters.Add(widgetFilter);
                }
            }
            return mergedFilters;
        }

        /// <summary>
        /// Wraps each field of a tabular spec for the editor, reading TransposedFields instead of
        /// Fields when the spec is transposed. It then reorders the list in place according to
        /// FieldListSorting, and any other sorting value keeps the source order. Non-tabular specs
        /// give an empty list.
        /// </summary>
        public static CPList GetTabularFields(DataSpec ds)
        {
            CPList toReturn = new CPList();

            if (ds is TabularDataSpec)
            {
                TabularDataSpec tabularDS = (TabularDataSpec)ds;

                if (tabularDS.IsTransposed)
                {
                    // The loop header stores the count in i and walks j from zero, so i is the
                    // bound and j the index.
                    for (int i = tabularDS.TransposedFields.Count, j = 0; j < i; j++)
                    {
                        toReturn.Add(new RPEditorTabularFieldWrapper(tabularDS.TransposedFields[j]));
                    }
                }
                else
                {
                    for (int i = tabularDS.Fields.Count, j = 0; j < i; j++)
                    {
                        toReturn.Add(new RPEditorTabularFieldWrapper(tabularDS.Fields[j]));
                    }
                }

                if (tabularDS.FieldListSorting == DashboardSortingType.SortAscending)
                {
                    DataSpevelviDex.SortTabularFields(toReturn, false);
                }
                else if (tabularDS.FieldListSorting == DashboardSortingType.SortDescending)
                {
                    DataSpevelviDex.SortTabularFields(toReturn, true);
                }
            }

            return toReturn;
        }

        /// <summary>
        /// Sorts the wrapped fields by Label in place with a bubble sort: one full sweep per
        /// element. Each ascending sweep carries the largest remaining label toward the end, and
        /// each descending sweep carries the smallest. n sweeps over n items always finish the
        /// sort, at O(n²) comparisons. Label order is whatever NativeStringUtility.Compare returns.
        /// </summary>
        public static void SortTabularFields(CPList fields, bool isDescending)
        {
            int fieldCount = fields.Count;
            for (int i = 0; i < fieldCount; i++)
            {
                DataSpevelviDex.SweepThroughTabularFields(fields, isDescending);
            }
        }

        /// <summary>
        /// Makes one front-to-back pass of adjacent compare-and-swap. Example, ascending, with
        /// labels C, A, B: A before C swaps to give A, C, B; then B before C swaps to give A, B, C.
        /// Equal labels never swap, so they keep their relative order. Every element must be an
        /// RPEditorTabularFieldWrapper or the cast throws.
        /// </summary>
        public static void SweepThroughTabularFields(CPList fields, bool isDescending)
        {
            int fieldCount = fields.Count;
            int previousIndex = 0;
            for (int currentIndex = 1; currentIndex < fieldCount; currentIndex++)
            {
                RPEditorTabularFieldWrapper tabFieldWrapperInfo1 = (RPEditorTabularFieldWrapper)fields[previousIndex];
                RPEditorTabularFieldWrapper tabularFieldWrapperInfo2 = (RPEditorTabularFieldWrapper)fields[currentIndex];
                // Both elements are re-read from the list on every step because the previous swap
                // may have moved a different element into previousIndex.
                if (!isDescending && (NativeStringUtility.Compare(tabularFieldWrapperInfo2.Label, tabFieldWrapperInfo1.Label) < 0))
                {
                    fields[previousIndex] = tabularFieldWrapperInfo2;
                    fields[currentIndex] = tabFieldWrapperInfo1;
                }
                if (isDescending && (NativeStringUtility.Compare(tabularFieldWrapperInfo2.Label, tabFieldWrapperInfo1.Label) > 0))
                {
                    fields[previousIndex] = tabularFieldWrapperInfo2;
                    fields[currentIndex] = tabFieldWrapperInfo1;
                }
                previousIndex++;
            }
        }

        /// <summary>
        /// Returns the first measure whose IsHidden is false, in list order. A null list, an empty
        /// list, or a list where every measure is hidden gives null.
        /// </summary>
        public static MeasureColumnSpec GetFirstVisibleMeasure(List<MeasureColumnSpec> measures)
        {
            if (measures == null)
            {
                return null;
            }

            int measureCount = measures.Count;
            for (int i = 0; i < measureCount; i++)
            {
                MeasureColumnSpec msc = measures[i];
                if (!msc.IsHidden)
                {
                    return msc;
                }
            }

            return null;
        }

        /// <summary>
        /// True only for a treemap spec with more than one row dimension. Zero or one row, or any
        /// other spec type, gives false.
        /// </summary>
        public static bool HasTreemapDetails(VisualizationDataSpec vizDataSpec)
        {
            if ((vizDataSpec is TreeMapVisualizationDataSpec &&
                ((HierarchyVisualizationDataSpec)(TreeMapVisualizationDataSpec)vizDataSpec).Rows.Count > 1))
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// Counts the dimension columns a hierarchy spec shows; non-hierarchy specs give 0. XMLA
        /// hierarchies give the row count, with a floor of 1. Tabular ones fold ad hoc levels into
        /// a single column: when AdHocFields is set, that many rows are replaced by one. Example: 4
        /// rows and 3 ad hoc levels give 4 - 3 + 1 = 2. With AdHocFields unset the answer is the
        /// plain row count.
        /// </summary>
        public static int NumberOfDimensionColumns(VisualizationDataSpec vizDataSpec)
        {
            if (vizDataSpec is HierarchyVisualizationDataSpec)
            {
                HierarchyVisualizationDataSpec hierarchyDS = (HierarchyVisualizationDataSpec)vizDataSpec;

                if (hierarchyDS.IsTabular)
                {
                    int adHocBaseLevels = NativeDataLayerUtility.IsNullInt(hierarchyDS.AdHocFields) ? 0 :
                        GetNumberOfHierarchyLevels(hierarchyDS);
                    // Caps the level count at the row count so that Rows.Count - adHocBaseLevels +
                    // 1 is never below 1.
                    adHocBaseLevels = (adHocBaseLevels > hierarchyDS.Rows.Count) ? hierarchyDS.Rows.Count : adHocBaseLevels;

                    if (adHocBaseLevels > 0)
                    {
                        return hierarchyDS.Rows.Count - adHocBaseLevels + 1;
                    }
                    return hierarchyDS.Rows.Count;
                }
                else
                {
                    if (hierarchyDS.Rows.Count >= 1)
                    {
                        return hierarchyDS.Rows.Count;
                    }
                    else
                        return 1;
                }
            }
            return 0;
        }

        /// <summary>
        /// Counts the values not marked hidden: summarization values for tabular specs, measures
        /// for XMLA specs. A tabular spec without a SummarizationSpec, or any other spec type,
        /// gives 0.
        /// </summary>
        public static int NumberOfValues(DataSpec ds)
        {
            if (ds is TabularDataSpec)
            {
                SummarizationSpec spec = ((TabularDataSpec)ds).SummarizationSpec;
                if (spec != null)
                {
                    return DataSpevelviDex.VisibileValuesInSummarizationSpec(spec).Count;
                }
            }
            else if (ds is XmlaDataSpec)
            {
                return DataSpevelviDex.VisibleValuesInXmlaSpec((XmlaDataSpec)ds).Count;
            }

            return 0;
        }

        /// <summary>
        /// Looks up the field by exact, case-sensitive name in Fields, never in TransposedFields,
        /// and returns its type. A name that matches nothing falls back to Text instead of
        /// signalling failure.
        /// </summary>
        public static DashboardDataType GetDataTypeForField(TabularDataSpec tabularSpec, string fieldName)
        {
            int fieldCount = tabularSpec.Fields.Count;
            for (int i = 0; i < fieldCount; i++)
            {
                Field field = tabularSpec.Fields[i];
                if (field.FieldName.Equals(fieldName))
                {
                    return field.FieldType;
                }
            }

            return DashboardDataType.Text;
        }

        /// <summary>
        /// Returns a value's position among the visible values only, so hidden values do not count.
        /// Example: values A (hidden), B and C with fieldName C give 1, not 2. Tabular specs match
        /// SummarizationValueField.FieldName and XMLA specs match the measure's UniqueName. -1
        /// means no match, no summarization spec, or another spec type.
        /// </summary>
        public static int GetIndexForValueField(DataSpec ds, string fieldName)
        {
            if (ds is TabularDataSpec)
            {
                SummarizationSpec spec = ((TabularDataSpec)ds).SummarizationSpec;
                if (spec != null)
                {
                    CPList visibleValues = DataSpevelviDex.VisibileValuesInSummarizationSpec(spec);
                    for (int i = 0; i < visibleValues.Count; i++)
                    {
                        if (((SummarizationValueField)visibleValues[i]).FieldName.Equals(fieldName))
                        {
                            return i;
                        }
                    }
                }
            }
            else if (ds is XmlaDataSpec)
            {
                CPList visibleValues = DataSpevelviDex.VisibleValuesInXmlaSpec((XmlaDataSpec)ds);
                for (int i = 0; i < visibleValues.Count; i++)
                {
                    if (((XmlaMeasure)visibleValues[i]).UniqueName.Equals(fieldName))
                    {
                        return i;
                    }
                }
            }

            return -1;
        }

        /// <summary>
        /// Maps a table alias to the title of the data source item behind that additional table. It
        /// gives null when the spec is not tabular or when no table has the alias.
        /// </summary>
        public static String GetAdditionalTableTitle(DataSpec ds, String tableAlias)
        {
            if (ds is TabularDataSpec)
            {
                AdditionalTable table = ((TabularDataSpec)ds).GetAdditionalTableFromAlias(tableAlias);
                if (table != null)
                {
                    return table.DataSpec.DataSourceItem.Title;
                }
                return null;
            }
            return null;
        }

        /// <summary>
        /// Shared by NumberOfValues and GetIndexForValueField, so counting and indexing work on the
        /// same filtered list and order.
        /// </summary>
        private static CPList VisibileValuesInSummarizationSpec(SummarizationSpec spec)
        {
            CPList values = new CPList();
            for (int i = 0; i < spec.Values.Count; i++)
            {
                if (!spec.Values[i].IsHidden)
                {
                    values.Add(spec.Values[i]);
                }
            }

            return values;
        }

        /// <summary>
        /// The XMLA counterpart of the list above: measures in spec order, hidden ones left out.
        /// </summary>
        private static CPList VisibleValuesInXmlaSpec(XmlaDataSpec xmlaSpec)
        {
            CPList values = new CPList();
            for (int i = 0; i < xmlaSpec.Measures.Count; i++)
            {
                if (!xmlaSpec.Measures[i].IsHidden)
                {
                    values.Add(xmlaSpec.Measures[i]);
                }
            }

            return values;
        }

        /// <summary>
        /// Finds how deep a tabular hierarchy has been drilled; non-hierarchy or XMLA specs give 0.
        /// For a date ad hoc first row, the depth is the count of DrillDownElements on that row.
        /// Otherwise it gives -1 when there is at most one hierarchy level. Past that it returns
        /// the index of the first level without drill-down elements, or levels - 1 when every level
        /// is drilled. Example: 3 levels where rows 0 and 1 have elements give 2.
        /// </summary>
        public static int GetAdHocBaseLevel(VisualizationDataSpec vizDataSpec)
        {
            if (
                !(vizDataSpec is HierarchyVisualizationDataSpec) ||
                !((HierarchyVisualizationDataSpec)vizDataSpec).IsTabular
            )
            {
                return 0;
            }
            HierarchyVisualizationDataSpec dataSpec = (HierarchyVisualizationDataSpec)vizDataSpec;
            int levels = DataSpevelviDex.GetNumberOfHierarchyLevels(vizDataSpec);
            if (DataSpevelviDex.IsDateAdHocField(vizDataSpec))
            {
                List<string> drilledELements = dataSpec.Rows[0].SummarizationField.DrillDownElements;
                return (drilledELements == null) ? 0 : drilledELements.Count;
            }
            else
            {
                if (levels <= 1)
                {
                    return -1;
                }
                // levels never exceeds Rows.Count here, because GetNumberOfHierarchyLevels takes
                // the minimum for tabular specs, so Rows[i] stays in range.
                for (int i = 0; i < levels; i++)
                {
                    SummarizationDimensionField field = dataSpec.Rows[i].SummarizationField;
                    if (field.DrillDownElements == null || field.DrillDownElements.Count == 0)
                    {
                        return i;
                    }
                }

                return levels - 1;
            }
        }

        /// <summary>
        /// A cell's level is the base drill depth plus the cell's Indentation. Example: base level
        /// 1 and an indentation of 2 give level 3. When the base is -1, the result is one less than
        /// the indentation.
        /// </summary>
        public static int GetAdHocLevel(VisualizationDataSpec vizDataSpec, HierarchyCell cell)
        {
            return DataSpevelviDex.GetAdHocBaseLevel(vizDataSpec) + cell.Indentation;
        }

        /// <summary>
        /// Overload for callers without a result table; it passes null as the data argument.
        /// </summary>
        public static int GetNumberOfHierarchyLevels(VisualizationDataSpec vizDataSpec)
        {
            return GetNumberOfHierarchyLevels(vizDataSpec, null);
        }

        /// <summary>
        /// Non-hierarchy specs give -1. Tabular specs with AdHocFields set give that value capped
        /// at Rows.Count, and -1 when it is unset. XMLA specs with rows find the first level of the
        /// result's first hierarchy column whose hierarchy name matches the first row's hierarchy,
        /// and count the levels after it. Example: 4 levels with the match at index 1 give 4 - 2 =
        /// 2. No match or no column gives 0, and no rows gives -1.
        /// </summary>
        public static int GetNumberOfHierarchyLevels(VisualizationDataSpec vizDataSpec, IDataTableResult data)
        {
            if (!(vizDataSpec is HierarchyVisualizationDataSpec))
            {
                return -1;
            }
            HierarchyVisualizationDataSpec dataSpec = (HierarchyVisualizationDataSpec)vizDataSpec;
            if (dataSpec.IsTabular)
            {
                if (!NativeDataLayerUtility.IsNullInt(dataSpec.AdHocFields))
                {
                    int adHocFields = NativeDataLayerUtility.UnwrapInt(dataSpec.AdHocFields);
                    // A stored 100 is swapped for the row count, so Min below returns every row.
                    // Example: 3 rows with AdHocFields 100 give 3, and AdHocFields 2 gives 2.
                    if (adHocFields == 100)
                    {
                        adHocFields = dataSpec.Rows.Count;
                    }
                    return System.Math.Min(dataSpec.Rows.Count, adHocFields);
                }
            }
            else
            {
                if (dataSpec.Rows.Count > 0)
                {
                    string hierarchyName = XmlaDimensionElement.GetHierarchyUniqueName(dataSpec.Rows[0].XmlaElement);
                    XmlaHierarchyColumn col = DataTableResultHelper.GetHierarchyColumnAtIndex(data, 0);
                    if (col != null)
                    {
                        for (int i = 0; i < col.Levels.Count; i++)
                        {
                            if (col.Levels[i].HierarchyUniqueName == hierarchyName)
                            {
                                return col.Levels.Count - (i + 1);
                            }
                        }
                    }
                    return 0;
                }
            }
            return -1;
        }

        /// <summary>
        /// Only column 0 of a tabular hierarchy can be ad hoc. It is ad hoc when the first row is a
        /// date ad hoc field, or when AdHocFields is set and there is more than one hierarchy
        /// level. Every other column, XMLA spec or non-hierarchy spec gives false.
        /// </summary>
        public static bool IsAdHocField(VisualizationDataSpec vizDataSpec, int column)
        {
            if (vizDataSpec is HierarchyVisualizationDataSpec)
            {
                HierarchyVisualizationDataSpec dataSpec = (HierarchyVisualizationDataSpec)vizDataSpec;
                if (dataSpec.IsTabular && column == 0)
                {
                    if (DataSpevelviDex.IsDateAdHocField(vizDataSpec))
                    {
                        return true;
                    }
                    else if (!NativeDataLayerUtility.IsNullInt(dataSpec.AdHocFields))
                    {
                        return DataSpevelviDex.GetNumberOfHierarchyLevels(vizDataSpec) > 1 && column == 0;
                    }
                }
            }
            return false;
        }

        /// <summary>
        /// True when the first row of a tabular hierarchy has a SummarizationDateField and a column
        /// type of Date, DateTime or Time. An empty row list, an XMLA spec or another spec type
        /// gives false.
        /// </summary>
        public static bool IsDateAdHocField(VisualizationDataSpec vizDataSpec)
        {
            if (vizDataSpec is HierarchyVisualizationDataSpec)
            {
                HierarchyVisualizationDataSpec hdspec = (HierarchyVisualizationDataSpec)vizDataSpec;
                if (hdspec.IsTabular && hdspec.Rows.Count > 0)
                {
                    DimensionColumnSpec dim = hdspec.Rows[0];
                    if (dim.SummarizationField is SummarizationDateField)
                    {
                        return dim.Type == DashboardDataType.Date || dim.Type == DashboardDataType.DateTime || dim.Type == DashboardDataType.Time;
                    }
                }
            }
            return false;
        }

        /// <summary>
        /// True when the spec is a date ad hoc field and AdHocFields, unwrapped with 0 as its
        /// fallback, is not above 1. An AdHocFields of 2 or more makes it a multi-level date
        /// hierarchy instead.
        /// </summary>
        public static bool IsSingleLevelDateHierarchy(VisualizationDataSpec vizDataSpec)
        {
            if (vizDataSpec is HierarchyVisualizationDataSpec)
            {
                HierarchyVisualizationDataSpec spec = (HierarchyVisualizationDataSpec)vizDataSpec;
                return IsDateAdHocField(spec) &&
                        !(NativeDataLayerUtility.UnwrapInt(spec.AdHocFields, 0) > 1);
            }
            return false;
        }

        /// <summary>
        /// Counts the drill-down elements on the given row's summarization field. A null list or a
        /// non-hierarchy spec gives 0. row must be a valid index into Rows, and that row's
        /// SummarizationField must be non-null.
        /// </summary>
        public static int GetNumberOfDrillDownElements(VisualizationDataSpec vizDataSpec, int row)
        {
            if (vizDataSpec is HierarchyVisualizationDataSpec)
            {
                HierarchyVisualizationDataSpec dataSpec = (HierarchyVisualizationDataSpec)vizDataSpec;
                SummarizationDimensionField summarizationField = dataSpec.Rows[row].SummarizationField;
                if (summarizationField.DrillDownElements != null)
                {
                    return summarizationField.DrillDownElements.Count;
                }
            }
            return 0;
        }

        /// <summary>
        /// Maps a grid column to the tabular row dimension that feeds it. With a date ad hoc first
        /// row, every column maps to Rows[0]. Otherwise column indexes Rows directly. A column at
        /// or past Rows.Count, an XMLA spec or another spec type gives null.
        /// </summary>
        public static SummarizationDimensionField GetSummarizationField(VisualizationDataSpec vizDataSpec, int column)
        {
            if (vizDataSpec is HierarchyVisualizationDataSpec)
            {
                HierarchyVisualizationDataSpec dataSpec = (HierarchyVisualizationDataSpec)vizDataSpec;
                if (dataSpec.IsTabular)
                {
                    if (DataSpevelviDex.IsDateAdHocField(dataSpec))
                    {
                        return dataSpec.Rows[0].SummarizationField;
                    }
                    if (column >= dataSpec.Rows.Count)
                    {
                        return null;
                    }
                    return dataSpec.Rows[column].SummarizationField;
                }
            }
            return null;
        }

        /// <summary>
        /// Uses the same column mapping as GetSummarizationField but returns the row spec itself.
        /// XMLA hierarchies are served too, and there only the column bound applies, since the
        /// Rows[0] collapse needs a tabular date ad hoc spec.
        /// </summary>
        public static DimensionColumnSpec GetDimensionColumnSpec(VisualizationDataSpec vizDataSpec, int column)
        {
            if (vizDataSpec is HierarchyVisualizationDataSpec)
            {
                HierarchyVisualizationDataSpec dataSpec = (HierarchyVisualizationDataSpec)vizDataSpec;
                if (dataSpec.IsTabular && DataSpevelviDex.IsDateAdHocField(dataSpec))
                {
                    return dataSpec.Rows[0];
                }
                if (column >= dataSpec.Rows.Count)
                {
                    return null;
                }
                return dataSpec.Rows[column];
            }
            return null;
        }

        /// <summary>
        /// Resolves the field behind one cell. For a non-date ad hoc column, the row depends on the
        /// cell: GetAdHocLevel turns its indentation into a row index, and an index past the rows
        /// gives null. Example: base 1 and indentation 1 pick Rows[2]. Date ad hoc columns map to
        /// Rows[0]. When no hierarchy cell is found, or the column is not ad hoc, it falls back to
        /// the column-only overload.
        /// </summary>
        public static SummarizationDimensionField GetSummarizationField(VisualizationDataSpec vizDataSpec, IDataTableResult data, int column, int row)
        {
            if (vizDataSpec is HierarchyVisualizationDataSpec)
            {
                HierarchyVisualizationDataSpec dataSpec = (HierarchyVisualizationDataSpec)vizDataSpec;
                if (dataSpec.IsTabular)
                {
                    if (DataSpevelviDex.IsAdHocField(dataSpec, column))
                    {
                        if (DataSpevelviDex.IsDateAdHocField(dataSpec))
                        {
                            return dataSpec.Rows[0].SummarizationField;
                        }
                        else
                        {
                            HierarchyCell cell = DataTableResultHelper.GetHierarchyCell(data, row, column);
                            if (cell != null)
                            {
                                int adHocLevel = DataSpevelviDex.GetAdHocLevel(dataSpec, cell);
                                if (adHocLevel < dataSpec.Rows.Count)
                                {
                                    return dataSpec.Rows[adHocLevel].SummarizationField;
                                }
                                return null;
                            }
                        }
                    }
                    return DataSpevelviDex.GetSummarizationField(dataSpec, column);
                }
            }
            return null;
        }

        /// <summary>
        /// Exact-name lookup like GetDataTypeForField, but it searches TransposedFields when the
        /// spec is transposed and returns the field itself, or null.
        /// </summary>
        public static Field GetActiveField(DataSpec ds, string fieldName)
        {
            if (ds is TabularDataSpec)
            {
                TabularDataSpec tabularSpec = (TabularDataSpec)ds;
                List<Field> fields = tabularSpec.IsTransposed ? tabularSpec.TransposedFields : tabularSpec.Fields;
                int fieldCount = fields.Count;
                for (int i = 0; i < fieldCount; i++)
                {
                    Field field = fields[i];
                    if (field.FieldName.Equals(fieldName))
                    {
                        return field;
                    }
                }
            }
            return null;
        }

        /// <summary>
        /// Resets sorting before a new sort is applied. Every tabular field's Sorting becomes
        /// NoSorting, and so does every pivot value's Sorting for pivot specs. It runs only for a
        /// tabular data spec paired with a hierarchy visualization spec.
        /// </summary>
        private static void ClearExpandedSortOnModel(DataSpec ds, VisualizationDataSpec vizDataSpec)
        {
            if (ds is TabularDataSpec)
            {
                TabularDataSpec tabularSpec = (TabularDataSpec)ds;

                if (vizDataSpec is HierarchyVisualizationDataSpec)
                {
                    for (int i = 0; i < tabularSpec.Fields.Count; i++)
                    {
                        tabularSpec.Fields[i].Sorting = DashboardSortingType.NoSorting;
                    }

                    if (vizDataSpec is PivotVisualizationDataSpec)
                    {
                        PivotVisualizationDataSpec pivotSpec = (PivotVisualizationDataSpec)(PivotVisualizationDataSpec)vizDataSpec;
                        for (int i = 0; i < pivotSpec.Values.Count; i++)
                        {
                            pivotSpec.Values[i].Sorting = DashboardSortingType.NoSorting;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Applies the first grid sort to the model after clearing the earlier sorts. A column
        /// inside the dimension area puts its sort type on every row dimension up to the hierarchy
        /// level count, so all ad hoc levels sort the same way. A column past that area is mapped
        /// to a visible pivot value instead. Only the first entry of columnSortInfos is used, and
        /// an empty list just clears. columnSortInfos must be non-null.
        /// </summary>
        public static void AddExpandedSortOnModel(DataSpec ds, VisualizationDataSpec vizDataSpec, IDataTableResult data, CPList columnSortInfos)
        {
            DataSpevelviDex.ClearExpandedSortOnModel(ds, vizDataSpec);

            if (columnSortInfos.Count > 0)
            {
                GridColumnSortInfo columnSortInfo = (GridColumnSortInfo)columnSortInfos[0];
                if (ds is TabularDataSpec && vizDataSpec is HierarchyVisualizationDataSpec)
                {
                    TabularDataSpec tabularSpec = (TabularDataSpec)ds;
                    HierarchyVisualizationDataSpec vizSpec = (HierarchyVisualizationDataSpec)vizDataSpec;
                    int numberOfDimensions = DataTableResultHelper.GetDimensionColumnCount(data);

                    if (columnSortInfo.ColumnIndex < numberOfDimensions)
                    {
                        for (int i = 0; i < DataSpevelviDex.GetNumberOfHierarchyLevels(vizSpec); i++)
                        {
                            if (i < vizSpec.Rows.Count)
                            {
                                vizSpec.Rows[i].Sorting = columnSortInfo.SortType;
                            }
                        }
                        return;
                    }
                    else if (vizDataSpec is PivotVisualizationDataSpec)
                    {
                        PivotVisualizationDataSpec pivotVisSpec = (PivotVisualizationDataSpec)vizDataSpec;
                        // valueIndex is the column's offset past the dimension columns. Example: 2
                        // dimension columns, 3 visible values, column groups present, and grid
                        // column 7 give 5 % 3 = 2, the third value.
                        int valueIndex = columnSortInfo.ColumnIndex - numberOfDimensions;

                        CPList visibleValueFields = DataSpevelviDex.GetVisibleValuesInSpec(pivotVisSpec);
                        int numberOfValueFields = visibleValueFields.Count;

                        if (pivotVisSpec.Columns.Count > 0 && numberOfValueFields > 0)
                        {
                            // Select correct field if there are more than one measures in singlelevel case.
                            valueIndex %= numberOfValueFields;
                        }

                        // Without column groups the offset is not wrapped, so a value beyond the
                        // visible values changes nothing.
                        if (valueIndex < numberOfValueFields)
                        {
                            SummarizationValueField sumField = (SummarizationValueField)visibleValueFields[valueIndex];
                            sumField.Sorting = columnSortInfo.SortType;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Collects the summarization fields of the pivot values, skipping any value whose field is
        /// null or hidden. AddExpandedSortOnModel indexes value columns against this list, so its
        /// order is the order those columns are counted in.
        /// </summary>
        public static CPList GetVisibleValuesInSpec(PivotVisualizationDataSpec spec)
        {
            CPList results = new CPList();
            for (int i = 0; i < spec.Values.Count; i++)
            {
                SummarizationValueField field = spec.Values[i].SummarizationField;
                if (field != null && !field.IsHidden)
                {
                    results.Add(field);
                }
            }

            return results;
        }

        /// <summary>
        /// Records or forgets an expanded member. Tabular: the value goes to the summarization
        /// field of rowIndex, or of Rows[0] for a date ad hoc spec, and the ad hoc element is added
        /// to or removed from AdHocExpandedElements. XMLA: the value goes to the dimension element
        /// at colIndex. Null values are stored as the empty string. Expanding appends without a
        /// duplicate check, and collapsing a tabular value removes every copy.
        /// </summary>
        public static void UpdateExpansion(VisualizationDataSpec vizDataSpec, bool expand, int rowIndex, int colIndex, String value, AdHocExpandedElement adHocExpandedElement)
        {
            if (!(vizDataSpec is HierarchyVisualizationDataSpec))
            {
                return;
            }
            HierarchyVisualizationDataSpec dataSpec = (HierarchyVisualizationDataSpec)vizDataSpec;
            if (dataSpec.IsTabular)
            {

                // Date ad hoc specs keep all drill and expansion state on Rows[0], whatever
                // rowIndex is.
                SummarizationDimensionField summarizationField = DataSpevelviDex.IsDateAdHocField(dataSpec) ?
                    dataSpec.Rows[0].SummarizationField : dataSpec.Rows[rowIndex].SummarizationField;

                if (expand)
                {
                    summarizationField.ExpandedItems.Add(value == null ? "" : value);

                    dataSpec.AdHocExpandedElements.Add(adHocExpandedElement);
                }
                else
                {
                    DataSpevelviDex.RemoveAllExpandedItems(summarizationField, value == null ? "" : value);
                    // For a value carrying the fiscal-year marker, a second form of it is also
                    // removed: the FY token is replaced by the previous year number. Example: a
                    // token FY2020 also removes the same value with 2019 in its place. The year
                    // text is taken by Find between the marker and the next ampersand.
                    if (value != null && NativeStringUtility.IndexOf(value, "YearLevel&FY") >= 0)
                    {
                        string yearToRemove = NativeStringUtility.Find(value, "YearLevel&FY", "&");
                        if (yearToRemove != null)
                        {
                            int ytr = NativeDataLayerUtility.ToInt(yearToRemove, 0);
                            DataSpevelviDex.RemoveAllExpandedItems(summarizationField, NativeStringUtility.Replace(value, new StringBuilder("FY").Append(yearToRemove).ToString(), (ytr - 1).ToString()));
                        }
                    }

                    DataSpevelviDex.RemoveAllExpandedAdHocElements(dataSpec, adHocExpandedElement);
                }
            }
            else
            {
                if (dataSpec.Rows.Count > 0 && colIndex < dataSpec.Rows.Count)
                {
                    XmlaDimensionElement dimElement = dataSpec.Rows[colIndex].XmlaElement;
                    if (expand)
                    {
                        dimElement.ExpandedItems.Add(value == null ? "" : value);
                    }
                    else
                    {
                        // Removes entries from the end backwards until it has removed the matching
                        // one, so the match and everything after it go. Example: [a, b, c]
                        // collapsing b leaves [a]. A null value matches null or empty entries, and
                        // with no match at all the list ends up empty.
                        for (int i = dimElement.ExpandedItems.Count - 1; i >= 0; i--)
                        {

                            String current = dimElement.ExpandedItems[i];
                            dimElement.ExpandedItems.RemoveAt(i);
                            if ((value == null && (current == null || current.Length == 0)) || (value != null && value.Equals(current)))
                            {
                                break;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Replaces ExpandedItems with a new list that lacks every entry equal to value; it does
        /// not remove in place. A null or empty list is left untouched. Entries must be non-null
        /// because Equals is called on each.
        /// </summary>
        private static void RemoveAllExpandedItems(SummarizationDimensionField sf, String value)
        {
            List<String> expandedItems = sf.ExpandedItems;
            int size = expandedItems == null ? 0 : expandedItems.Count;
            if (size == 0)
            {
                return;
            }
            List<String> newList = new List<String>();
            for (int i = 0; i < size; i++)
            {
                if (!expandedItems[i].Equals(value))
                {
                    newList.Add(expandedItems[i]);
                }
            }

            sf.ExpandedItems = newList;
        }

        /// <summary>
        /// Rebuilds AdHocExpandedElements without every element whose path equals the given one;
        /// the list must be non-null. Since AreAdHocExpandedElementsEqual is false whenever a path
        /// is null, elements with a null path are always kept.
        /// </summary>
        private static void RemoveAllExpandedAdHocElements(HierarchyVisualizationDataSpec hvds, AdHocExpandedElement adHocExpandedElement)
        {
            List<AdHocExpandedElement> expandedItems = hvds.AdHocExpandedElements;
            List<AdHocExpandedElement> newItems = new List<AdHocExpandedElement>();
            for (int i = 0; i < expandedItems.Count; i++)
            {
                AdHocExpandedElement element = expandedItems[i];
                if (!DataSpevelviDex.AreAdHocExpandedElementsEqual(element, adHocExpandedElement))
                {
                    newItems.Add(element);
                }
            }
            hvds.AdHocExpandedElements = newItems;
        }

        /// <summary>
        /// Compares the paths item by item with the != operator of the path's element type. A null
        /// element or a null path on either side gives false, so two null-path elements are never
        /// equal. Example: [a, b] and [a, b] are equal, while [a] and [a, b] differ by count.
        /// </summary>
        public static bool AreAdHocExpandedElementsEqual(AdHocExpandedElement first, AdHocExpandedElement second)
        {
            if (first == null || first.Path == null || second == null || second.Path == null)
            {
                return false;
            }
            if (first.Path.Count != second.Path.Count)
            {
                return false;
            }
            for (int i = 0; i < first.Path.Count; i++)
            {
                if (first.Path[i] != second.Path[i])
                {
                    return false;
                }
            }
            return true;
        }

        /// <summary>
        /// Drills into the clicked cell. Tabular specs act only on ad hoc columns. They append the
        /// cell's UniqueName, or its formatted value when there is no hierarchy cell, to the
        /// field's DrillDownElements. XMLA specs add a drill-down member for the cell unless it is
        /// already on the column's last level. A result column that is a PivotAdhocColumn without
        /// hierarchy column data also gets a member.
        /// </summary>
        public static void DrillDown(VisualizationDataSpec vizDataSpec, IDataTableResult data, int col, int row)
        {
            if (!(vizDataSpec is HierarchyVisualizationDataSpec))
            {
                return;
            }
            HierarchyVisualizationDataSpec dataSpec = (HierarchyVisualizationDataSpec)vizDataSpec;
            if (dataSpec.IsTabular)
            {
                if (DataSpevelviDex.IsAdHocField(dataSpec, col))
                {
                    // The field is resolved per cell, so on a non-date ad hoc column the drill
                    // goes into the row dimension at that cell's level.
                    SummarizationDimensionField summarizationField = DataSpevelviDex.GetSummarizationField(dataSpec, data, col, row);
                    if (DataSpevelviDex.IsDateAdHocField(dataSpec))
                    {
                        // A date drill starts the field's expansion list empty, so members
                        // expanded at the previous aggregation do not stay expanded.
                        summarizationField.ExpandedItems.Clear();
                    }
                    HierarchyCell cell = DataTableResultHelper.GetHierarchyCell(data, row, col);
                    String drillDownValue = (cell != null) ? cell.UniqueName : DataTableResultHelper.GetCellFormattedValue(data, row, col);
                    summarizationField.DrillDownElements.Add(drillDownValue);
                }
            }
            else
            {
                if (dataSpec.Rows.Count > 0)
                {
                    XmlaDimensionElement dimElement = dataSpec.Rows[col].XmlaElement;

                    HierarchyCell cell = DataTableResultHelper.GetHierarchyCell(data, row, col);
                    if (cell != null)
                    {
                        String uniqueName = cell.UniqueName;
                        String caption = cell.Caption;
                        String levelUniqueName = cell.LevelUniqueName;

                        XmlaHierarchyColumn col2 = DataTableResultHelper.GetHierarchyColumnAtIndex(data, col);
                        XmlaHierarchyLevel lastLevel = null;
                        if (col2 != null && col2.Levels != null && col2.Levels.Count > 0)
                        {
                            lastLevel = col2.Levels[col2.Levels.Count - 1];
                        }
                        // lastLevel stays null when the column or its levels are missing, and then
                        // this check adds nothing.
                        if (lastLevel != null && !levelUniqueName.Equals(lastLevel.UniqueName))
                        {
                            DataSpevelviDex.AddDrillDownMember(dimElement, uniqueName, caption);
                        }

                        if ((col2 == null) && (DataTableResultHelper.GetColumnAtIndex(data, col) is PivotAdhocColumn))
                        {
                            DataSpevelviDex.AddDrillDownMember(dimElement, uniqueName, caption);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Creates DrillDownMembers on first use and appends the new member. It then replaces
        /// ExpandedItems with a new empty list, so expansions made at the old level do not carry
        /// over to the drilled view.
        /// </summary>
        private static void AddDrillDownMember(XmlaDimensionElement dimElement, String uniqueName, String caption)
        {
            List<XmlaMember> drillDownMembers = dimElement.DrillDownMembers;
            if (drillDownMembers == null)
            {
                drillDownMembers = new List<XmlaMember>();
                dimElement.DrillDownMembers = drillDownMembers;
            }
            XmlaMember member = new XmlaMember();
            member.UniqueName = uniqueName;
            member.Caption = caption;
            drillDownMembers.Add(member);
            dimElement.ExpandedItems = new List<string>();
        }

        /// <summary>
        /// CanDrillDown and CanExpand share the private check below. They differ only in the expand
        /// flag, which skips the single-level date test.
        /// </summary>
        public static bool CanDrillDown(Widget widget, IDataTableResult data, int column, int row)
        {
            return CanDrillDown(widget, data, column, row, false);
        }

        public static bool CanExpand(Widget widget, IDataTableResult data, int column, int row)
        {
            return CanDrillDown(widget, data, column, row, true);
        }

        /// <summary>
        /// Rejects non-hierarchy specs and empty results first, and sends tabular treemaps to
        /// CanDrillDownTreeMap. It also rejects forecast rows, which sit at or past the source row
        /// count. Tabular specs then need an ad hoc column, a resolvable field, and a cell not
        /// already on the last level. XMLA specs need a hierarchy column and a cell whose level is
        /// not that column's last level.
        /// </summary>
        private static bool CanDrillDown(Widget widget, IDataTableResult data, int column, int row, bool expand)
        {
            VisualizationDataSpec vizDataSpec = widget.VisualizationDataSpec;

            if (!(vizDataSpec is HierarchyVisualizationDataSpec))
            {
                return false;
            }

            // An empty result never allows drilling or expanding, whatever the spec says.
            if (data.Table.RowCount == 0)
            {
                return false;
            }

            if (vizDataSpec is TreeMapVisualizationDataSpec && ((HierarchyVisualizationDataSpec)(TreeMapVisualizationDataSpec)vizDataSpec).IsTabular)
            {
                return CanDrillDownTreeMap((TreeMapVisualizationDataSpec)vizDataSpec, data, column, row);
            }

            // Forecast Rows are disallowed for ExpandAll/DrillDown!
            if (DataTableResultHelper.IsResultWithForecast(widget, data) && row >= DataTableResultHelper.GetSourceRowCount(widget, data.Table))
            {
                return false;
            }

            HierarchyVisualizationDataSpec dataSpec = (HierarchyVisualizationDataSpec)vizDataSpec;
            if (dataSpec.IsTabular)
            {
                if (!DataSpevelviDex.IsAdHocField(vizDataSpec, column))
                {
                    return false;
                }

                if (DataSpevelviDex.GetSummarizationField(vizDataSpec, data, column, row) == null)
                {
                    return false;
                }

                HierarchyCell cell = DataTableResultHelper.GetHierarchyCell(data, row, column);
                bool isDateAdHoc = DataSpevelviDex.IsDateAdHocField(vizDataSpec);
                // For a single-level date hierarchy, drilling moves the first row to another date
                // aggregation. GetNextDateAggregation gets the type, the current aggregation and
                // the drill-down count. Drilling is refused when its result equals the last date
                // aggregation for the type, or when the cell is missing or holds a null value.
                // Expansion skips this test.
                if (!expand && isDateAdHoc)
                {
                    if (DataSpevelviDex.IsSingleLevelDateHierarchy(vizDataSpec))
                    {
                        DimensionColumnSpec spec = dataSpec.Rows[0];
                        DashboardDateAggregationType nextAggregation = DashboardModelUtils.GetNextDateAggregation(spec.Type, spec.DateAggregation, DataSpevelviDex.GetNumberOfDrillDownElements(dataSpec, 0));
                        return cell != null && NativeDataLayerUtility.IsNull(cell.Value) == false && !(DashboardModelUtils.GetLastDateAggregation(spec.Type) == nextAggregation);
                    }
                }

                // GetNumberOfHierarchyLevels returns -1 for a tabular spec with AdHocFields unset,
                // so such specs stop here.
                int levels = DataSpevelviDex.GetNumberOfHierarchyLevels(vizDataSpec);
                if (levels < 0)
                {
                    return false;
                }
                int maxLevels = dataSpec.Rows.Count; ;
                if (levels > maxLevels)
                {
                    levels = maxLevels;
                }

                if (cell != null)
                {
                    if (isDateAdHoc && NativeDataLayerUtility.IsNull(cell.Value))
                    {
                        return false;
                    }

                    // A cell on the deepest level cannot go further. Example: 3 levels, base 1 and
                    // indentation 1 give level 2, which equals levels - 1, so the answer is false.
                    // A missing cell skips this check and returns true.
                    int cellLevel = DataSpevelviDex.GetAdHocLevel(vizDataSpec, cell);
                    if (cellLevel == levels - 1)
                    {
                        return false;
                    }
                }
                return true;
            }
            else
            {
                // Without rows, or with a hierarchy column that has no levels or no cell at the
                // given position, the method falls through to false.
                if (dataSpec.Rows.Count > 0)
                {
                    XmlaHierarchyColumn col = DataTableResultHelper.GetHierarchyColumnAtIndex(data, column);
                    if (col != null)
                    {
                        if (col.Levels.Count > 0)
                        {
                            XmlaHierarchyLevel lastLevel = col.Levels[col.Levels.Count - 1];
                            HierarchyCell cell = DataTableResultHelper.GetHierarchyCell(data, row, column);
                            if (cell != null)
                            {
                                return !cell.LevelUniqueName.Equals(lastLevel.UniqueName);
                            }
                        }
                    }
                    else
                    {
                        return false;
                    }
                }
            }
            return false;
        }

        /// <summary>
        /// Date-based treemaps advance the first label's date aggregation once per drill-down
        /// element, using the first result column's type. Drilling is allowed until that reaches
        /// the last aggregation for the type. Other treemaps count drilled rows from the top and
        /// allow drilling while that count is below Rows.Count - 1. Example: 3 rows with only the
        /// first drilled give 1 &lt; 2, so true.
        /// </summary>
        public static bool CanDrillDownTreeMap(TreeMapVisualizationDataSpec vizDataSpec, IDataTableResult data, int column, int row)
        {
            if (DashboardModelUtils.IsDateBasedTreeMap(vizDataSpec))
            {

                SummarizationDateField summDateField = (SummarizationDateField)((LabelsVisualizationDataSpec)vizDataSpec).Labels[0].SummarizationField;
                List<String> drilledDownElements = summDateField.DrillDownElements;
                DashboardDataType type = data.Table.GetColumn(0).Type;
                int numberOfDrilledDown = drilledDownElements == null ? 0 : drilledDownElements.Count;
                DashboardDateAggregationType nextDateAggregation = summDateField.DateAggregationType;
                for (int i = 0; i < numberOfDrilledDown; i++)
                {
                    nextDateAggregation = DashboardModelUtils.GetNextDateAggregation(type, nextDateAggregation);
                }
                return !DashboardModelUtils.IsLastDateAggregation(type, nextDateAggregation);
            }
            else
            {
                return DataSpevelviDex.GetDrilledDownCount(vizDataSpec) < ((HierarchyVisualizationDataSpec)vizDataSpec).Rows.Count - 1;
            }
        }

        /// <summary>
        /// Counts consecutive drilled dimensions from the first row and stops at the first one
        /// IsDrilledDown rejects. It returns Rows.Count when every row is drilled, and 0 for no
        /// rows or an undrilled first row.
        /// </summary>
        private static int GetDrilledDownCount(HierarchyVisualizationDataSpec dataSpec)
        {
            List<DimensionColumnSpec> dims = dataSpec.Rows;
            int size = dims.Count;
            for (int i = 0; i < size; i++)
            {
                if (!DashboardModelUtils.IsDrilledDown(dims[i]))
                {
                    return i;
                }

            }
            return size;
        }

        /// <summary>
        /// Undoes the most recent drill step. Tabular ad hoc specs either step a single-level date
        /// hierarchy's aggregation back, when it has no drill-down elements, or pop the last
        /// drill-down element and clear expansions. XMLA specs take the last member off the first
        /// row that has drill-down members and clear that row's expansions. Non-hierarchy specs and
        /// non-ad-hoc tabular specs are left unchanged.
        /// </summary>
        public static void DrillUp(String contextId, VisualizationDataSpec vizDataSpec)
        {
            if (!(vizDataSpec is HierarchyVisualizationDataSpec))
            {
                return;
            }
            HierarchyVisualizationDataSpec dataSpec = (HierarchyVisualizationDataSpec)vizDataSpec;
            if (dataSpec.IsTabular)
            {
                if (!DataSpevelviDex.IsAdHocField(vizDataSpec, 0))
                {
                    return;
                }

                int levels = DataSpevelviDex.GetAdHocBaseLevel(vizDataSpec);
                bool isSLDateHierarchy = DataSpevelviDex.IsSingleLevelDateHierarchy(vizDataSpec);
                // levels is the drill depth from GetAdHocBaseLevel. A value of 0 or -1 leaves
                // nothing to pop, unless the spec is a single-level date hierarchy, which can
                // still step its aggregation back.
                if (levels > 0 || isSLDateHierarchy)
                {
                    // The field just above the base level holds the last drill step. For a date ad
                    // hoc spec every column maps to Rows[0], so levels - 1 still resolves to the
                    // first row.
                    SummarizationDimensionField field = DataSpevelviDex.GetSummarizationField(vizDataSpec, levels - 1);

                    bool isDateAdHoc = DataSpevelviDex.IsDateAdHocField(dataSpec);
                    if (isDateAdHoc & isSLDateHierarchy && DataSpevelviDex.GetNumberOfDrillDownElements(vizDataSpec, 0) == 0)
                    {
                        DimensionColumnSpec dimSpec = dataSpec.Rows[0];
                        // An aggregation already at the first level for its type is left as it is.
                        // Otherwise it moves back one step, and its formatting is reset to the
                        // default for the new aggregation so the labels match it.
                        if (DashboardModelUtils.GetFirstDateAggregation(dimSpec.Type) != dimSpec.DateAggregation)
                        {
                            DashboardDateAggregationType prevAgg = DashboardModelUtils.GetPreviousDateAggregation(dimSpec.Type, dimSpec.DateAggregation);
                            dimSpec.DateAggregation = prevAgg;
                            dimSpec.Formatting = RPUIUtility.GetDefaultDateAggregationFormattingSpec(contextId, dimSpec.Name, dimSpec.Type, prevAgg, false);
                        }
                    }
                    else
                    {
                        // Removes the element added last, which is the most recent drill.
                        field.DrillDownElements.RemoveAt(field.DrillDownElements.Count - 1);
                        if (isDateAdHoc)
                        {
                            field.ExpandedItems.Clear();
                        }
                        else
                        {
                            // Clears expansions on Rows[levels], the first row that had no
                            // drill-down elements before this pop.
                            SummarizationDimensionField nextField = dataSpec.Rows[levels].SummarizationField;
                            nextField.ExpandedItems.Clear();
                        }
                    }
                }
            }
            else
            {
                // Scans from row 0 and pops only the first row that has drill-down members.
                int size = dataSpec.Rows.Count;
                for (int i = 0; i < size; i++)
                {
                    XmlaDimensionElement dimElement = dataSpec.Rows[i].XmlaElement;
                    if (dimElement.DrillDownMembers != null && dimElement.DrillDownMembers.Count > 0)
                    {
                        dimElement.DrillDownMembers.RemoveAt(dimElement.DrillDownMembers.Count - 1);
                        dimElement.ExpandedItems = new List<string>();
                        break;
                    }
                }
            }
        }

        /// <summary>
        /// Resets all drill state to the top level. Tabular specs get fresh empty DrillDownElements
        /// and ExpandedItems on each field GetSummarizationField resolves. XMLA rows that have
        /// members get empty DrillDownMembers and ExpandedItems, and rows without members keep
        /// their current lists.
        /// </summary>
        public static void RemoveDrillDowns(VisualizationDataSpec vizDataSpec)
        {
            if (!(vizDataSpec is HierarchyVisualizationDataSpec))
            {
                return;
            }
            HierarchyVisualizationDataSpec dataSpec = (HierarchyVisualizationDataSpec)vizDataSpec;
            if (dataSpec.IsTabular)
            {
                // Columns at or past Rows.Count resolve to null and are skipped. For a date ad hoc
                // spec every column resolves to Rows[0], which gets reset on each pass.
                for (int col = 0; col <= dataSpec.Rows.Count; col++)
                {
                    SummarizationDimensionField field = DataSpevelviDex.GetSummarizationField(vizDataSpec, col);
                    if (field != null)
                    {
                        field.DrillDownElements = new List<string>();
                        field.ExpandedItems = new List<string>();
                    }
                }
            }
            else
            {
                int size = dataSpec.Rows.Count;
                for (int i = 0; i < size; i++)
                {
                    XmlaDimensionElement dimElement = dataSpec.Rows[i].XmlaElement;
                    if (dimElement.DrillDownMembers != null && dimElement.DrillDownMembers.Count > 0)
                    {
                        dimElement.DrillDownMembers = new List<XmlaMember>();
                        dimElement.ExpandedItems = new List<string>();
                    }
                }
            }
        }

        /// <summary>
        /// Tabular specs need column 0 to be ad hoc. A single-level date hierarchy can drill up
        /// while its standard date-hierarchy level plus its drill-down count is above 0, and other
        /// specs while GetAdHocBaseLevel is above 0. Example: level 0 with no drill-downs gives
        /// false. XMLA specs defer to the first hierarchy column's IsDrillUpEnabled.
        /// </summary>
        public static bool CanDrillUp(VisualizationDataSpec vizDataSpec, IDataTableResult data)
        {
            if (!(vizDataSpec is HierarchyVisualizationDataSpec))
            {
                return false;
            }

            if (data.Table.RowCount == 0)
            {
                return false;
            }

            HierarchyVisualizationDataSpec dataSpec = (HierarchyVisualizationDataSpec)vizDataSpec;
            if (dataSpec.IsTabular)
            {
                if (!DataSpevelviDex.IsAdHocField(vizDataSpec, 0))
                {
                    return false;
                }

                if (DataSpevelviDex.IsSingleLevelDateHierarchy(vizDataSpec))
                {
                    DimensionColumnSpec dimSpec = dataSpec.Rows[0];
                    return DashboardModelUtils.GetLevelInStandardDateHierarchy(dimSpec.Type, dimSpec.DateAggregation) + DataSpevelviDex.GetNumberOfDrillDownElements(vizDataSpec, 0) > 0;
                }
                return DataSpevelviDex.GetAdHocBaseLevel(vizDataSpec) > 0;
            }
            else
            {
                // The column count is checked first so a table without columns never asks for
                // column 0; a missing hierarchy column falls through to false.
                XmlaHierarchyColumn col = data.Table.ColumnCount == 0 ? null : DataTableResultHelper.GetHierarchyColumnAtIndex(data, 0);
                if (col != null)
                {
                    return col.IsDrillUpEnabled;
                }
            }

            return false;
        }

        /// <summary>
        /// Builds the localized name of the aggregation a drill up would return to.
        /// GetNextDateAggregation is fed the first row's type, aggregation and drill-down count,
        /// and the result is stepped back once. It is then written as its serialized enum name and
        /// localized. Rows must be non-empty. Non-hierarchy specs give null.
        /// </summary>
        public static String GetSingleLevelDateHierarchyDrillUpLabel(VisualizationDataSpec vizDataSpec)
        {
            if (vizDataSpec is HierarchyVisualizationDataSpec)
            {
                DimensionColumnSpec spec = ((HierarchyVisualizationDataSpec)vizDataSpec).Rows[0];
                DashboardDateAggregationType nextAggregation = DashboardModelUtils.GetNextDateAggregation(spec.Type, spec.DateAggregation, DataSpevelviDex.GetNumberOfDrillDownElements(vizDataSpec, 0));

                return NativeEMLocalizeUtil.Localize(DashboardEnumSerialization.WriteDateAggregationType(DashboardModelUtils.GetPreviousDateAggregation(spec.Type, nextAggregation)));
            }
            return null;
        }

        /// <summary>
        /// Produces the parts of a drill label: the label first when it is non-null, then, for each
        /// row in order, its drill steps. Tabular rows add their drill-down elements formatted by
        /// FormatDrillDownElement. XMLA rows add their members' captions, using UniqueName when a
        /// caption is null. Example: label Sales and one tabular drill on a number row give Sales
        /// followed by the formatted number.
        /// </summary>
        public static CPList GetDrillLabelParts(String contextId, VisualizationDataSpec vizDataSpec, String label, IDataTableResult data)
        {
            CPList parts = new CPList();
            if (label != null)
            {
                parts.Add(label);
            }
            if (vizDataSpec is HierarchyVisualizationDataSpec)
            {
                HierarchyVisualizationDataSpec dataSpec = (HierarchyVisualizationDataSpec)vizDataSpec;
                int size = dataSpec.Rows.Count;
                for (int i = 0; i < size; i++)
                {
                    DimensionColumnSpec spec = dataSpec.Rows[i];
                    if (spec.SummarizationField != null)
                    {
                        var drilledDownElements = spec.SummarizationField.DrillDownElements;
                        int count = drilledDownElements == null ? 0 : drilledDownElements.Count;
                        for (int j = 0; j < count; j++)
                        {
                            String drillElemStrValue = DataSpevelviDex.FormatDrillDownElement(contextId, vizDataSpec, spec, drilledDownElements[j]);
                            parts.Add(drillElemStrValue);
                        }
                    }
                    else if (spec.XmlaElement != null && spec.XmlaElement.DrillDownMembers != null)
                    {
                        for (int j = 0; j < spec.XmlaElement.DrillDownMembers.Count; j++)
                        {
                            XmlaMember member = spec.XmlaElement.DrillDownMembers[j];
                            parts.Add(member.Caption == null ? member.UniqueName : member.Caption);
                        }
                    }
                }
            }
            return parts;
        }

        /// <summary>
        /// Returns the text unchanged when it does not parse as a number, which shows up as NaN.
        /// Otherwise it formats the number with the column's own number formatting. When the column
        /// has none of that kind, it uses the user's default Number formatting for this contextId.
        /// </summary>
        private static string ParseAndFormatNumber(String contextId, DimensionColumnSpec dim, string strValue)
        {
            double val = NativeStringUtility.ParseNumber(strValue);
            if (double.IsNaN(val))
            {
                return strValue;
            }
            else
            {
                NumberFormattingSpec format = dim.Formatting is NumberFormattingSpec ? (NumberFormattingSpec)dim.Formatting
                    : (NumberFormattingSpec)RVUtility.Utility(contextId).ResolveUserFormattingSettings().GetDefaultFormattingSpec(DashboardDataType.Number);

                return BaseVisualization.GetFormattedNumberValue(val, format);
            }
        }

        /// <summary>
        /// Turns a raw drill-down key into display text with ParseDrillDownElement. Only Number
        /// columns are then reformatted as numbers; other types return the parsed text.
        /// </summary>
        public static string FormatDrillDownElement(string contextId, VisualizationDataSpec vizDataSpec, DimensionColumnSpec dim, string drillDownElement)
        {
            string parsedDrillDownElement = ParseDrillDownElement(vizDataSpec, drillDownElement);
            if (dim.Type == DashboardDataType.Number)
            {
                parsedDrillDownElement = ParseAndFormatNumber(contextId, dim, parsedDrillDownElement);
            }
            return parsedDrillDownElement;
        }

        /// <summary>
        /// Decides whether the element is a date key. Hierarchy specs check that the first row's
        /// type is Date, DateTime or Time; any other spec goes through IsDateAdHocField, which is
        /// false for non-hierarchy specs. Date keys are split on periods and ampersands. When there
        /// are at least three parts, the third part becomes the display text: a fiscal-year
        /// expression, a reformatted semester or quarter date, or the part as is. Anything else is
        /// returned unchanged.
        /// </summary>
        private static string ParseDrillDownElement(VisualizationDataSpec vizDataSpec, string drillDownElement)
        {
            bool isDateDrillDown = false;

            if (vizDataSpec is HierarchyVisualizationDataSpec)
            {
                List<DimensionColumnSpec> dims = ((HierarchyVisualizationDataSpec)vizDataSpec).Rows;
                if(dims.Count>0)
                {
                    DimensionColumnSpec dim = dims[0];
                    isDateDrillDown = dim.Type == DashboardDataType.Date || dim.Type == DashboardDataType.DateTime || dim.Type == DashboardDataType.Time;
                }
            }
            else
            {
                isDateDrillDown = DataSpevelviDex.IsDateAdHocField(vizDataSpec);
            }
            if (isDateDrillDown)
            {
                string[] parts = CPStringUtility.SplitString(drillDownElement, new string[] { ".", "&" });
                if (parts.Length > 2)
                {
                    // Reads parts[2] only when the element splits into at least three parts.
                    string part = parts[2];
                    if (part.StartsWith("FY"))
                    {
                        // Strips the two-letter prefix, so a third part of FY2021 yields 2021,
                        // which replaces %@ in the localized fiscal-year expression.
                        String year = NativeStringUtility.Substring(part, 2, (part.Length - 2));

                        return NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FiscalYearExpression), "%@", year);
                    }
                    else if (parts[1] == "SemesterLevel" || parts[1] == "QuarterLevel")
                    {
                        // parts[1] names the level. The part is parsed as yyyy-MM-dd, converted to
                        // UTC, and formatted with yyyy-WW for semesters or yyyy-QQ for quarters.
                        part = DashboardModelUtils.ApplySpecialDateFormatting(NativeDateUtility.ConvertLocalTimeToUTC(NativeDateUtility.ParseString(part, "yyyy-MM-dd")), parts[1] == "SemesterLevel" ? "yyyy-WW" : "yyyy-QQ");
                    }
                    return part;
                }
            }
            return drillDownElement;
        }

        /// <summary>
        /// True only when there is exactly one post transformation and it is a forecasting
        /// transformation. The helpers below likewise treat a widget as active only with a single
        /// transformation.
        /// </summary>
        public static bool IsForecastingEnabled(Widget widget)
        {
            List<PostTransformation> transforms = widget.PostTransformations;
            return transforms != null && transforms.Count == 1 && transforms[0] is ForecastingTransformation;
        }

        /// <summary>
        /// Uses the supplied settings when they are given, else the widget's own. Scatter and
        /// bubble charts always give 0. Otherwise it returns PeriodsToForecast of a single
        /// forecasting or linear regression transformation. No transformation, more than one, or
        /// another kind gives 0.
        /// </summary>
        public static int GetForecastedPeriods(Widget widget, VisualizationSettings initialVizSettings)
        {
            VisualizationSettings vizSettings = initialVizSettings != null ? initialVizSettings : widget.VisualizationSettings;
            if (vizSettings is ChartVisualizationSettings)
            {
                ChartVisualizationSettings spec = (ChartVisualizationSettings)vizSettings;
                if (spec.ChartType == DashboardChartType.Scatter || spec.ChartType == DashboardChartType.Bubble)
                {
                    return 0;
                }
            }

            List<PostTransformation> transforms = widget.PostTransformations;
            if (transforms != null && transforms.Count == 1)
            {
                PostTransformation currentTransformation = transforms[0];
                if (currentTransformation is ForecastingTransformation)
                {
                    return ((ForecastingTransformation)currentTransformation).PeriodsToForecast;
                }
                else if (currentTransformation is LinearRegressionTransformation)
                {
                    return ((LinearRegressionTransformation)currentTransformation).PeriodsToForecast;
                }
            }
            return 0;
        }

        /// <summary>
        /// Same single-transformation rule as IsForecastingEnabled, applied to linear regression.
        /// </summary>
        public static bool IsLinearRegressionEnabled(Widget widget)
        {
            List<PostTransformation> transforms = widget.PostTransformations;
            return transforms != null && transforms.Count == 1 && (transforms[0] is LinearRegressionTransformation);
        }

        /// <summary>
        /// Always reads the widget's own settings rather than taking an override. It is true only
        /// for a single linear regression with PeriodsToForecast above 0, on settings other than
        /// scatter or bubble charts.
        /// </summary>
        public static bool IsLinearRegressionWithForecastEnabled(Widget widget)
        {
            if (widget.VisualizationSettings is ChartVisualizationSettings)
            {
                ChartVisualizationSettings spec = (ChartVisualizationSettings)widget.VisualizationSettings;
                if (spec.ChartType == DashboardChartType.Scatter || spec.ChartType == DashboardChartType.Bubble)
                {
                    return false;
                }
            }
            List<PostTransformation> transforms = widget.PostTransformations;
            return transforms != null && transforms.Count == 1 && (transforms[0] is LinearRegressionTransformation) && ((LinearRegressionTransformation)transforms[0]).PeriodsToForecast > 0;
        }

        /// <summary>
        /// Same single-transformation rule, applied to outlier detection.
        /// </summary>
        public static bool IsOutliersEnabled(Widget widget)
        {
            List<PostTransformation> transforms = widget.PostTransformations;
            return transforms != null && transforms.Count == 1 && (transforms[0] is OutliersTransformation);
        }

        /// <summary>
        /// A clone whose transformation list is null is returned with the list still null.
        /// </summary>
        public static Widget RemoveAllPostTransformations(Widget widget)
        {
            Widget newWidget = (Widget)widget.Clone();
            List<PostTransformation> trans = newWidget.PostTransformations;
            if (trans != null)
            {
                // Removes every transformation from the clone. The widget that was passed in is
                // never modified.
                trans.Clear();
            }
            return newWidget;
        }

        /// <summary>
        /// Picks a season length from the data rows, not counting a totals row: 12 when there are
        /// at least 24 rows, otherwise half the rows rounded down. Periods to forecast equal the
        /// season length. Examples: 30 rows plus totals count as 29 and give 12; 15 rows give 7; 1
        /// row gives 0.
        /// </summary>
        public static Widget AddDefaultForecasting(Widget widget, IDataTable table)
        {
            int activeRows = table.RowCount;
            if (table.HasTotalsRow())
            {
                activeRows -= 1;
            }

            int seasonLength = activeRows >= 24 ? 12 : activeRows / 2;
            ForecastingTransformation forecastingTransform = new ForecastingTransformation();
            forecastingTransform.SeasonLength = seasonLength;
            forecastingTransform.PeriodsToForecast = forecastingTransform.SeasonLength;
            return DataSpevelviDex.GetUpdatedWidgetWithTransformation(widget, forecastingTransform);
        }

        /// <summary>
        /// Works on a clone of the widget. Only the first existing transformation is removed before
        /// the new one is appended, so a single transformation is replaced, while with several the
        /// new one goes after the rest. A clone with a null list gets a new list holding just this
        /// transformation.
        /// </summary>
        public static Widget GetUpdatedWidgetWithTransformation(Widget widget, PostTransformation transformation)
        {
            Widget newSpec = (Widget)widget.Clone();
            List<PostTransformation> trans = newSpec.PostTransformations;
            if (trans != null && trans.Count > 0)
            {
                trans.RemoveAt(0);
            }
            else
            {
                if (trans == null)
                {
                    trans = new List<PostTransformation>();
                    newSpec.PostTransformations = trans;
                }
            }
            trans.Add(transformation);
            return newSpec;
        }

        /// <summary>
        /// Linear regression starts with PeriodsToForecast 0, so
        /// IsLinearRegressionWithForecastEnabled stays false until a period count is set. The table
        /// argument is not read.
        /// </summary>
        public static Widget AddDefaultLinearRegression(Widget widget, IDataTable table)
        {
            LinearRegressionTransformation lrTransform = new LinearRegressionTransformation();
            lrTransform.PeriodsToForecast = 0;
            return DataSpevelviDex.GetUpdatedWidgetWithTransformation(widget, lrTransform);
        }

        /// <summary>
        /// Installs an outliers transformation as constructed; the table argument is not read.
        /// </summary>
        public static Widget AddDefaultOutliers(Widget widget, IDataTable table)
        {
            OutliersTransformation olTransform = new OutliersTransformation();
            return DataSpevelviDex.GetUpdatedWidgetWithTransformation(widget, olTransform);
        }

        /// <summary>
        /// Builds a fresh data spec for the widget's current settings and carries over what it can
        /// from the old one. Most settings get a type-specific empty spec, keep the ad hoc settings
        /// when old and new are both hierarchy specs, and copy columns from the previous spec. Grid
        /// settings, and single-row settings on non-XMLA data, get a grid spec. When the data is
        /// tabular, its columns are rebuilt from the old spec's deduplicated columns. Unknown
        /// settings give null.
        /// </summary>
        public static VisualizationDataSpec CreateVisualizationDataSpec(String contextId, Widget widget)
        {
            VisualizationSettings vizSettings = widget.VisualizationSettings;
            VisualizationDataSpec prevDataSpec = widget.VisualizationDataSpec;
            // && binds tighter than ||, so only SingleRowVisualizationSettings is tested against
            // IsXmla. Single-row settings on other data fall through to the grid branch.
            if (vizSettings is ChartVisualizationSettings || vizSettings is PivotVisualizationSettings ||
                vizSettings is GaugeVisualizationSettings || vizSettings is IndicatorVisualizationSettings ||
                vizSettings is IndicatorTargetVisualizationSettings || vizSettings is SparklineVisualizationSettings ||
                vizSettings is TreeMapVisualizationSettings || vizSettings is AssetVisualizationSettings ||
                vizSettings is DIYVisualizationSettings || vizSettings is ScriptVisualizationSettings ||
                vizSettings is ChoroplethMapVisualizationSettings ||
                vizSettings is ScatterMapVisualizationSettings || vizSettings is SingleRowVisualizationSettings && widget.DataSpec.IsXmla)
            {
                VisualizationDataSpec vizDataSpec = DataSpevelviDex.GetEmptyVisualizationDataSpec(vizSettings);

                // The ad hoc fields and expanded elements are carried over before column loading,
                // and only between two hierarchy specs.
                if (vizDataSpec is HierarchyVisualizationDataSpec && prevDataSpec is HierarchyVisualizationDataSpec)
                {
                    ((HierarchyVisualizationDataSpec)vizDataSpec).AdHocFields = ((HierarchyVisualizationDataSpec)prevDataSpec).AdHocFields;
                    ((HierarchyVisualizationDataSpec)vizDataSpec).AdHocExpandedElements = ((HierarchyVisualizationDataSpec)prevDataSpec).AdHocExpandedElements;
                }

                if (prevDataSpec != null)
                {
                    DataSpevelviDex.LoadColumnsFromPreviousVisualization(contextId, vizDataSpec, prevDataSpec);
                }

                return vizDataSpec;
            }
            else if (vizSettings is GridVisualizationSettings || vizSettings is SingleRowVisualizationSettings)
            {
                GridVisualizationDataSpec vizDataSpec = new GridVisualizationDataSpec();

                if (prevDataSpec != null && widget.DataSpec.IsTabular)
                {
                    AddTabularColumns(contextId, vizDataSpec.Columns, VisualizationDataSpec.RemoveDuplicatedColumns(prevDataSpec.GetAllColumns()));
                }

                return vizDataSpec;
            }
            return null;
        }

        /// <summary>
        /// Lets the new spec take what it accepts from the old one through InitializeFromOtherSpec.
        /// Then every aggregated date column without formatting gets the default formatting for its
        /// aggregation; columns that already have formatting keep it.
        /// </summary>
        private static void LoadColumnsFromPreviousVisualization(String contextId, VisualizationDataSpec newVizSpec, VisualizationDataSpec prevDataSpec)
        {

            newVizSpec.InitializeFromOtherSpec(prevDataSpec);

            CPList dcols = newVizSpec.GetAllColumns();
            for (int i = 0; i < dcols.Count; i++)
            {
                BaseColumnSpec col = (BaseColumnSpec)dcols[i];
                if (DataSpevelviDex.IsAggregatedDateColumn(col) && col.Formatting == null)
                {
                    col.Formatting = RPUIUtility.GetDefaultDateAggregationFormattingSpec(contextId, col.Name, col.Type, col.DateAggregation, false);
                }
            }
        }

        /// <summary>
        /// Maps settings to a new empty data spec of the matching kind. The chart types and gauge
        /// view types listed in the switches choose their spec. An unlisted chart or gauge type,
        /// and any settings type not checked here, fall through to a new pivot spec.
        /// </summary>
        private static VisualizationDataSpec GetEmptyVisualizationDataSpec(VisualizationSettings settings)
        {

            if (settings is ChartVisualizationSettings)
            {
                switch (((ChartVisualizationSettings)settings).ChartType)
                {
                    case DashboardChartType.Column:
                    case DashboardChartType.Bar:
                    case DashboardChartType.Line:
                    case DashboardChartType.Area:
                    case DashboardChartType.StackedColumn:
                    case DashboardChartType.StackedBar:
                    case DashboardChartType.StackedArea:
                    case DashboardChartType.StackedColumn100:
                    case DashboardChartType.StackedBar100:
                    case DashboardChartType.StackedArea100:
                    case DashboardChartType.Pie:
                    case DashboardChartType.Donut:
                    case DashboardChartType.RadialColumn:
                    case DashboardChartType.Spline:
                        {
                            return new CategoryVisualizationDataSpec();
                        }
                    case DashboardChartType.Range:
                        {
                            return new TimeSeriesVisualizationDataSpec();
                        }
                    case DashboardChartType.Scatter:
                    case DashboardChartType.SingleScatterGroup:
                    case DashboardChartType.RadialScatter:
                    case DashboardChartType.SingleRadialScatterGroup:
                        {
                            return new ScatterVisualizationDataSpec();
                        }
                    case DashboardChartType.Bubble:
                        {
                            return new BubbleVisualizationDataSpec();
                        }
                    case DashboardChartType.Financial:
                    case DashboardChartType.Candlestick:
                        {
                            return new FinancialVisualizationDataSpec();
                        }
                    case DashboardChartType.Composite:
                        {
                            return new CompositeChartVisualizationDataSpec();
                        }
                    case DashboardChartType.SingleCategoryLabel:
                    case DashboardChartType.SingleValueLabel:
                    case DashboardChartType.SingleCategoryValueLabel:
                        {
                            return new SingleValueLabelsVisualizationDataSpec();
                        }
                }
            }
            else if (settings is GaugeVisualizationSettings)
            {
                switch (((GaugeVisualizationSettings)settings).ViewType)
                {
                    case DashboardGaugeViewType.Radial:
                    case DashboardGaugeViewType.RadialHalf:
                        {
                            return new SingleGaugeVisualizationDataSpec();
                        }
                    case DashboardGaugeViewType.Linear:
                    case DashboardGaugeViewType.LinearHalf:
                        {
                            return new LinearGaugeVisualizationDataSpec();
                        }
                }
            }
            else if (settings is IndicatorTargetVisualizationSettings)
            {
                return new IndicatorTargetVisualizationDataSpec();
            }
            else if (settings is IndicatorVisualizationSettings)
            {
                return new IndicatorVisualizationDataSpec();
            }
            else if (settings is TreeMapVisualizationSettings)
            {
                return new TreeMapVisualizationDataSpec();
            }
            else if (settings is SparklineVisualizationSettings)
            {
                // Sparklines start with 12 periods and the colorized status icon indicator type.
                return new SparklineVisualizationDataSpec() { IndicatorType = DashboardIndicatorVisualizationType.DesktopLayoutForPerformanceColorizedStatusIcon, NumberOfPeriods = 12 };
            }
            else if (settings is AssetVisualizationSettings)
            {
                return new AssetVisualizationDataSpec();
            }
            else if (settings is ChoroplethMapVisualizationSettings)
            {
                return new ChoroplethMapVisualizationDataSpec();
            }
            else if (settings is ScatterMapVisualizationSettings)
            {
                return new ScatterMapVisualizationDataSpec();
            }

            return new PivotVisualizationDataSpec();
        }

        /// <summary>
        /// Converts old columns into grid columns, skipping calculated measures and columns without
        /// a tabular field. Each new column keeps the old conditional formatting. The old
        /// formatting is kept only when it suits the field type and the column is not an aggregated
        /// date; otherwise the field's default formatting is used. Example: a Number field that
        /// carried date formatting gets the default.
        /// </summary>
        private static void AddTabularColumns(String contextId, List<TabularColumnSpec> target, CPList src)
        {

            int size = src.Count;
            for (int i = 0; i < size; i++)
            {
                BaseColumnSpec column = (BaseColumnSpec)src[i];
                if (column is MeasureColumnSpec && ((MeasureColumnSpec)column).IsCalculated)
                {
                    continue;
                }
                Field field = column.TabularField;
                if (field == null)
                {
                    continue;
                }
                TabularColumnSpec spec = new TabularColumnSpec(VisualizationDataSpec.ColumnsSection, field);
                spec.ConditionalFormatting = column.ConditionalFormatting;
                if (DataSpevelviDex.IsCompatibleFormatting(field.FieldType, column.Formatting) && !DataSpevelviDex.IsAggregatedDateColumn(column))
                {
                    spec.Formatting = column.Formatting;
                }
                else
                {
                    spec.Formatting = RPUIUtility.GetDefaultFormattingSpec(contextId, field.FieldName, field.FieldType);
                }
                target.Add(spec);
            }
        }

        /// <summary>
        /// Non-date columns and measures are never counted as aggregated; only date-typed dimension
        /// columns with a summarization field are.
        /// </summary>
        private static bool IsAggregatedDateColumn(BaseColumnSpec col)
        {
            if (!DashboardModelUtils.IsDateBasedDataType(col.Type))
            {
                return false;
            }

            // new date columns get added to be active and aggregated by default
            return col is DimensionColumnSpec && ((DimensionColumnSpec)col).SummarizationField != null;
        }

        /// <summary>
        /// Date, DateTime and Time need a DateFormattingSpec, Number needs a NumberFormattingSpec,
        /// and Text needs no formatting at all. Any other type is never compatible, so
        /// AddTabularColumns always gives such columns the default formatting.
        /// </summary>
        public static bool IsCompatibleFormatting(DashboardDataType type, FormattingSpec formatting)
        {
            switch (type)
            {
                case DashboardDataType.Date:
                case DashboardDataType.DateTime:
                case DashboardDataType.Time:
                    {
                        return (formatting is DateFormattingSpec);
                    }
                case DashboardDataType.Number:
                    {
                        return (formatting is NumberFormattingSpec);
                    }
                case DashboardDataType.Text:
                    {
                        return (formatting == null);
                    }
                default:
                    {
                        return false;
                    }
            }
        }
    }
}
