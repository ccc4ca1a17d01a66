/*
 * Lets a user add data filters to a pivot editor section by dropping a column spec or a field, or
 * by clicking a field in the field list. CanDrop turns away XMLA measures, dimension elements
 * flagged NotFilterable, and columns that are already visualization filters or already in this
 * cell's section. A non-aggregated drop or click becomes a QuickFilterSnapshot and is shown by
 * CreateDataFilter in a VisualizationFilterSettingsViewController. That dialog calls back a load
 * block, which fetches values through FiltersUtility, and LoadValues copies the results into both
 * snapshots. An aggregated column spec opens an AggregatedFieldFilterSettingsViewController
 * instead, and both dialogs reload widget data on change and take the spec out of the DataFilters
 * section on removal.
 */
using EMLocalize;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using System;
using System.Collections.Generic;

namespace Infragistics
{
    public class RPEditorPivotAddDataFilterCell : RPEditorPivotAddCell
    {
        /// <summary>
        /// Marked with WeakAttribute; the dialog callbacks use it to reload widget data, and
        /// CreateDataFilter uses it to ask the widget proxy whether this is an Analysis Services
        /// widget.
        /// </summary>
        [WeakAttribute]
        private WidgetEditorDelegate _editorDelegate;

        /// <summary>
        /// The two false flags and both action blocks go to the base cell; only the editor delegate
        /// is kept here.
        /// </summary>
        public RPEditorPivotAddDataFilterCell(String contextId, String identifier, WidgetEditorDelegate editorDelegate, ObjectBlock updatePivotAction, ObjectBlock showFieldListAction)
            : base(contextId, identifier, false, false, updatePivotAction, showFieldListAction)
        {
            this._editorDelegate = editorDelegate;
        }

        /// <summary>
        /// Rejects a column that is already a visualization filter or already in this section, so
        /// the same field cannot be added twice. The data type, date aggregation and
        /// post-calculated flags are not consulted.
        /// </summary>
        override protected Boolean CanDrop(String colName, DashboardDataType dataType, String dateAggregation, Boolean isPostCalculated, Boolean isXmlaMeasure, XmlaDimensionElement xmlaElement)
        {
            if (isXmlaMeasure)
                return false;
            if (xmlaElement != null && xmlaElement.NotFilterable)
            {
                return false;
            }
            RPEditorPivotDSH dsh = (RPEditorPivotDSH)this.GridView.GetDataSource();
            CPList visFilters = dsh.GetVizFilters();
            int i = 0;
            // Visualization filters may be QuickFilter or XmlaDimensionElement entries, matched by
            // FieldName or UniqueName respectively; entries of any other type never block the
            // drop.
            for (i = 0; i < visFilters.Count; i++)
            {
                Object visFilter = visFilters[i];
                if (visFilter is QuickFilter && ((QuickFilter)visFilter).FieldName.Equals(colName))
                {
                    return false;
                }
                else if (visFilter is XmlaDimensionElement && ((XmlaDimensionElement)visFilter).UniqueName.Equals(colName))
                {
                    return false;
                }
            }

            // The section is found from this cell's row path, and each spec in it is compared by
            // Identifier with the dropped column name.
            CPList sectionData = dsh.ResolveSectionData(((CPRowPath)this.Path).SectionIndex);
            for (i = 0; i < sectionData.Count; i++)
            {
                if (((BaseColumnSpec)sectionData[i]).Identifier.Equals(colName))
                {
                    return false;
                }
            }
            return true;
        }

