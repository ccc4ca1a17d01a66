/*
 * Feeds the pivot field editor grid. It splits a flat list of column specs into grid sections,
 * adds placeholder rows for adding fields, hierarchy levels and data filters, and chooses the cell
 * for every row and section header. Grid sections run as an optional map section at index 0, then
 * one section per entry of _fieldSections, then an optional data filter section last. Most methods
 * turn a grid section into a _fieldSections index by subtracting one when the map section exists.
 * SetDataAndSections stores the configuration that ProcessSections reads to build SectionKeys and
 * SectionData and to set _mapSection and _dataFilterSection. Hierarchy sections get an extra add
 * row at _hierarchyDepth, and paths at or past that row are shifted back by one before they reach
 * the base class's data.
 */
namespace Infragistics
{
    using System;
    using global::Reveal.Sdk;
    using global::Reveal.Sdk.Data;
    using Infragistics.Controls.Layouts;
    using Infragistics.Reveal.DataLayer.Api;
    using Infragistics.ReportPlus.DashboardModel;
    using Infragistics.ReportPlus.DataLayer;
    using Infragistics.ReportPlus.Visualizations.Core;

    /// <summary>
    /// Row counts from the base class are treated as loaded field rows. The overrides here add the
    /// synthetic add, hierarchy and filter rows on top of them, and map paths back before
    /// delegating.
    /// </summary>
    public class RPEditorPivotDSH : CPGridViewSingleFieldMultiColumnDataSourceHelper
    {
        /// <summary>
        /// Marked [Weak]. GetVizFilters, GetWidgetWrapper and IsPostCalculationSupported allow it
        /// to be null, while GetSectionHeaderCell dereferences it directly for field sections.
        /// </summary>
        [Weak]
        private WidgetEditorDelegate _editorDelegate;

        /// <summary>
        /// Passed to each RPEditorFilterFieldCell together with _filterRemoved; this class never
        /// invokes either block itself.
        /// </summary>
        private DoubleObjectBlock _fieldUpdated;

        private ObjectBlock _filterRemoved;

        /// <summary>
        /// Both this and _updatePivotAction are handed to the add cells that GetCell creates for
        /// field, hierarchy and filter add rows.
        /// </summary>
        private ObjectBlock _showFieldListAction;
        private ObjectBlock _updatePivotAction;
        /// <summary>
        /// Given only to section header cells, which offer calculated-field creation.
        /// </summary>
        private ObjectBlock _postCalcFieldAction;
        /// <summary>
        /// Given to the map picker cell created for the map section.
        /// </summary>
        private ObjectBlock _mapUpdated;

        /// <summary>
        /// Stays null until SetProviderMetadata is called; while null, IsPostCalculationSupported
        /// leaves the decision to the editor delegate.
        /// </summary>
        private Infragistics.ReportPlus.DataLayer.Api.ProviderMetadata _providerMetadata;

        private readonly IDataClientFactory dataClientFactory;

        private bool _supportsNumericAggregation;
        private bool _supportsDateAggregation;
        private bool _supportsDataFilters;
        private bool _supportsFixedLines;
        /// <summary>
        /// Section descriptions in grid order. Entry i belongs to grid section i, or to grid
        /// section i + 1 when the map section exists.
        /// </summary>
        private CPList _fieldSections;
        /// <summary>
        /// Grid index of the data filter section, set by ProcessSections to the last section key
        /// when filters are supported, otherwise -1.
        /// </summary>
        private int _dataFilterSection;
        /// <summary>
        /// Row at which hierarchy sections show their add-hierarchy row; rows at or after it map to
        /// data one index earlier.
        /// </summary>
        private int _hierarchyDepth;
        /// <summary>
        /// Filter columns shown in the data filter section; ProcessSections assigns this list to
        /// that section's SectionData entry.
        /// </summary>
        private CPList _filteredFields;
        private bool _supportsMapSelection;
        /// <summary>
        /// 0 when map selection is supported, otherwise -1. Because -1 matches no grid section,
        /// every comparison against it is false when there is no map.
        /// </summary>
        private int _mapSection;
        private string _selectedMap;

        public RPEditorPivotDSH(IDataClientFactory dataClientFactory, CPGridViewColumnDefinition columnDefinition
            , ObjectBlock updatePivotAction, ObjectBlock showFieldListAction, ObjectBlock filterRemoved, DoubleObjectBlock fieldUpdated
            , WidgetEditorDelegate editorDelegate, ObjectBlock postCalcFieldAction, ObjectBlock mapUpdated)
            : base(columnDefinition)
        {
            this.dataClientFactory = dataClientFactory;
            this._showFieldListAction = showFieldListAction;
            this._updatePivotAction = updatePivotAction;
            this._filterRemoved = filterRemoved;
            this._fieldUpdated = fieldUpdated;
            this._editorDelegate = editorDelegate;
            this._postCalcFieldAction = postCalcFieldAction;
            this._mapUpdated = mapUpdated;

            // Headers stay enabled for every section; HeightForSectionHeader collapses individual
            // headers to zero height instead.
            this.AlwaysDisplaySectionHeaders = true;

            this.SectionHeaderHeightListener = new CPGridViewRowHeightBlock((r, s) => this.HeightForSectionHeader(r, s));
        }

