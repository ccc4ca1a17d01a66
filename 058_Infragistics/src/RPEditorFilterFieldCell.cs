/*
 * Shows one filter field in the widget editor, holding either a column spec or a field wrapper as
 * its Data. The cell refuses drops, and removing it calls RPEditorPivotDSH.RemoveFilter and the
 * filter-removed callback. A click opens one of three things: an aggregation settings dialog for
 * aggregated column specs, a date range popup for the Google Ads segments date and XMLA pretender
 * date fields, or a filter settings dialog that loads the field's values asynchronously. Those two
 * date fields also show a date range icon and text and have limits on dragging. The widget editor
 * delegate supplies the widget proxy, the dashboard and the datasource metadata used throughout.
 */
using System;
using Infragistics.Reveal.Core;
using ISR = Infragistics.ReportPlus;

namespace Infragistics
{
    /// <summary>
    /// Provides a filter cell.
    /// </summary>
    public class RPEditorFilterFieldCell : RPEditorPivotFieldCell
    {
        private IMetadataProviderNativeClient _metadataclient;
        /// <summary>
        /// Called with the cell's data when the filter is removed from the pivot. It may be null,
        /// and RemoveFromPivot checks for that.
        /// </summary>
        private ObjectBlock _filterRemoved;
        /// <summary>
        /// Receives the original and modified snapshots after a filter edit. It is called directly
        /// by the date editor path and passed on to the general filter settings controller.
        /// </summary>
        private DoubleObjectBlock _fieldUpdated;
        /// <summary>
        /// Holds the id of the date range popup. The date editor's apply and cancel callbacks close
        /// the popup by this id.
        /// </summary>
        private string _popupId;

        /// <summary>
        /// Constructor for this cell.
        /// </summary>
        /// <param name="contextId">Mobile context.</param>
        /// <param name="identifier">Identifier for this cell.</param>
        /// <param name="filterRemoved">Handler to call when filter must be removed action has been selected.</param>
        public RPEditorFilterFieldCell(IDataClientFactory dataClientFactory, 
                                       string contextId, 
                                       string identifier, 
                                       DoubleObjectBlock fieldUpdated,
                                       ObjectBlock filterRemoved, 
                                       WidgetEditorDelegate editorDelegate) :
            base(dataClientFactory, contextId, identifier, null, fieldUpdated, null, editorDelegate)
        {
            // The same fieldUpdated block goes to the base constructor and is also kept here for
            // the filter editors.
            this._filterRemoved = filterRemoved;
            this._fieldUpdated = fieldUpdated;
        }

        /// <summary>
        /// Field wrappers also get their type, formatting, label and description set on top of the
        /// base handling. Column specs get only the base handling.
        /// </summary>
        protected override void DataSet()
        {
            base.DataSet();

            if (Data is RPEditorFieldWrapper)
            {
                RPEditorFieldWrapper f = (RPEditorFieldWrapper)Data;
                SetField(f.Type, f.Formatting, f.Label, f.Description);
            }
        }

        /// <summary>
        /// The Google Ads segments date field is never draggable. An XMLA pretender date field can
        /// be dragged only when the datasource metadata does not mark its date filter as mandatory.
        /// </summary>
        protected override bool Draggable
        {
            get
            {
                return base.Draggable 
                    && !IsGoogleAdsSegmentsDate() 
                    && (!IsXmlaPretenderDate() || !GetWidgetEditorDelegate().GetWidgetProxy().WidgetDatasourceUIMetadata.IsXmlaPretenderDateFilterMandatory());
            }
        }