        override protected void HandleDroppedColSpec(BaseColumnSpec colSpec)
        {
            // The base handler runs first, before any filter dialog is opened.
            base.HandleDroppedColSpec(colSpec);

            WidgetWrapper widgetWrapper = ((RPEditorPivotDSH)this.GridView.GetDataSource()).GetWidgetWrapper();
            // Any aggregation other than NONE opens the aggregated-field dialog; a NONE
            // aggregation takes the value-list filter path below.
            if (colSpec.Aggregation != DashboardAggregationType.NONE)
            {
                AggregatedFieldFilterSettingsViewController vc = new AggregatedFieldFilterSettingsViewController(base.ContextId, colSpec, widgetWrapper.ThemeId, delegate (object origFilter, object modifiedFilter)
                {
                    this._editorDelegate.ReloadWidgetData();
                }, delegate () {
                    RPEditorPivotDSH dsh1 = (RPEditorPivotDSH)this.GridView.GetDataSource();
                    CPList dataFilters = dsh1.ResolveSectionDataForKey(EMLocalizationKeys.DataFilters);
                    // On removal the spec's Filter is cleared and the spec is taken out of
                    // DataFilters before InvalidateData, so the refreshed grid no longer shows it.
                    colSpec.Filter = null;
                    dataFilters.Remove(colSpec);
                    dsh1.InvalidateData();
                    this.GridView.UpdateData(true);
                }, true);
                CPPopupManager.ShowNarrowTallScreenModalDialog(this, vc, true);
            }
            else
            {
                QuickFilterSnapshot tempSnapshot = QuickFilterSnapshot.CreateFromColumnSpec(colSpec, widgetWrapper._dashboard, widgetWrapper.Widget);
                // The snapshot stays unloaded until LoadValues marks it loaded after a successful
                // fetch.
                tempSnapshot.isLoaded = false;
                // For an XMLA data spec, a clone of the column's dimension element is appended to
                // the data spec's DataFilters rather than the element itself.
                if (widgetWrapper.Widget.DataSpec.IsXmla)
                {
                    XmlaDimensionElement element = ((DimensionColumnSpec)colSpec).XmlaElement;
                    element = (XmlaDimensionElement)element.Clone();
                    ((XmlaDataSpec)widgetWrapper.Widget.DataSpec).DataFilters.Add(element);
                }
                // The dialog calls this block with itself and its snapshot. The block builds
                // success and error handlers, issues the value request and then tells the dialog
                // that loading has started.
                CreateDataFilter(tempSnapshot, delegate (Object vc, Object snp)
                {
                    FilterInfoSnapshot snapshot = (FilterInfoSnapshot)snp;
                    ObjectBlock successBlock = (values) =>
                    {
                        this.LoadValues((ValuesResult)values, snapshot, tempSnapshot);
                        ((VisualizationFilterSettingsViewController)vc).DataReady(snapshot);
                    };

                    DataLayerErrorBlock errorBlock = (error) =>
                    {
                        ((VisualizationFilterSettingsViewController)vc).DataLoadingFailed(error);
                        // Besides marking the dialog as failed, a localized error message is shown
                        // over this cell.
                        CPPopupManager.NotifyErrorMessage(this, null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.GetFilterDataError), null);
                    };

                    // Hierarchical snapshots and XMLA regular or date filters are fetched by
                    // filter reference through GetQuickFilterData. All other snapshots fetch the
                    // field's values by the column's Identifier. The cast requires the snapshot to
                    // be a QuickFilterSnapshot.
                    if (snapshot.hasHierarchy || snapshot.GetFilter() is XmlaRegularFilter || snapshot.GetFilter() is XmlaDateFilter)
                    {
                        FiltersUtility.Utility(ContextId).GetQuickFilterData(snapshot.dashboard, snapshot.widget, ((QuickFilterSnapshot)snapshot).filterRef, null, null, null, successBlock, errorBlock);
                    }
                    else
                    {
                        FiltersUtility.Utility(ContextId).GetFilterFieldValues(snapshot.widget, snapshot.dashboard, colSpec.Identifier, false, successBlock, errorBlock);
                    }
                    ((VisualizationFilterSettingsViewController)vc).DataLoadingStarted();
                });
            }
        }

        /// <summary>
        /// Values are appended, not replaced. For example, a snapshot already holding 2 values that
        /// receives a result of 3 ends with 5.
        /// </summary>
        void LoadValues(ValuesResult result, FilterInfoSnapshot snapshot, FilterInfoSnapshot tempSnapshot)
        {
            for (int i = 0; i < result.Values.Count; i++)
            {
                snapshot.values.Add(result.Values[i]);
            }
            // tempSnapshot is pointed at snapshot's values collection rather than given a copy, so
            // both snapshots see the same values from here on.
            tempSnapshot.values = snapshot.values;
            tempSnapshot.isLoaded = true;
            snapshot.isLoaded = true;
            // The chained assignment copies the result's truncation flag into both snapshots.
            snapshot.isTruncated = tempSnapshot.isTruncated = result.IsDataTruncated;
        }