        /// <summary>
        /// Starts from the loaded rows and adds synthetic ones. Example: a field section with
        /// MinSize 3, MaxSize -1 and one field gets 1 + 2 add rows. If it also allows hierarchy and
        /// can add a level, it gets one more row, giving 4.
        /// </summary>
        public override int GetNumberOfRowsInSection(int section)
        {
            int count = base.GetNumberOfRowsInSection(section);

            if (section == this._dataFilterSection)
            {
                // The filter section always ends with one add-filter row.
                ++count;
            }
            else if (section == this._mapSection)
            {
                // The map section holds exactly one picker row, whatever the base count says.
                return 1;
            }
            else
            {
                if (this.SectionSupportsAddRow(section))
                {
                    // Adds at least one add row, and more when the section is below its minimum
                    // size.
                    count += this.GetMissingRequiredFields(section);
                }

                if (this.SectionSupportsHierarchy(section) && this.SectionSupportsAddHierarchyRow(section))
                {
                    ++count;
                }
            }

            return count;
        }

        /// <summary>
        /// Counts base rows without any synthetic rows, except that the map section reports its
        /// single row. IsAddRowCell treats rows at or past this count as add rows.
        /// </summary>
        private int GetNumberOfLoadedRowsInSection(int section)
        {
            if (section == this._mapSection)
            {
                return 1;
            }

            return base.GetNumberOfRowsInSection(section);
        }

        private string GetPlaceholderLocalizationKeyForSection(int section)
        {
            if (section == this._mapSection)
            {
                return null;
            }

            // Removes the map offset; the data filter section then lands on an index equal to the
            // section count and gets null.
            int adjustedSection = this._mapSection != -1 ? section - 1 : section;

            if (adjustedSection < this._fieldSections.Count)
            {
                return ((VisualizationEditorSectionInfo)this._fieldSections[adjustedSection]).PlaceholderLocalizationKey;
            }

            return null;
        }

        /// <summary>
        /// Parameter r is not used, so the height depends only on the section. Returns the theme's
        /// small hit size, or 0 for a field section whose info hides its header. That matches
        /// GetSectionHeaderCell returning null for such a section.
        /// </summary>
        public virtual double HeightForSectionHeader(int r, int s)
        {
            double sectionHeaderHeight = this.CurrentTheme.SmallHitSize;

            if (s == this._mapSection)
            {
                return sectionHeaderHeight;
            }

            VisualizationEditorSectionInfo vizSection = this.GetVizSection(s);

            if (vizSection != null && !vizSection.ShowSectionHeader)
            {
                return 0;
            }

            return sectionHeaderHeight;
        }

        /// <summary>
        /// Synthetic rows have no data object. A row inside the counted rows but without data gets
        /// the marker string "newCell" instead of null; rows past the count stay null.
        /// </summary>
        public override object ResolveDataObjectForRow(CPCellPath path)
        {
            object value = this.LookupObjectforPath((CPRowPath)path);

            if (value == null && GetNumberOfRowsInSection(((CPRowPath)path).SectionIndex) > ((CPRowPath)path).RowIndex)
            {
                value = "newCell";
            }

            return value;
        }

        /// <summary>
        /// Returns null for the data filter section and any index past the field sections. The map
        /// section would map to index -1 here, so callers must exclude it first.
        /// </summary>
        public VisualizationEditorSectionInfo GetVizSection(int section)
        {
            if (this._mapSection != -1)
            {
                section -= 1;
            }

            if (section >= this._fieldSections.Count)
            {
                return null;
            }

            return (VisualizationEditorSectionInfo)this._fieldSections[section];
        }

        /// <summary>
        /// Returns the first real (non-dummy) field only when it is a date-typed dimension. It
        /// returns null for unknown sections, sections holding only dummies, or any other kind of
        /// first field.
        /// </summary>
        public DimensionColumnSpec GetDateHierarchyField(string sectionId)
        {
            CPList fields = this.SectionData.ContainsKey(sectionId) ? (CPList)this.SectionData[sectionId] : null;
            if (null == fields)
            {
                return null;
            }

            BaseColumnSpec baseColumn = GetFirstNonDummyField(fields);
            if (baseColumn != null
                && DashboardModelUtils.IsDateBasedDataType(baseColumn.Type)
                && baseColumn is DimensionColumnSpec)
            {
                return (DimensionColumnSpec)baseColumn;
            }
            return null;
        }

        public bool SectionIdSupportsHierarchy(string sectionId)
        {
            int sectionIndex = -1;
            for (int i = 0, icount = this._fieldSections.Count; i < icount; i++)
            {
                if (((VisualizationEditorSectionInfo)this._fieldSections[i]).SectionId == sectionId)
                {
                    sectionIndex = this._mapSection != -1 ? i + 1 : i;
                    break;
                }
            }

            // Unknown section ids are treated as not supporting hierarchy. The loop index is turned
            // into a grid section by adding the map offset.
            return sectionIndex >= 0 ? this.SectionSupportsHierarchy(sectionIndex) : false;
        }