        /// <summary>
        /// After the base update, a matching date field has its icon and labels replaced with a
        /// date range presentation. On an XMLA pretender provider, that means a column spec whose
        /// identifier is a pretender date field. On a Google Ads widget, it means a column spec
        /// with the SEGMENTS_DATE identifier.
        /// </summary>
        public override void SetDateAggregatable(bool value)
        {
            base.SetDateAggregatable(value);

            if (GetWidgetEditorDelegate().GetWidgetProxy().WidgetDatasourceUIMetadata.IsXmlaPretenderProvider)
            {
                var wds = GetWidgetEditorDelegate().GetWidgetProxy().WidgetDatasourceUIMetadata;
                if (Data is ISR::DashboardModel.BaseColumnSpec)
                {
                    var colSpec = (ISR::DashboardModel.BaseColumnSpec)Data;
                    if(wds.IsXmlaPretenderDateField(colSpec.Identifier))
                    {
                        var snapshot = GetSnapshot();

                        // The range text is computed into the snapshot first, because the
                        // sub-label reads snapshot.filterRangeText right after.
                        FiltersUtility.Utility(ContextId).UpdateFilterRangeText(snapshot, null);
                        IconView.SetIntColor(CurrentTheme.ForegroundColor.Color);
                        SetIcon(EMIcons.Icons().GetDateRangeIcon(ContextId));
                        TextLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DateRange));
                        SubTextLabel.SetText(snapshot.filterRangeText);

                        // The icon and both labels have changed, so the cell is laid out again to
                        // fit them.
                        LayoutCell();
                    }
                }
            }
            else if (GetWidgetEditorDelegate().GetWidgetProxy().IsGoogleAdsWidget())
            {
                if (this.Data is ISR::DashboardModel.BaseColumnSpec &&
                    ((ISR::DashboardModel.BaseColumnSpec)this.Data).Identifier == GoogleAdsProviderModel.SEGMENTS_DATE)
                {
                    var snapshot = GetSnapshot();
                    FiltersUtility.Utility(ContextId).UpdateFilterRangeText(snapshot, null);
                    IconView.SetIntColor(CurrentTheme.ForegroundColor.Color);
                    SetIcon(EMIcons.Icons().GetDateRangeIcon(ContextId));
                    TextLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DateRange));
                    SubTextLabel.SetText(snapshot.filterRangeText);