        /// <summary>
        /// Works like the non-aggregated column-spec path, but builds the snapshot from the field
        /// wrapper. When the data spec is XMLA, the wrapper is cast to
        /// RPEditorXMLADimensionFieldWrapper to reach its element.
        /// </summary>
        override protected void HandleDroppedField(RPEditorFieldWrapper wrapper)
        {

            base.HandleDroppedField(wrapper);
            WidgetWrapper widgetWrapper = ((RPEditorPivotDSH)this.GridView.GetDataSource()).GetWidgetWrapper();
            QuickFilterSnapshot tempSnapshot = QuickFilterSnapshot.CreateFromFieldWrapper(wrapper, widgetWrapper._dashboard, widgetWrapper.Widget);
            if (widgetWrapper.Widget.DataSpec.IsXmla)
            {
                XmlaDimensionElement element = ((RPEditorXMLADimensionFieldWrapper)wrapper).XmlaElement;
                element = (XmlaDimensionElement)element.Clone();
                ((XmlaDataSpec)widgetWrapper.Widget.DataSpec).DataFilters.Add(element);
            }

            this.CreateDataFilter(tempSnapshot, delegate (Object vc, Object snp)
            {
                FilterInfoSnapshot snapshot = (FilterInfoSnapshot)snp;
                ObjectBlock successBlock = (values) =>
                {
                    this.LoadValues((ValuesResult)values, snapshot, tempSnapshot);
                    ((VisualizationFilterSettingsViewController)vc).DataReady(snapshot);
                };

                DataLayerErrorBlock errorBlock = (error) =>
                {
                    // Here the error message is raised before the dialog is told that loading
                    // failed; the other two handlers do the reverse.
                    CPPopupManager.NotifyErrorMessage(this, null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.GetFilterDataError), null);
                    ((VisualizationFilterSettingsViewController)vc).DataLoadingFailed(error);
                };


	            if (snapshot.hasHierarchy || snapshot.GetFilter() is XmlaRegularFilter || snapshot.GetFilter() is XmlaDateFilter)
	            {
	                FiltersUtility.Utility(ContextId).GetQuickFilterData(snapshot.dashboard, snapshot.widget, ((QuickFilterSnapshot)snapshot).filterRef, null, null, null, successBlock, errorBlock);
	            }
	            else
	            {
	                // Non-hierarchical values are looked up by the wrapper's Name rather than by a
	                // spec Identifier.
	                FiltersUtility.Utility(ContextId).GetFilterFieldValues(snapshot.widget, snapshot.dashboard, wrapper.Name, false, successBlock, errorBlock);
	            }
	            ((VisualizationFilterSettingsViewController)vc).DataLoadingStarted();
            });
        }

        /// <summary>
        /// The Analysis Services flag is true only when the widget proxy reports an Analysis
        /// Services widget and the snapshot's filter is an XmlaRegularFilter. The dialog is shown
        /// modally, and its remove callback removes the matching spec from the DataFilters section.
        /// </summary>
        void CreateDataFilter(FilterInfoSnapshot snapshot, DoubleObjectBlock loadDataBlock)
        {
            bool isAnalysisServices = false;
            if (this._editorDelegate.GetWidgetProxy().IsAnalysisServicesWidget())
            {
                isAnalysisServices = snapshot.GetFilter() is XmlaRegularFilter;
            }
            VisualizationFilterSettingsViewController vc = new VisualizationFilterSettingsViewController(ContextId, snapshot, loadDataBlock, delegate (object origFilter, object modifiedFilter)
            {
                this._editorDelegate.ReloadWidgetData();
            }, delegate () {
                RPEditorPivotDSH dsh = (RPEditorPivotDSH)this.GridView.GetDataSource();
                CPList dataFilters = dsh.ResolveSectionDataForKey(EMLocalizationKeys.DataFilters);
                BaseColumnSpec removedFilter = null;
                for (int i = 0; i < dataFilters.Count; i++)
                {
                    BaseColumnSpec colSpec = (BaseColumnSpec)dataFilters[i];
                    // The spec is found by its Identifier when the snapshot came from a column spec,
                    // otherwise by the field wrapper's name. Only the first match is removed.
                    String ident = snapshot.colSpec != null ? snapshot.colSpec.Identifier : snapshot.fieldWrapper.Name;
                    if (colSpec.Identifier.Equals(ident))
                    {
                        removedFilter = colSpec;
                        break;
                    }
                }
                // If no spec in DataFilters matches, removal does nothing. Otherwise the filter is
                // cleared on the spec, on the snapshot's filterField when present, and on the
                // snapshot itself, and then the grid is refreshed.
                if (removedFilter != null)
                {
                    removedFilter.Filter = null;
                    // This cast requires every snapshot passed to CreateDataFilter to be a
                    // QuickFilterSnapshot.
                    QuickFilterSnapshot quickFilterSnapshot = (QuickFilterSnapshot) snapshot;
                    if (quickFilterSnapshot.filterField != null)
                    {
                        quickFilterSnapshot.filterField.Filter = null;
                    }
                    quickFilterSnapshot.filter = null;
                    dataFilters.Remove(removedFilter);
                    dsh.InvalidateData();
                    this.GridView.UpdateData(true);
                    // For a dimension spec with an XMLA element, that element is also removed from
                    // the widget's XMLA data spec after the grid has been refreshed.
                    if (removedFilter is DimensionColumnSpec && ((DimensionColumnSpec)removedFilter).XmlaElement != null)
                    {
                        FiltersUtility.Utility(ContextId).RemoveXmlaDataFilter((XmlaDataSpec)snapshot.widget.DataSpec, ((DimensionColumnSpec)removedFilter).XmlaElement);
                    }
                }
            },true, true, false, isAnalysisServices);
            CPPopupManager.ShowNarrowTallScreenModalDialog(this, vc, true);
        }

        /// <summary>
        /// Follows the same dialog and loading flow as a dropped field, but skips the base drop
        /// handler and appends no XMLA element to the data spec.
        /// </summary>
        override public void FieldListItemClicked(RPEditorFieldWrapper wrapper)
        {
            WidgetWrapper widgetWrapper = ((RPEditorPivotDSH)this.GridView.GetDataSource()).GetWidgetWrapper();
            QuickFilterSnapshot tempSnapshot = QuickFilterSnapshot.CreateFromFieldWrapper(wrapper, widgetWrapper._dashboard, widgetWrapper.Widget);
            this.CreateDataFilter(tempSnapshot, delegate (Object vc, Object snp)
            {
                FilterInfoSnapshot snapshot = (FilterInfoSnapshot)snp;
                ObjectBlock successBlock = (values) =>
                {
                    this.LoadValues((ValuesResult)values, snapshot, tempSnapshot);
                    ((VisualizationFilterSettingsViewController)vc).DataReady(snapshot);
                };

                DataLayerErrorBlock errorBlock = (error) =>
                {
                    ((VisualizationFilterSettingsViewController)vc).DataLoadingFailed(error);
                    CPPopupManager.NotifyErrorMessage(this, null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.GetFilterDataError), null);
                };

                if (snapshot.hasHierarchy || snapshot.GetFilter() is XmlaRegularFilter || snapshot.GetFilter() is XmlaDateFilter)
                {
                    FiltersUtility.Utility(ContextId).GetQuickFilterData(snapshot.dashboard, snapshot.widget, ((QuickFilterSnapshot)snapshot).filterRef, null, null, null, successBlock, errorBlock);
                }
                else
                {
                    FiltersUtility.Utility(ContextId).GetFilterFieldValues(snapshot.widget, snapshot.dashboard, wrapper.Name, false, successBlock, errorBlock);
                }

                ((VisualizationFilterSettingsViewController)vc).DataLoadingStarted();
            });
        }

        /// <summary>
        /// Clicking an aggregated field in the list does nothing in this cell.
        /// </summary>
        override public void AggregatedFieldListItemClicked(BaseColumnSpec colSpec)
        {

        }
        override protected RPEditorPivotInstructionType AddInstructionType()
        {
            return RPEditorPivotInstructionType.AddFilter;
        }
        /// <summary>
        /// The placeholder spec is added through AddFilter and the data is invalidated; no grid
        /// update is requested here.
        /// </summary>
        override protected void UpdateDSHWithDummy(RPDummyColumnSpec pivot)
        {
            RPEditorPivotDSH dsh1 = (RPEditorPivotDSH)this.GridView.GetDataSource();
            dsh1.AddFilter(pivot);
            dsh1.InvalidateData();
        }
        /// <summary>
        /// Always false for this filter cell; the base class decides what the flag affects when a
        /// field is dragged between sections.
        /// </summary>
        override protected Boolean ShouldRemoveDuringDragBetweenSections
        {
            get
            {
                return false;
            }
        }
    }
}
