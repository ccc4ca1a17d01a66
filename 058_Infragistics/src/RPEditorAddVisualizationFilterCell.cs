/*
 * Implements the editor cell that adds a quick filter to a widget, either by dropping a field on
 * it or by picking one from a popup list. A dropped or picked field becomes a QuickFilterSnapshot
 * in DropOperationFinished and goes to AddDroppedFilter, which may animate a new grid row before
 * calling AddFilterHelper. AddFilterHelper writes the filter into the widget's tabular or XMLA
 * data spec, appends the snapshot to the delegate's list, refreshes the grid and reloads widget
 * data. AcceptsDropObject and CanDrop reject drops on empty visualizations, measures,
 * post-calculated fields and names already in the grid. ShowAvailableFilterFields keeps the popup
 * id in _popupId so the selection callbacks can close that popup.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Reveal.Sdk;
using System;
using Infragistics.ReportPlus.DashboardModel.Expressions;

namespace Infragistics
{
    public class RPEditorAddVisualizationFilterCell : RPEditorPivotAddCell
    {
        [Weak]
        private FiltersInEditModeDelegate _filtersInEditModeDelegate;
        [Weak]
        private WidgetEditorDelegate _widgetEditorDelegate;
        [Weak]
        private WidgetViewDelegate _dashboardDelegate;
        [Weak]
        private WidgetViewFeaturesDelegate _featuresDelegate;
        /// <summary>
        /// Id returned by the last ShowContentPopup call; both selection callbacks close the popup
        /// through it, and each new popup overwrites it.
        /// </summary>
        private string _popupId;
        /// <summary>
        /// Resolved from the current dashboard's ThemeId in the constructor; SetNormalState does
        /// nothing while it is null.
        /// </summary>
        private DashboardTheme theme;

        readonly IDataClientFactory dataClientFactory;

        public RPEditorAddVisualizationFilterCell(IDataClientFactory dataClientFactory, string contextId, string identifier, ObjectBlock updateAction, ObjectBlock showFieldListAction,
        FiltersInEditModeDelegate filtersDelegate, WidgetEditorDelegate editorDelegate, WidgetViewDelegate dashboardDelegate, WidgetViewFeaturesDelegate featuresDelegate)
        : base(contextId, identifier, false, false, updateAction, showFieldListAction)
        {
            this.dataClientFactory = dataClientFactory;
            _filtersInEditModeDelegate = filtersDelegate;
            _widgetEditorDelegate = editorDelegate;
            _dashboardDelegate = dashboardDelegate;
            _featuresDelegate = featuresDelegate;

            // The theme must be set before the SetNormalState call below, or the border and
            // background colors would not be applied.
            theme = DashboardThemeManager.Manager(ContextId).GetTheme(filtersDelegate.GetCurrentDashboard().ThemeId);

            SetBackgroundColor(theme.ResolveNativeColor(theme.WidgetBackgroundColor));

            SetNormalState();
        }

        protected override void SetNormalState()
        {
            // Runs only on a transition into the normal state: a foreground-colored border at
            // alpha 30 over a transparent background.
            if (!IsNormalState && theme != null)
            {
                base.IsNormalState = true;
                base.BorderView.SetBorderColor(ColorUtility.ApplyAlphaToNativeColor(30, theme.ResolveNativeColor(theme.ForegroundColor)));
                base.BorderView.SetBackgroundColor(ColorUtility.ConvertToNative(ColorUtility.TransparentColor));
            }

        }

        public override bool AcceptsDropObject(string dropType, object o, CPList allDropKeysForDraggingObject)
        {
            // When embedded, a cell outside the visible view hierarchy refuses every drop.
            if (SdkUtility.IsEmbedded() && !SdkUtility.IsInVisibleHierarchy(this))
            {
                return false;
            }

            // A drop also needs a non-empty visualization data spec and a widget not in its empty
            // state before the base checks run.
            return !_widgetEditorDelegate.GetWidgetProxy().Widget.VisualizationDataSpec.IsEmpty &&
                   !_widgetEditorDelegate.GetWidgetProxy().WidgetIsEmptyState() &&
                   base.AcceptsDropObject(dropType, o, allDropKeysForDraggingObject);
        }

        protected override void DataSet()
        {
            base.DataSet();
            base.TextLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AddVisualizationFilter));
        }

        public override double GetCalculatedWidth()
        {
            // The label has to be sized to fit first so its width reflects the localized text; the
            // icon size and padding are added on top.
            TextLabel.CalculateSizeToFit();
            return TextLabel.GetCalculatedWidth() + SizingGuide.ButtonGuide.IconSize + CurrentTheme.Padding30;
        }

        /// <summary>
        /// If the widget's XMLA data filters already hold an element with the wrapper's name, that
        /// element is cloned so its current filter settings carry over; otherwise the wrapper
        /// itself is cloned. In both cases the dragged wrapper is left unchanged.
        /// </summary>
        private RPEditorXMLADimensionFieldWrapper CloneAndCopyFilterForXmlaDimension(RPEditorXMLADimensionFieldWrapper wrapper)
        {
            Widget widget = _filtersInEditModeDelegate.GetCurrentWidget();
            if (widget != null && widget.DataSpec is XmlaDataSpec)
            {
                XmlaDimensionElement realFilter = DashboardModelUtils.GetXmlaElement(((XmlaDataSpec)widget.DataSpec).DataFilters, wrapper.Name);
                if (realFilter != null)
                {
                    return new RPEditorXMLADimensionFieldWrapper((XmlaDimensionElement)(realFilter).Clone(), wrapper.ProviderId);
                }
            }

            return wrapper.Clone();
        }

        public override bool DropOperationFinished(bool wasDroppedOn, string dropType, object o)
        {
            if (wasDroppedOn)
            {
                QuickFilterSnapshot newFilter = null;

                if (o is RPEditorFieldWrapper)
                {
                    RPEditorFieldWrapper fieldWrapper = (RPEditorFieldWrapper)o;

                    if (fieldWrapper is RPEditorXMLADimensionFieldWrapper)
                    {
                        fieldWrapper = CloneAndCopyFilterForXmlaDimension((RPEditorXMLADimensionFieldWrapper)fieldWrapper);
                    }

                    newFilter = QuickFilterSnapshot.CreateFromFieldWrapper(fieldWrapper, _filtersInEditModeDelegate.GetCurrentDashboard(), _filtersInEditModeDelegate.GetCurrentWidget());
                }
                else if(o is BaseColumnSpec)
                    newFilter = QuickFilterSnapshot.CreateFromColumnSpec((BaseColumnSpec)o, _filtersInEditModeDelegate.GetCurrentDashboard(), _filtersInEditModeDelegate.GetCurrentWidget());

                // If the data spec already has a filter for this field name, the snapshot is added
                // as built; otherwise its filter is normalized first.
                if (FiltersUtility.Utility(ContextId).DataSpecContainsFilterForFieldName(newFilter.widget.DataSpec, newFilter.filterName))
                {
                    AddDroppedFilter(newFilter);
                }
                else
                {
                    Filter filter = (Filter)newFilter.GetFilter();

                    // A filter of any type other than ListInclude or DateSpinner is reset to
                    // ListInclude with all items selected; for example, a DateRule filter becomes
                    // ListInclude and its selected values are cleared.
                    if (filter != null && filter.FilterType != DashboardFilterEnumType.ListInclude && filter.FilterType != DashboardFilterEnumType.DateSpinner)
                    {
                        filter.FilterType = DashboardFilterEnumType.ListInclude;
                        newFilter.allItemsSelected = true;
                        newFilter.selectedFilterValues.Clear();
                    }

                    // For an XMLA widget fed a DimensionColumnSpec, a field wrapper built from the
                    // element and the data source's provider is attached, so AddFilterHelper takes
                    // the element from the wrapper.
                    if (_widgetEditorDelegate.GetWidgetProxy().Widget.DataSpec.IsXmla && o is DimensionColumnSpec)
                    {
                        WidgetWrapper widget = _widgetEditorDelegate.GetWidgetProxy();
                        BaseDataSource dataSource = DashboardDocumentUtils.GetDataSource(widget._dashboard.DataSources, widget.Widget.DataSpec.DataSourceItem.DataSourceId);

                        newFilter.fieldWrapper = new RPEditorXMLADimensionFieldWrapper(((DimensionColumnSpec)o).XmlaElement, dataSource.Provider);
                    }

                    AddDroppedFilter(newFilter);
                }
            }

            // The result is true whether or not the object was dropped on this cell.
            return true;
        }

        /// <summary>
        /// With a grid present, a row is inserted at this cell's Path and the filter is added only
        /// in the animation's completion block; with no grid, it is added at once.
        /// </summary>
        void AddDroppedFilter(QuickFilterSnapshot qfs)
        {
            if (GridView != null)
            {
                CPGridViewInsertRowAnimator animator = new CPGridViewInsertRowAnimator(Path, false);
                animator.HideRowToScrollTo = true;

                animator.CompletionBlock = () =>
                {
                    AddFilterHelper(qfs);
                };

                GridView.InsertCell(Path, animator);
                GridView.UpdateData(true);
            }
            else
            {
                AddFilterHelper(qfs);
            }
        }

        /// <summary>
        /// Picks from the popup list take this path, which skips the row-insert animation.
        /// </summary>
        void AddFilterFromList(QuickFilterSnapshot snapshot)
        {
            AddFilterHelper(snapshot);
        }

        void AddFilterHelper(QuickFilterSnapshot snapshot)
        {
            // Tabular specs get a quick filter on the matching field; XMLA specs get a dimension
            // element in Filters; a spec of neither kind only gets the shared steps at the end.
            if (snapshot.widget.DataSpec.IsTabular)
            {
                TabularDataSpec spec = (TabularDataSpec)snapshot.widget.DataSpec;

                QuickFilter filterRef = (QuickFilter)snapshot.filterRef;

                Field spc = FiltersUtility.GetFieldForNameFromSpec(spec, filterRef.FieldName);

                // Captured before a default filter is assigned, so undo clears the field's filter
                // only when this call created it.
                bool filterCreated = spc.Filter == null;
                if (spc.Filter == null)
                {
                    spc.Filter = DashboardModelUtils.CreateDefaultFilter(spc);

                    // A newly created filter for a date snapshot starts as a DateRule; an existing
                    // field filter keeps its type.
                    if (snapshot.isDateFilter)
                    {
                        spc.Filter.FilterType = DashboardFilterEnumType.DateRule;
                    }
                }

                // The undo and redo pair is registered before the quick filter is added below.
                // Undo removes the quick filter, clears the field's filter if it was created here
                // and drops the snapshot.
                // Redo adds back the same filterRef and snapshot instances.
                if (_widgetEditorDelegate != null)
                {
                    _widgetEditorDelegate.AddUndoRedoChange(() =>
                    {
                        // Both closures re-read the data spec from the widget proxy at undo or
                        // redo time rather than reusing the spec captured here.
                        TabularDataSpec dSpec = (TabularDataSpec)_widgetEditorDelegate.GetWidgetProxy().Widget.DataSpec;

                        FiltersUtility.Utility(ContextId).RemoveQuickFilter(dSpec, filterRef.FieldName);

                        Field fieldSpec = FiltersUtility.GetFieldForNameFromSpec(dSpec, filterRef.FieldName);

                        if (fieldSpec != null && filterCreated)
                            fieldSpec.Filter = null;

                        FiltersUtility.Utility(ContextId).RemoveSnapshot(snapshot, _filtersInEditModeDelegate.GetSnapshotList());
                        _filtersInEditModeDelegate.UpdateGrid();
                        _widgetEditorDelegate.ReloadWidgetData();

                    }, () =>
                    {
                        TabularDataSpec dSpec = (TabularDataSpec)_widgetEditorDelegate.GetWidgetProxy().Widget.DataSpec;
                        dSpec.QuickFilters.Add(filterRef);
                        _filtersInEditModeDelegate.GetSnapshotList().Add(snapshot);
                        _filtersInEditModeDelegate.UpdateGrid();
                        _widgetEditorDelegate.ReloadWidgetData();
                    });
                }

                spec.QuickFilters.Add(filterRef);
            }
            else if (snapshot.widget.DataSpec.IsXmla)
            {
                XmlaDataSpec spec = (XmlaDataSpec)snapshot.widget.DataSpec;

                // With no field wrapper, the snapshot's colSpec is cast to a DimensionColumnSpec
                // to get the element.
                RPEditorXMLADimensionFieldWrapper wrapper = snapshot.fieldWrapper == null ? null : (RPEditorXMLADimensionFieldWrapper)snapshot.fieldWrapper;

                XmlaDimensionElement filter = wrapper == null ? ((DimensionColumnSpec)snapshot.colSpec).XmlaElement : wrapper.XmlaElement;

                // A default XMLA filter is created only when the element has no filter or an empty
                // one; an existing filter is kept as is.
                if (filter.XmlaFilter == null || filter.XmlaFilter.Filter == null)
                {
                    filter.XmlaFilter = DashboardModelUtils.CreateDefaultXmlaFilter(filter);

                    // For a widget whose proxy reports IsGoogleAdsWidget, a new date filter
                    // defaults to the CurrentYearWeek date rule.
                    bool isGoogleAdsFilter = _widgetEditorDelegate.GetWidgetProxy().IsGoogleAdsWidget();
                    if (isGoogleAdsFilter && filter.XmlaFilter.Filter is XmlaDateFilter)
                    {
                        XmlaDateFilter dateFilter = (XmlaDateFilter)filter.XmlaFilter.Filter;
                        dateFilter.FilterType = DashboardFilterEnumType.DateRule;
                        dateFilter.RuleType = DashboardDateRuleType.CurrentYearWeek;
                    }
                }

                // Unlike the tabular branch, no undo and redo pair is registered here.
                spec.Filters.Add(filter);
            }

            // These steps run for every snapshot: list append, grid refresh, analytics log and
            // widget reload, in that order.
            _filtersInEditModeDelegate.GetSnapshotList().Add(snapshot);
            _filtersInEditModeDelegate.UpdateGrid();
            RVAnalyticsUtility.Instance(ContextId).LogAddedFilter();
            _widgetEditorDelegate.ReloadWidgetData();
        }

        /// <summary>
        /// Rejects columns the visualization spec will not take, post-calculated fields, XMLA
        /// measures and names already listed in the grid.
        /// </summary>
        protected override bool CanDrop(string colName, DashboardDataType dataType, string dateAggregation,
            bool isPostCalculated, bool isXmlaMeasure, XmlaDimensionElement xmlaElement)
        {
            if (_widgetEditorDelegate != null)
            {
                if (!_widgetEditorDelegate.GetWidgetProxy().Widget.VisualizationDataSpec.CanDropColumnInSection(colName, null))
                {
                    return false;
                }
            }

            if (isPostCalculated || isXmlaMeasure)
            {
                return false;
            }


            // The grid's data source rows are FilterInfoSnapshot items whose filterName is
            // compared with colName.
            CPList data = ((FiltersGridDSH)GridView.GetDataSource()).Data;

            for (int i = 0; i < data.Count; i++)
            {
                // The match is an exact, case-sensitive Equals: with "Region" already listed,
                // dropping "Region" is rejected while "region" passes this check.
                if (((FilterInfoSnapshot)data[i]).filterName.Equals(colName))
                {
                    return false;
                }
            }

            return true;
        }

        /// <summary>
        /// Opens a 300 by 400 density-scaled popup listing fields that can become filters.
        /// </summary>
        public void ShowAvailableFilterFields()
        {
            if (_widgetEditorDelegate.GetWidgetProxy().Widget.DataSpec.IsXmla)
            {
                // XMLA widgets get a schema view limited to dimensions plus fixed fields.
                RPEditorXmlaSchemaView view = new RPEditorXmlaSchemaView(dataClientFactory, ContextId, _widgetEditorDelegate, false, false);
                view.ShowOnlyDimensions = true;
                view.ShowFixedFields = true;
                view.WidgetProxy = _widgetEditorDelegate.GetWidgetProxy();
                view.SetWidget(_widgetEditorDelegate.GetWidgetProxy());
                view.SchemaUpdated(null);

                // A selected element is handled as if it had been dropped on this cell, then the
                // popup is closed.
                view.onSelectedElementBlock = o =>
                {
                    DropOperationFinished(true, null, o);
                    CPPopupManager.Manager(ContextId).ClosePopup(_popupId);
                };

                UIUtility.SetAccessibilityName(view, "xmla_schema_view");
                view.SetSearchbarAccessibilityId("xmlaVizFilterSearchBar");

                _popupId = CPPopupManager.ShowContentPopup(this, this, view, NativeUIUtility.Utility().Densify(300), NativeUIUtility.Utility().Densify(400));
            }
            else
            {

                // Each tabular list item carries its prepared QuickFilterSnapshot in
                // AdditionalInfo, which is added directly without the drop-time normalization.
                ObjectBlock onSelectionBlock = obj =>
                {
                    QuickFilterSnapshot snapshot = (QuickFilterSnapshot)((RPEditorTabularFieldWrapper)obj).AdditionalInfo;
                    AddFilterFromList(snapshot);
                    CPPopupManager.Manager(ContextId).ClosePopup(_popupId);
                };

                // The parent filters grid view builds the field list and wires the selection block
                // into it.
                CPList data = ((FiltersGridViewBase)GridView.GetParent()).GetFilterFields(onSelectionBlock);

                RPEditorFieldListView view = new RPEditorFieldListView(dataClientFactory,ContextId, _widgetEditorDelegate, _featuresDelegate, false, false, false, true, false, null);
                view.SetWidget(_widgetEditorDelegate.GetWidgetProxy());
                view.SchemaUpdated(data);
                view.onSelectedElementBlock = onSelectionBlock;
                
                UIUtility.SetAccessibilityName(view, "schema_view");

                // The tabular popup is positioned to the right of this cell; the XMLA popup uses
                // the default position.
                _popupId = CPPopupManager.ShowContentPopup(this, this, view, NativeUIUtility.Utility().Densify(300), NativeUIUtility.Utility().Densify(400), CPPopupPosition.Right);
            }
        }
    }
}