                    LayoutCell();
                }
            }
        }
        /// <summary>
        /// Filter cells take no drops of any type.
        /// </summary>
        public override bool AcceptsDropObject(string dropType, object o, CPList allDropKeysForDraggingObject)
        {
            return false;
        }

        /// <summary>
        /// The copy shares Data, the filter-removed callback and the editor delegate, but has
        /// identifier "x" and no field-updated block.
        /// </summary>
        public override CPGridViewCellBase Clone()
        {
            RPEditorFilterFieldCell c = new RPEditorFilterFieldCell(dataClientFactory,
                                                                    ContextId, 
                                                                    "x",
                                                                    null, 
                                                                    _filterRemoved,
                                                                    GetWidgetEditorDelegate())
            {
                Data = Data
            };

            if (Data is ISR::DashboardModel.BaseColumnSpec)
            {
                ISR::DashboardModel.BaseColumnSpec col = (ISR::DashboardModel.BaseColumnSpec)Data;
                FieldName = col.Identifier;
                Location = col.Location;
                return c;
            }
            else if (Data is RPEditorFieldWrapper)
            {
                RPEditorFieldWrapper f = (RPEditorFieldWrapper)Data;
                FieldName = f.Name;
                return c;
            }

            return c;
        }

        /// <summary>
        /// The helper must be an RPEditorPivotDSH; the cast throws for any other type.
        /// </summary>
        protected override void RemoveFromDSH(CPGridViewDatasourceHelper dsh)
        {
            RPEditorPivotDSH d = (RPEditorPivotDSH)dsh;

            d.RemoveFilter(Data);
        }

        protected override void RemoveFromPivot(object data)
        {
            if (_filterRemoved != null)
            {
                _filterRemoved(data);
            }
        }

        /// <summary>
        /// This flag is also passed to the filter settings controller in ShowFilterSettings.
        /// </summary>
        protected override bool IsFilterCell
        {
            get
            {
                return true;
            }
        }

        /// <summary>
        /// Field wrappers and unaggregated column specs get a snapshot built with the widget's
        /// dashboard and widget. Aggregated column specs and any other data give null; HandleClick
        /// routes aggregated specs to ShowAggregationSettings instead.
        /// </summary>
        private QuickFilterSnapshot GetSnapshot()
        {
            WidgetWrapper w = GetWidgetEditorDelegate().GetWidgetProxy();
            if (Data is RPEditorFieldWrapper)
            {
                return QuickFilterSnapshot.CreateFromFieldWrapper((RPEditorFieldWrapper)Data, w._dashboard, w.Widget);
            }
            else if (Data is ISR::DashboardModel.BaseColumnSpec)
            {
                ISR::DashboardModel.BaseColumnSpec col = (ISR::DashboardModel.BaseColumnSpec)Data;
                if (col.Aggregation != ISR::DashboardModel.DashboardAggregationType.None)
                {
                    return null;
                }

                return QuickFilterSnapshot.CreateFromColumnSpec(col, w._dashboard, w.Widget);
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// True only for a column spec whose aggregation is not None, the exact case in which
        /// GetSnapshot returns null.
        /// </summary>
        private bool IsShowAggregation()
        {
            if (Data is ISR::DashboardModel.BaseColumnSpec)
            {
                ISR::DashboardModel.BaseColumnSpec col = (ISR::DashboardModel.BaseColumnSpec)Data;
                if (col.Aggregation != ISR::DashboardModel.DashboardAggregationType.None)
                {
                    return true;
                }
            }
            return false;
        }

        protected override void HandleClick(double x, double y)
        {
            if (IsShowAggregation())
            {
                ShowAggregationSettings((ISR::DashboardModel.BaseColumnSpec)Data);
            }
            else
            {
                QuickFilterSnapshot snapshot = GetSnapshot();
                // The settings controller calls this block with itself and the snapshot to fill.
                // The block starts an asynchronous value fetch and then reports that loading has
                // started.
                ShowFilterSettings(snapshot, (vc, snp) =>
                {
                    VisualizationFilterSettingsViewController popupViewController = (VisualizationFilterSettingsViewController)vc;
                    QuickFilterSnapshot toLoadSnapshot = (QuickFilterSnapshot)snp;

                    // Without a filterField, the snapshot's filterName is used as the field to
                    // query.
                    string queryField = (toLoadSnapshot.filterField == null) ? toLoadSnapshot.filterName : toLoadSnapshot.filterField.FieldName;

                    // Fetched values are appended to the loading snapshot's list, and that list is
                    // then shared with the clicked snapshot. Both snapshots are marked loaded and
                    // given the truncation flag before the popup receives the data.
                    ObjectBlock completion = (values) =>
                    {
                        ISR::DataLayer.Api.ValuesResult vr = (ISR::DataLayer.Api.ValuesResult)values;
                        for (int i = 0; i < vr.Values.Count; i++)
                        {
                            toLoadSnapshot.values.Add(vr.Values[i]);
                        }
                        snapshot.values = toLoadSnapshot.values;
                        toLoadSnapshot.isLoaded = true;
                        snapshot.isLoaded = true;



                        snapshot.isTruncated = toLoadSnapshot.isTruncated = vr.IsDataTruncated;
                        popupViewController.DataReady(toLoadSnapshot);

                    };
                    // On failure, the popup is told that loading failed and a localized error
                    // message is shown for this cell.
                    ISR::DataLayer.DataLayerErrorBlock errorBlock = (ISR::DataLayer.ReportPlusError error) =>
                    {
                        popupViewController.DataLoadingFailed(error);
                        CPPopupManager.NotifyErrorMessage(this, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.GetFilterDataError), null, null);
                    };

                    // Hierarchical snapshots and XMLA regular or date filters are queried through
                    // GetQuickFilterData by filter reference. All others ask for the field's
                    // values by name.
                    if (snapshot.hasHierarchy ||
                        snapshot.GetFilter() is ISR::DashboardModel.XmlaRegularFilter ||
                        snapshot.GetFilter() is ISR::DashboardModel.XmlaDateFilter)
                    {
                        // A dimension column spec with an XmlaElement overrides filterRef, so the
                        // query targets that element.
                        if (toLoadSnapshot.colSpec is ISR::DashboardModel.DimensionColumnSpec &&
                            ((ISR::DashboardModel.DimensionColumnSpec)toLoadSnapshot.colSpec).XmlaElement != null)
                        {
                            toLoadSnapshot.filterRef = ((ISR::DashboardModel.DimensionColumnSpec)toLoadSnapshot.colSpec).XmlaElement;
                        }

                        FiltersUtility.Utility(ContextId).GetQuickFilterData(
                            toLoadSnapshot.dashboard,
                            toLoadSnapshot.widget,
                            toLoadSnapshot.filterRef,
                            null, null, null,
                            completion, errorBlock);
                    }
                    else
                    {
                        FiltersUtility.Utility(ContextId).GetFilterFieldValues(toLoadSnapshot.widget,
                            toLoadSnapshot.dashboard,
                            queryField,
                            false,
                            completion, errorBlock);
                    }

                    

                    popupViewController.DataLoadingStarted();

                });
            }
        }

        /// <summary>
        /// Opens a large modal aggregation editor. Applying reloads the widget data, and the cancel
        /// block does nothing.
        /// </summary>
        private void ShowAggregationSettings(ISR::DashboardModel.BaseColumnSpec spec)
        {
            WidgetWrapper w = GetWidgetEditorDelegate().GetWidgetProxy();
            AggregatedFieldFilterSettingsViewController controller = new AggregatedFieldFilterSettingsViewController(ContextId, spec, w.ThemeId, (orig, mod) =>
            {
                GetWidgetEditorDelegate().ReloadWidgetData();
            }, () =>
            {

            }, false);

            CPPopupManager.ShowLargeScreenModalDialog(this, controller, true);
        }

        /// <summary>
        /// True only when Data is a dimension column spec and the widget is an Analysis Services
        /// widget. The result is passed as the last argument of the filter settings controller.
        /// </summary>
        private bool IsAnalysisServicesDimension()
        {
            if (Data is ISR::DashboardModel.DimensionColumnSpec)
            {
                var dim = (ISR::DashboardModel.DimensionColumnSpec)Data;
                return GetWidgetEditorDelegate().GetWidgetProxy().IsAnalysisServicesWidget();
            }
            return false;
        }

        /// <summary>
        /// Requires a dimension column spec, an XMLA pretender provider, and an identifier that the
        /// provider's metadata lists as a date field.
        /// </summary>
        private bool IsXmlaPretenderDate()
        {
            if(Data is ISR::DashboardModel.DimensionColumnSpec)
            {
                var wds = GetWidgetEditorDelegate().GetWidgetProxy().WidgetDatasourceUIMetadata;
                var dim = (ISR::DashboardModel.DimensionColumnSpec)Data;

                return wds.IsXmlaPretenderProvider && wds.IsXmlaPretenderDateField(dim.Identifier);
            }
            return false;
        }

        /// <summary>
        /// Requires a dimension column spec on a Google Ads widget whose identifier equals
        /// SEGMENTS_DATE.
        /// </summary>
        private bool IsGoogleAdsSegmentsDate()
        {
            if (Data is ISR::DashboardModel.DimensionColumnSpec)
            {
                var dim = (ISR::DashboardModel.DimensionColumnSpec)Data;
                return GetWidgetEditorDelegate().GetWidgetProxy().IsGoogleAdsWidget() && dim.Identifier == GoogleAdsProviderModel.SEGMENTS_DATE;
            }

            return false;
        }

        private void ShowFilterSettings(FilterInfoSnapshot snapshot
            , DoubleObjectBlock loadDataBlock)
        {
            // Both special date fields get an inline date range editor in place of the general
            // filter settings dialog.
            if (IsGoogleAdsSegmentsDate() || IsXmlaPretenderDate())
            {

                // The editor works on a clone, so the clicked snapshot stays unchanged unless the
                // apply callback reports a modified one.
                FilterInfoSnapshot cloned_snapshot = snapshot.Clone();

                CPViewBase controller = new DateFilterEditorView(ContextId, cloned_snapshot, null,
                                                new DoubleObjectBlock((orig, modified) =>
                                                {
                                                    // Close filter settings popup -> modal or inline
                                                    CPPopupManager.Manager(ContextId).ClosePopup(_popupId, true);

                                                    // When the result is a QuickFilterSnapshot with both
                                                    // a column spec and a filter, the filter is written
                                                    // onto the column spec before the update callback
                                                    // runs.
                                                    if (modified is QuickFilterSnapshot)
                                                    {
                                                        QuickFilterSnapshot newSnapshot = (QuickFilterSnapshot)modified;
                                                        ISR::DashboardModel.Filter filter = (ISR::DashboardModel.Filter)newSnapshot.GetFilter();
                                                        if ((newSnapshot.colSpec != null) && (filter != null))
                                                        {
                                                            newSnapshot.colSpec.Filter = filter;
                                                        }
                                                    }

                                                    _fieldUpdated(orig, modified);
                                                }),
                                                new ObjectBlock((newFilter) =>
                                                {
                                                    // Close filter settings popup -> modal or inline
                                                    CPPopupManager.Manager(ContextId).ClosePopup(_popupId, true);
                                                }));

                ((DateFilterEditorView)controller).SetApplyButtonEnabledState(true);
                ((DateFilterEditorView)controller).IncludeAllTime = false;

                // The returned id is stored so the editor callbacks can close this popup.
                _popupId = CPPopupManager.ShowContentPopup(this, this, controller, -1d, -1d, CPPopupPosition.Bottom, null, () =>
                {
                });
            }
            else
            {
                // For all other fields, a narrow, tall modal dialog is opened. It uses
                // loadDataBlock to fetch values on demand and _fieldUpdated to report edits.
                VisualizationFilterSettingsViewController controller =
                    new VisualizationFilterSettingsViewController(ContextId, snapshot, loadDataBlock, 
                    _fieldUpdated, 
                    () =>
                    {
                    },
                    IsFilterCell,
                    false,
                    false,
                    IsAnalysisServicesDimension());

                CPPopupManager.ShowNarrowTallScreenModalDialog(this, controller, true);
            }
        }
    }

}