        /// <summary>
        /// Only fields sharing the identifier of the list's first entry count, so date levels of
        /// other columns are ignored, and dummy entries are skipped. Example: with fields
        /// [OrderDate at Year, OrderDate at Month], Month is reported as used and Quarter as
        /// unused.
        /// </summary>
        public bool IsDateAggregationUsed(string sectionId, DashboardDateAggregationType aggregation)
        {
            CPList fields = this.SectionData.ContainsKey(sectionId) ? (CPList)this.SectionData[sectionId] : null;
            if (null == fields || fields.Count == 0)
            {
                return false;
            }

            string fieldId = ((BaseColumnSpec)fields[0]).Identifier;

            for (int i = 0, icount = fields.Count; i < icount; i++)
            {
                BaseColumnSpec field = (BaseColumnSpec)fields[i];
                if (field is RPDummyColumnSpec)
                {
                    continue;
                }
                if (field.Identifier == fieldId
                    && DashboardModelUtils.IsDateBasedDataType(field.Type)
                    && field.DateAggregation == aggregation)
                {
                    return true;
                }
            }

            return false;
        }

        /// <summary>
        /// True when the section allows hierarchy, already has loaded rows, and its first real
        /// field is date-typed.
        /// </summary>
        public bool IsDateHierarchy(string sectionId)
        {
            if (!this.SectionIdSupportsHierarchy(sectionId))
            {
                return false;
            }

            CPList fields = this.SectionData.ContainsKey(sectionId) ? (CPList)this.SectionData[sectionId] : null;
            if (null == fields)
            {
                return false;
            }
            BaseColumnSpec baseColumn = GetFirstNonDummyField(fields);
            return baseColumn != null && DashboardModelUtils.IsDateBasedDataType(baseColumn.Type);
        }

        /// <summary>
        /// Converts a grid section to its section id first; the map and data filter sections are
        /// never date hierarchies.
        /// </summary>
        public bool IsDateHierarchySection(int section)
        {
            if (section == this._mapSection || section == this._dataFilterSection)
            {
                return false;
            }

            int sectionIndex = this._mapSection != -1 ? section - 1 : section;

            if (sectionIndex < this._fieldSections.Count)
            {
                VisualizationEditorSectionInfo sectionInfo = (VisualizationEditorSectionInfo)this._fieldSections[sectionIndex];

                return this.IsDateHierarchy(sectionInfo.SectionId);
            }

            return false;
        }

        /// <summary>
        /// A section counts as empty when it has no list, no entries, or only dummy placeholder
        /// entries.
        /// </summary>
        public bool IsEmptySection(string sectionId)
        {
            CPList fields = this.SectionData.ContainsKey(sectionId) ? (CPList)this.SectionData[sectionId] : null;
            return null == fields || fields.Count == 0 || null == this.GetFirstNonDummyField(fields);
        }

        /// <summary>
        /// Proposes the date level for a new hierarchy row, returned as its serialized string. It
        /// first tries the level after the deepest existing level of the same field. If that
        /// deepest level is already the type's last level, it scans from the first level for one
        /// not yet used, and returns null when every level is taken.
        /// </summary>
        public string GetNextDateAggregation(string sectionId)
        {
            if (!this.SectionIdSupportsHierarchy(sectionId))
            {
                return null;
            }

            CPList fields = this.SectionData.ContainsKey(sectionId) ? (CPList)this.SectionData[sectionId] : null;
            if (null == fields)
            {
                return null;
            }
            BaseColumnSpec firstNonDummy = GetFirstNonDummyField(fields);
            if (firstNonDummy != null && DashboardModelUtils.IsDateBasedDataType(firstNonDummy.Type))
            {
                // Searching from the end finds the deepest level of that field. The result cannot
                // be null here, because firstNonDummy itself matches the identifier.
                BaseColumnSpec lastNonDummy = GetLastNonDummyField(fields, firstNonDummy.Identifier);
                DashboardDataType dataType = lastNonDummy.Type;
                if (!DashboardModelUtils.IsLastDateAggregation(dataType, lastNonDummy.DateAggregation))
                {
                    return DashboardEnumSerialization.WriteDateAggregationType(DashboardModelUtils.GetNextDateAggregation(dataType, lastNonDummy.DateAggregation));
                }
                else
                {
                    // The scan ends at the type's last level, so the loop always terminates.
                    DashboardDateAggregationType aggregation = DashboardModelUtils.GetFirstDateAggregation(dataType);
                    while (true)
                    {
                        if (!this.IsDateAggregationUsed(sectionId, aggregation))
                        {
                            return DashboardEnumSerialization.WriteDateAggregationType(aggregation);
                        }

                        if (DashboardModelUtils.IsLastDateAggregation(dataType, aggregation))
                        {
                            break;
                        }

                        aggregation = DashboardModelUtils.GetNextDateAggregation(dataType, aggregation);
                    }
                }
            }
            return null;
        }

        /// <summary>
        /// Finds where a new level goes so levels stay in order: the first index holding a dummy or
        /// a level after agg. Example: with levels [A, C], a type order A, B, C and agg B, A is not
        /// after B but C is, so 1 is returned. The result is the field count when nothing
        /// qualifies, and 0 for unknown or non-hierarchy sections.
        /// </summary>
        public int GetInsertIndexForDateAggregation(string sectionId, DashboardDateAggregationType agg)
        {
            if (!this.SectionIdSupportsHierarchy(sectionId))
            {
                return 0;
            }

            CPList fields = this.SectionData.ContainsKey(sectionId) ? (CPList)this.SectionData[sectionId] : null;
            if (null == fields)
            {
                return 0;
            }

            int iCount = fields.Count;
            int i = 0;
            for (; i < iCount; i++)
            {
                BaseColumnSpec field = (BaseColumnSpec)fields[i];
                if (field is RPDummyColumnSpec || IsDateAggregationAfter(field.Type, agg, field.DateAggregation))
                {
                    break;
                }
            }

            return i;
        }

        /// <summary>
        /// Unlike the other lookups, this compares DateAggregation on every entry, dummies
        /// included, and ignores the field identifier. It returns -1 when nothing matches or the
        /// section has no hierarchy.
        /// </summary>
        public int GetIndexForDateAggregation(string sectionId, DashboardDateAggregationType agg)
        {
            if (!this.SectionIdSupportsHierarchy(sectionId))
            {
                return -1;
            }

            CPList fields = this.SectionData.ContainsKey(sectionId) ? (CPList)this.SectionData[sectionId] : null;
            if (null == fields)
            {
                return -1;
            }

            for (int i = 0, iCount = fields.Count; i < iCount; i++)
            {
                BaseColumnSpec field = (BaseColumnSpec)fields[i];
                if (agg == field.DateAggregation)
                {
                    return i;
                }
            }

            return -1;
        }

        /// <summary>
        /// Walks the level sequence of fieldType forward from agg. It returns true only when
        /// candidate appears strictly after agg, so a candidate equal to agg gives false.
        /// </summary>
        private static bool IsDateAggregationAfter(DashboardDataType fieldType, DashboardDateAggregationType agg, DashboardDateAggregationType candidate)
        {
            DashboardDateAggregationType next = agg;
            while (!DashboardModelUtils.IsLastDateAggregation(fieldType, next))
            {
                next = DashboardModelUtils.GetNextDateAggregation(fieldType, next);
                if (next == candidate)
                {
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Returns null when the list is empty or holds only dummy entries.
        /// </summary>
        private static BaseColumnSpec GetFirstNonDummyField(CPList fields)
        {
            for (int i = 0, iCount = fields.Count; i < iCount; i++)
            {
                BaseColumnSpec field = (BaseColumnSpec)fields[i];
                if (field is RPDummyColumnSpec)
                {
                    continue;
                }
                return field;
            }
            return null;
        }

        /// <summary>
        /// Scans backwards, skipping dummies, for the last entry with the given identifier; returns
        /// null if there is none.
        /// </summary>
        private static BaseColumnSpec GetLastNonDummyField(CPList fields, string fieldId)
        {
            for (int i = fields.Count - 1; i >= 0; i--)
            {
                BaseColumnSpec field = (BaseColumnSpec)fields[i];
                if (field is RPDummyColumnSpec)
                {
                    continue;
                }
                if (field.Identifier == fieldId)
                {
                    return field;
                }
            }
            return null;
        }

        /// <summary>
        /// Supports hierarchy only when the section info allows it and the section already has at
        /// least one loaded row, so an empty section shows no hierarchy rows. Map, filter and
        /// out-of-range sections return false.
        /// </summary>
        public bool SectionSupportsHierarchy(int section)
        {
            if (section == this._mapSection)
            {
                return false;
            }
            int originalSection = section;

            if (this._mapSection != -1)
            {
                section -= 1;
            }

            if (section < _fieldSections.Count)
            {
                if (!((VisualizationEditorSectionInfo)this._fieldSections[section]).HierarchyAllowed)
                {
                    return false;
                }
                return base.GetNumberOfRowsInSection(originalSection) > 0;
            }
            return false;
        }

        /// <summary>
        /// For a date hierarchy, another level can be added while some level of the field's date
        /// type is still unused. For any other hierarchy, adding is allowed whenever the section
        /// has loaded rows.
        /// </summary>
        public bool SectionSupportsAddHierarchyRow(int section)
        {
            if (section == this._mapSection)
            {
                return false;
            }

            int originalSection = section;

            if (this._mapSection != -1)
            {
                section -= 1;
            }

            if (section < _fieldSections.Count)
            {
                var sectionInfo = (VisualizationEditorSectionInfo)this._fieldSections[section];
                if (!sectionInfo.HierarchyAllowed)
                {
                    return false;
                }

                DimensionColumnSpec dateHierarchyField = GetDateHierarchyField(sectionInfo.SectionId);
                if (dateHierarchyField != null)
                {
                    DashboardDataType dataType = dateHierarchyField.Type;
                    DashboardDateAggregationType aggregation = DashboardModelUtils.GetFirstDateAggregation(dataType);
                    while (true)
                    {
                        if (!this.IsDateAggregationUsed(sectionInfo.SectionId, aggregation))
                        {
                            return true;
                        }

                        if (DashboardModelUtils.IsLastDateAggregation(dataType, aggregation))
                        {
                            break;
                        }

                        aggregation = DashboardModelUtils.GetNextDateAggregation(dataType, aggregation);
                    }

                    return false;
                }
                return base.GetNumberOfRowsInSection(originalSection) > 0;
            }
            return false;
        }

        /// <summary>
        /// Map: never. Filters: always. Field sections: while below MaxSize, where -1 means
        /// unbounded. Example: MaxSize 2 with two fields returns false, so no add row appears.
        /// </summary>
        public bool SectionSupportsAddRow(int section)
        {
            if (section == this._mapSection)
            {
                return false;
            }
            else if (this._dataFilterSection == section)
            {
                return true;
            }
            else
            {
                int sectionIndex = this._mapSection != -1 ? section - 1 : section;
                if (sectionIndex < this._fieldSections.Count)
                {
                    VisualizationEditorSectionInfo sectionInfo = (VisualizationEditorSectionInfo)this._fieldSections[sectionIndex];

                    int actualCount = base.GetNumberOfRowsInSection(section);
                    return sectionInfo.MaxSize == -1 || actualCount < sectionInfo.MaxSize;
                }

                return false;
            }
        }

        /// <summary>
        /// Gives the number of add rows a field section shows. Below MaxSize, it is MinSize minus
        /// the current count when MinSize is above 1 and not yet met, otherwise 1; a full section
        /// gets 0. Example: MinSize 3 with one field gives 2; MinSize 3 with four fields gives 1.
        /// </summary>
        public int GetMissingRequiredFields(int section)
        {
            if (section == this._mapSection)
            {
                return 0;
            }
            else if (this._dataFilterSection == section)
            {
                return 1;
            }
            else
            {
                int sectionIndex = this._mapSection != -1 ? section - 1 : section;
                if (sectionIndex < this._fieldSections.Count)
                {
                    VisualizationEditorSectionInfo sectionInfo = (VisualizationEditorSectionInfo)this._fieldSections[sectionIndex];

                    int actualCount = base.GetNumberOfRowsInSection(section);

                    if (sectionInfo.MaxSize == -1 || actualCount < sectionInfo.MaxSize)
                    {
                        int missingCount = sectionInfo.MinSize;
                        if (missingCount > 1 && actualCount < missingCount)
                        {
                            return missingCount - actualCount;
                        }

                        return 1;
                    }
                }
                return 0;
            }
        }

        /// <summary>
        /// Picks the cell in priority order: map picker, add row (filter or field), hierarchy rows,
        /// then filter field. Anything still unresolved falls back to the base class, using a path
        /// that may have been shifted past the add-hierarchy row. Cells are reused by identifier,
        /// so data and flags are set again on every call.
        /// </summary>
        public override CPGridViewCellBase GetCell(CPGridView gridView, CPCellPath path)
        {
            CPGridViewCellBase cell = null;
            bool isHierarchy = false;
            if (((CPRowPath)path).SectionIndex == this._mapSection)
            {
                cell = gridView.DequeueReusableCellWithIdentifier(path.Identifier);
                if (null == cell)
                {
                    cell = new RPEditorPivotMapCell(ContextId, path.Identifier, this._mapUpdated);
                }
                ((RPEditorPivotMapCell)cell).SetWidgetType(GetWidgetWrapper().WidgetType);
                cell.Data = this._selectedMap;
            }
            else if (SectionSupportsAddRow(((CPRowPath)path).SectionIndex) && IsAddRowCell(((CPRowPath)path).SectionIndex, ((CPRowPath)path).RowIndex))
            {
                if (((CPRowPath)path).SectionIndex == this._dataFilterSection)
                {
                    cell = gridView.DequeueReusableCellWithIdentifier("addFilterCell");
                    if (null == cell)
                    {
                        cell = new RPEditorPivotAddDataFilterCell(ContextId, "addFilterCell", _editorDelegate, _updatePivotAction, _showFieldListAction);
                    }
                }
                else
                {
                    cell = gridView.DequeueReusableCellWithIdentifier("addCell");
                    if (null == cell)
                    {
                        cell = new RPEditorPivotAddCell(ContextId, "addCell", false, false, _updatePivotAction, _showFieldListAction);
                    }
                    ((RPEditorPivotAddCell)cell).PlaceholderLocalizationKey = GetPlaceholderLocalizationKeyForSection(((CPRowPath)path).SectionIndex);
                }
                // Add cells carry the section key as their data, and the same key is used in the
                // accessibility name.
                cell.Data = this.ResolveSectionKey(((CPRowPath)path).SectionIndex);
                UIUtility.SetAccessibilityName(cell, "addCell_", (string)cell.Data);
            }
            else if (SectionSupportsHierarchy(((CPRowPath)path).SectionIndex))
            {
                // The row at _hierarchyDepth is the add-hierarchy row. It becomes a date-level
                // adder when the section's first real field is date-typed.
                if (((CPRowPath)path).RowIndex == _hierarchyDepth && SectionSupportsAddHierarchyRow(((CPRowPath)path).SectionIndex))
                {
                    bool isDateHierarchy = IsDateHierarchySection(((CPRowPath)path).SectionIndex);
                    string identifier = isDateHierarchy ? "dateHierarchyCell" : "hierarchyCell";
                    cell = gridView.DequeueReusableCellWithIdentifier(identifier);
                    if (null == cell)
                    {
                        cell = new RPEditorPivotAddCell(ContextId, identifier, true, isDateHierarchy
                            , _updatePivotAction, _showFieldListAction);
                    }
                    cell.Data = this.ResolveSectionKey(((CPRowPath)path).SectionIndex);
                    UIUtility.SetAccessibilityName(cell, "hierarchyCell");
                }
                else if (((CPRowPath)path).RowIndex > _hierarchyDepth)
                {
                    if (SectionSupportsAddHierarchyRow(((CPRowPath)path).SectionIndex))
                    {
                        path = AdjustPathForHiearchyDepth(path);
                    }
                }
                else if (((CPRowPath)path).RowIndex != 0 && ((CPRowPath)path).RowIndex != _hierarchyDepth)
                {
                    isHierarchy = true;
                }
            }
            else if (((CPRowPath)path).SectionIndex == this._dataFilterSection)
            {
                cell = gridView.DequeueReusableCellWithIdentifier(path.Identifier);
                if (null == cell)
                {
                    cell = new RPEditorFilterFieldCell(this.dataClientFactory, ContextId, path.Identifier, this._fieldUpdated, this._filterRemoved, this._editorDelegate);
                }
                object data = this.ResolveDataObjectForRow(path);
                cell.Data = data;
                // Hierarchy/dateaggregation conditions shouldn't either be relevant for filters.
                bool isDateAggregatable = data is MeasureColumnSpec measure && measure.Aggregation != MeasureAggregation.None;
                var filterCell = (RPEditorFilterFieldCell)cell;
                filterCell.SetIsHierarchy(false);
                filterCell.SetAggregatable(isDateAggregatable);
                filterCell.SetDateAggregatable(false);
            }
            if (null == cell)
            {
                cell = base.GetCell(gridView, path);
                // A base cell without data yields null rather than an empty cell.
                if (null == cell.Data)
                {
                    return null;
                }
                var pivotCell = (RPEditorPivotFieldCell)cell;
                pivotCell.SetIsHierarchy(isHierarchy);
                // Numeric and date aggregation options depend on both the editor-wide flags and
                // the section's own permissions.
                pivotCell.SetAggregatable(SupportsNumericAggregation(((CPRowPath)path).SectionIndex, cell.Data));
                pivotCell.SetDateAggregatableSection(SupportsDateAggregation(((CPRowPath)path).SectionIndex));
            }
            return cell;
        }

        /// <summary>
        /// In hierarchy sections only the final row is the add row, because the add-hierarchy row
        /// sits inside the list. Elsewhere every row past the loaded rows is an add row, which
        /// covers sections with several required-field rows.
        /// </summary>
        private bool IsAddRowCell(int sectionIndex, int rowIndex)
        {
            if (this.SectionSupportsHierarchy(sectionIndex))
            {
                return rowIndex == this.GetNumberOfRowsInSection(sectionIndex) - 1;
            }
            return rowIndex >= this.GetNumberOfLoadedRowsInSection(sectionIndex);
        }

        /// <summary>
        /// Lets callers map a grid path to a data path for any section; non-hierarchy sections are
        /// returned unchanged.
        /// </summary>
        public CPCellPath EnsurePathBecauseOfHiearchy(CPCellPath path)
        {
            if (this.SectionSupportsHierarchy(((CPRowPath)path).SectionIndex))
            {
                path = AdjustPathForHiearchyDepth(path);
            }
            return path;
        }

        public int GetHierarchyDepth()
        {
            return this._hierarchyDepth;
        }

        /// <summary>
        /// Moves rows at or after _hierarchyDepth up by one to skip the synthetic add-hierarchy
        /// row. Example: with depth 2, row 3 becomes row 2 and row 1 is unchanged.
        /// </summary>
        private CPCellPath AdjustPathForHiearchyDepth(CPCellPath path)
        {
            if (((CPRowPath)path).RowIndex >= this._hierarchyDepth)
            {
                path = new CPCellPath(((CPRowPath)path).RowIndex - 1, ((CPRowPath)path).SectionIndex, path.ColumnIndex);
            }
            return path;
        }

        /// <summary>
        /// Both paths are adjusted according to the source section's hierarchy status before the
        /// move. The caller gets back the unadjusted destination path.
        /// </summary>
        public override CPCellPath MoveItem(CPCellPath from, CPCellPath to)
        {
            CPCellPath adjust = to;
            if (this.SectionSupportsHierarchy(((CPRowPath)from).SectionIndex))
            {
                from = AdjustPathForHiearchyDepth(from);
                to = AdjustPathForHiearchyDepth(to);
            }

            base.MoveItem(from, to);
            return adjust;
        }

        /// <summary>
        /// Stores the settings, including the section list, map and filter options, that
        /// ProcessSections reads along with Data. Data is assigned after all other fields.
        /// </summary>
        public void SetDataAndSections(DataSpec dataSpec, CPList data, CPList sections
            , bool supportsDataFilters, bool supportsDateAggregation, bool supportsNumericAggregation, bool supportsFixedLines, bool supportsMaps
            , int hierarchyDepth, CPList filteredFields, string selectedMap)
        {
            this._hierarchyDepth = hierarchyDepth;
            this._fieldSections = sections;
            this._supportsDateAggregation = supportsDateAggregation;
            this._supportsDataFilters = supportsDataFilters;
            this._supportsNumericAggregation = supportsNumericAggregation;
            this._supportsFixedLines = supportsFixedLines;
            this._supportsMapSelection = supportsMaps;
            this._selectedMap = selectedMap;
            this._filteredFields = filteredFields;
            this.Data = data;

            // The map store is initialized here so the Location header's later WhenReady lookup in
            // GetSectionHeaderCell has a store to wait on.
            if (this._supportsMapSelection)
            {
                MapFileDataStore.Initialize();
            }
        }

        /// <summary>
        /// Creates the list on first use; duplicate columns are not checked.
        /// </summary>
        public void AddFilter(RPDummyColumnSpec col)
        {
            if (this._filteredFields == null)
            {
                this._filteredFields = new CPList();
            }
            this._filteredFields.Add(col);
        }

        /// <summary>
        /// Removing data that is not in the list does nothing.
        /// </summary>
        public void RemoveFilter(object data)
        {
            if (this._filteredFields != null && this._filteredFields.Contains(data))
            {
                this._filteredFields.Remove(data);
            }
        }

        public void SetMap(string map)
        {
            this._selectedMap = map;
        }

        public string GetMap()
        {
            return this._selectedMap;
        }

        /// <summary>
        /// False for anything that is not a column spec, and for columns whose aggregation the
        /// widget's data spec disables in this section. Otherwise it needs both the editor-wide
        /// flag and the section's permission.
        /// </summary>
        public bool SupportsNumericAggregation(int section, object data)
        {
            if (data == null || !(data is BaseColumnSpec))
            {
                return false;
            }
            VisualizationDataSpec visDataSpec = this._editorDelegate?.GetWidgetProxy().Widget.VisualizationDataSpec;
            if (visDataSpec != null && visDataSpec.IsAggregationDisabledForColumn((BaseColumnSpec)data, GetVizSection(section).SectionId))
            {
                return false;
            }

            return this._supportsNumericAggregation && GetVizSection(section).NumericAggregationAllowed;
        }

        /// <summary>
        /// Both the editor-wide flag and the section info must allow date aggregation.
        /// </summary>
        public bool SupportsDateAggregation(int section)
        {
            return this._supportsDateAggregation && GetVizSection(section).DateAggregationAllowed;
        }

        /// <summary>
        /// Rebuilds section keys in grid order (map, field sections, filters) and distributes
        /// columns by their Location. Only the map and field keys get fresh empty lists. The filter
        /// key is added after that loop, so it keeps _filteredFields as its data.
        /// </summary>
        protected override void ProcessSections()
        {
            CPDictionary qidToSection = new CPDictionary();

            string mapGroupingId = EMLocalizationKeys.Map;

            if (this._supportsMapSelection)
            {
                this.SectionKeys.Add(mapGroupingId);
                if (this._selectedMap != null)
                {
                    this.SectionData[mapGroupingId] = this._selectedMap;
                }
                // Records the map section's grid index so the other methods can check for it and
                // shift field sections past it.
                this._mapSection = 0;
            }
            else
            {
                this._mapSection = -1;
            }


            if (this._fieldSections != null)
            {
                for (int i = 0; i < this._fieldSections.Count; i++)
                {
                    VisualizationEditorSectionInfo sectionInfo = (VisualizationEditorSectionInfo)_fieldSections[i];
                    this.SectionKeys.Add(sectionInfo.SectionId);
                    qidToSection[sectionInfo.SectionId] = sectionInfo;
                }
            }

            string dataFilterGroupingId = EMLocalizationKeys.DataFilters;
            // Captured before the filter key is added, so the loop below cannot replace the filter
            // list.
            int sectionCount = this.SectionKeys.Count;
            for (int i = 0; i < sectionCount; i++)
            {
                string key = (string)this.SectionKeys[i];
                this.SectionData[key] = new CPList();
            }

            if (this._supportsDataFilters)
            {
                if (this._filteredFields == null)
                {
                    this._filteredFields = new CPList();
                }

                this.SectionKeys.Add(dataFilterGroupingId);
                this.SectionData[dataFilterGroupingId] = this._filteredFields;
                // The filter section is the last key, after the map and every field section.
                this._dataFilterSection = this.SectionKeys.Count - 1;
            }
            else
            {
                this._dataFilterSection = -1;
            }


            // A column whose Location matches no section key is left out of every section.
            if (this.Data != null)
            {
                sectionCount = this.Data.Count;
                for (int i = 0; i < sectionCount; i++)
                {
                    BaseColumnSpec col = (BaseColumnSpec)this.Data[i];
                    string loc = col.Location;
                    if (this.SectionData.ContainsKey(loc))
                    {
                        ((CPList)this.SectionData[loc]).Add(col);
                    }
                }
            }
        }

        /// <summary>
        /// The editor delegate can refuse post-calculated fields. Without provider metadata they
        /// are allowed; with metadata, the provider's flag decides.
        /// </summary>
        public bool IsPostCalculationSupported()
        {
            if (this._editorDelegate != null && !this._editorDelegate.CanAddPostCalculatedFields())
            {
                return false;
            }

            return this._providerMetadata == null || this._providerMetadata.PostCalculatedFieldsSupported;
        }

        public void SetProviderMetadata(Infragistics.ReportPlus.DataLayer.Api.ProviderMetadata metadata)
        {
            this._providerMetadata = metadata;
        }

        /// <summary>
        /// Builds a header according to the kind of section: map, field section or data filter.
        /// Returns null for a field section whose info hides its header, matching the zero height
        /// from HeightForSectionHeader.
        /// </summary>
        public override CPGridViewCellBase GetSectionHeaderCell(CPGridView gridView, int section)
        {
            RPEditorPivotSectionHeaderCell cell = (RPEditorPivotSectionHeaderCell)gridView.DequeueReusableCellWithIdentifier("section");
            if (null == cell)
            {
                cell = new RPEditorPivotSectionHeaderCell(this.dataClientFactory, this.ContextId, "section", this._editorDelegate, _postCalcFieldAction);
            }



            if (section == this._mapSection)
            {
                cell.TextLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Map).ToUpper());
                cell.SetCanCreateCalculatedField(false, null);
                cell.SetIcon(null);
            }
            else
            {
                // The section-types drop-down is set up before the null check, so the filter
                // section passes null to it.
                VisualizationEditorSectionInfo si = GetVizSection(section);
                cell.SetupSectionTypesDropDown(si);
                if (si != null)
                {
                    if (!si.ShowSectionHeader)
                    {
                        return null;
                    }
                    PathIcon icon = null;

                    VisualizationSettings visualizationSettings = this._editorDelegate.GetWidgetProxy().Widget.VisualizationSettings;

                    // The Location section shows a map info button only for choropleth widgets.
                    // The button appears once the map store is ready and the selected map has
                    // info; in embedded SDK mode it gets no help action.
                    if (si.SectionId.Equals("Location"))
                    {
                        // Map
                        cell.SetIcon(null);
                        // Defaults to the current supported locale; a non-empty locale in the
                        // choropleth settings replaces it.
                        string dataLocale = EMLocalizationHelper.GetCurrentSupportedLocale();
                        if (this._editorDelegate.GetWidgetProxy().InitialVisualizationSettings is ChoroplethMapVisualizationSettings choromapSettings)
                        {
                            if (!string.IsNullOrEmpty(choromapSettings.DataLocale))
                            {
                                dataLocale = choromapSettings.DataLocale;
                            }

                            cell.TextLabel.SetText(NativeEMLocalizeUtil.Localize(si.SectionLocalizationKey).ToUpper());

                            MapFileDataStore.WhenReady("", () =>
                            {
                                MapDataSourceInfo mapInfo = MapFileDataStore.Instance.GetInfo(this._selectedMap);
                                if (mapInfo != null)
                                {
                                    var infoBlock = new ExecutionBlock(() => { RVUtility.Utility(this.ContextId).OpenHelpUrl(RVHelpConstants.MapLocationDataRequirements); });
                                    cell.ShowMapInfoButton(mapInfo != null, si, mapInfo, dataLocale
                                        , SdkUtility.IsEmbedded() ? null : infoBlock);
                                }
                            });
                        }
                        else
                        {
                            cell.TextLabel.SetText(NativeEMLocalizeUtil.Localize(si.SectionLocalizationKey).ToUpper());
                            cell.ShowMapInfoButton(false, si, null, null, null);
                        }
                    }
                    else
                    {
                        // Chart1 and Chart2 headers take their icon from the matching composite
                        // chart type. These branches, and the axis branches, overwrite the section
                        // info's localization key.
                        if (si.SectionId.Equals("Chart1"))
                        {
                            if (visualizationSettings is ChartVisualizationSettings chartSettings1)
                            {
                                icon = VisualizationHelper.ResolveVisualizationIcon(this.ContextId, VisualizationHelper.ConvertTolVisualizationType(chartSettings1.CompositeChartType1));
                            }
                            si.SectionLocalizationKey = EMLocalizationKeys.Chart1;
                        }
                        else if (si.SectionId.Equals("Chart2"))
                        {
                            if (visualizationSettings is ChartVisualizationSettings chartSettings2)
                            {
                                icon = VisualizationHelper.ResolveVisualizationIcon(this.ContextId, VisualizationHelper.ConvertTolVisualizationType(chartSettings2.CompositeChartType2));
                            }
                            si.SectionLocalizationKey = EMLocalizationKeys.Chart2;
                        }
                        else if (si.SectionId.Equals("XAxis"))
                        {
                            si.SectionLocalizationKey = EMLocalizationKeys.XAxis;
                        }
                        else if (si.SectionId.Equals("YAxis"))
                        {
                            si.SectionLocalizationKey = EMLocalizationKeys.YAxis;
                        }

                        cell.SetIcon(icon);
                        // When the section has SectionTypes, this method leaves the label text
                        // unset.
                        if (si.SectionTypes == null)
                        {
                            cell.TextLabel.SetText(NativeEMLocalizeUtil.Localize(si.SectionLocalizationKey).ToUpper());
                        }

                        // Calculated fields are offered only in sections that allow numeric
                        // aggregation, only when post calculation is supported, and never in the
                        // fixed-lines section.
                        bool canCreate = si.NumericAggregationAllowed
                            && this.IsPostCalculationSupported()
                            && !si.SectionId.Equals(VisualizationDataSpec.FixedLinesSection);

                        cell.SetCanCreateCalculatedField(canCreate, si);

                    }
                }
                else if (section == this._dataFilterSection)
                {
                    cell.TextLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DataFilters).ToUpper());
                    cell.SetCanCreateCalculatedField(false, null);
                    cell.SetIcon(null);
                }
                else
                {
                    cell.TextLabel.SetText("");
                    cell.SetCanCreateCalculatedField(false, null);
                    cell.SetIcon(null);
                }
            }

            // Header cells carry no data object, including reused cells.
            cell.Data = null;
            return cell;
        }

        /// <summary>
        /// Returns an empty list when there is no editor delegate.
        /// </summary>
        public CPList GetVizFilters()
        {
            if (this._editorDelegate != null)
            {
                WidgetWrapper viz = this._editorDelegate.GetWidgetProxy();
                return FiltersUtility.Utility(this.ContextId).GetWidgetFilters(viz.Widget);
            }

            return new CPList();
        }

        public WidgetWrapper GetWidgetWrapper()
        {
            if (this._editorDelegate != null)
            {
                return this._editorDelegate.GetWidgetProxy();
            }

            return null;
        }

        /// <summary>
        /// Returns -1 when data filters are not supported.
        /// </summary>
        public int GetDataFilterSection()
        {
            return this._dataFilterSection;
        }
    }
}
