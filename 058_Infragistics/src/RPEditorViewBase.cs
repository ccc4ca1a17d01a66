using Infragistics.ReportPlus.DashboardModel;
using NativeCommon.Localize;
using System.Collections.Generic;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer;
using Reveal.Sdk;
using System;

using Infragistics.ReportPlus.Analytics;

namespace Infragistics
{
    public class RPEditorViewBase : CPView
    {
        public static readonly string HeaderStyleGuide = CPTheme.ItemGuideStyleLarge;
        public static readonly int ITEMS_TO_ENABLE_SEARCH = 10;

        [Weak]
        protected WidgetEditorDelegate _editorDelegate;
        [Weak]
        protected WidgetViewFeaturesDelegate bdj;

        [Weak]
        public WidgetWrapper WidgetProxy;

        ProgressDisplayView _progressView;
        CPTimer _loadingTimer;

        protected bool _isResource;

        /// <summary>
        /// Block that receives the SelectedDataSourceItemInfo once a data-source change or refresh
        /// has been accepted; it is passed on by both the Refresh menu item and the metadata
        /// browser callback.
        /// </summary>
        protected ObjectBlock _datasourceChangedBlock;
        protected RPDatasourceCell _dataSourceCell;
        protected CPSearchCell _searchCell;

        //Search Additional Options
        protected CPIconButton _searchAdditionalButton;

        /// <summary>
        /// Extra right-side space that LayoutContent subtracts from the search cell width in
        /// addition to the symmetric horizontal padding.
        /// </summary>
        protected double _searchCellRightPadding;
        protected bool _showChangeDataSource;

        /// <summary>
        /// _searchCell is created only when this is true, so LayoutContent checks it before
        /// touching the cell in the visible branch.
        /// </summary>
        readonly bool _hasSearch;

        protected readonly IDataClientFactory dataClientFactory;

        /// <summary>
        /// Y position just below the common header content, set by LayoutContent, from which
        /// subclasses start their own layout.
        /// </summary>
        protected double _top;

        private object browserRef;

        /// <summary>
        /// Kept so subclasses can re-run the most recent search; it is stored before
        /// ExecuteFieldsSearch is called.
        /// </summary>
        protected string _lastSearchTerm;

        public RPEditorViewBase(IDataClientFactory dataClientFactory, string contextId, WidgetEditorDelegate editorDelegate, WidgetViewFeaturesDelegate featuresDelegate, bool hasSearch) : base(contextId)
        {
            this.dataClientFactory = dataClientFactory;
            _editorDelegate = editorDelegate;
            this.bdj = featuresDelegate;
            _isResource = false;

            this.SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);
            _hasSearch = hasSearch;

            if (_hasSearch)
            {
                AddSearch();
            }
        }

        protected void AddSearch()
        {
            _searchCell = new CPSearchCell(this.ContextId, "searchHeader", new StringBlock((searchTerm) =>
                                                  {
                                                   // The term is saved before the search runs, so an
                                                   // override of ExecuteFieldsSearch already sees the
                                                   // new value in _lastSearchTerm.
                                                   _lastSearchTerm = searchTerm; ExecuteFieldsSearch(searchTerm); }), CPTheme.ItemGuideStyleMedium)
            { Font = CurrentTheme.MediumFont };

            UIUtility.SetAccessibilityName(_searchCell, "editorFieldSearchCell");
            this.AddSubview(_searchCell);
        }

        public void SetSearchbarAccessibilityId(string identifier)
        {
            UIUtility.SetAccessibilityName(_searchCell, identifier);
        }

        public virtual void ExecuteFieldsSearch(string searchTerm)
        {
        }

        public void SetWidgetEditorDelegate(WidgetEditorDelegate editorDelegate)
        {
            _editorDelegate = editorDelegate;
        }

        protected void ShowProgressViewWithCancelBlock(ExecutionBlock cancelBlock)
        {
            // Only one progress view exists at a time; a second call while it is showing does
            // nothing, so the first caller's cancel block stays in effect.
            if (_progressView == null)
            {
                _progressView = new ProgressDisplayView(this.ContextId, true, null, cancelBlock);
                _progressView.Start();
                this.AddSubview(_progressView);
                // Relayout places the new progress view at once instead of waiting for the next
                // size change.
                LayoutViews();
            }
        }
        protected void ShowProgressView()
        {
            ShowProgressViewWithCancelBlock(null);
        }

        protected void HideProgressView()
        {
            if (_progressView != null)
            {
                _progressView.Stop();

                RemoveSubview(_progressView);
                _progressView = null;
            }
        }

        public virtual void SetWidget(WidgetWrapper widget)
        {
            WidgetProxy = widget;
            // The widget counts as a resource only when it has a Widget whose DataSpec is a
            // ResourceDataSpec; a null Widget gives false.
            _isResource = widget.Widget != null && widget.Widget.DataSpec is ResourceDataSpec;
            // Passes hardReload = true; the base WidgetUpdated only clears the proxy's
            // CurrentDataRequestTask reference without cancelling it.
            WidgetUpdated(true);
        }

        public virtual void WidgetUpdated(bool hardReload)
        {
            if (WidgetProxy != null)
            {
                WidgetProxy.CurrentDataRequestTask = null;
            }
        }

        public virtual void ThemeUpdated()
        {
        }

        public virtual void SchemaUpdated(CPList schema)
        {
        }

        public virtual void SchemaChanged()
        {
        }

        protected void DataSourceCellClicked()
        {
            CPList list = new CPList();


            /*Edit - */
            if (bdj == null || bdj.ShowEditDataSource())
            {
                list.Add(new CPPopupListItem(this.ContextId, EMIcons.Icons().GetEditIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Edit), null, o =>
                {
                    EditDataSource();
                    return true;
                }));
            }

            /*Refresh*/
            if (!(WidgetProxy.Widget.DataSpec is XmlaDataSpec))
            {

                list.Add(new CPPopupListItem(this.ContextId, EMIcons.Icons().GetRefreshIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Refresh), null, o =>
                {
                    RVAnalyticsUtility.Instance(ContextId).LogRefreshedWidgetEditor();
                    // Refresh rebuilds a selection from the widget's current data source item and
                    // expiration, so it is checked as a change to the same source with refresh =
                    // true.
                    SelectedDataSourceItemInfo dsItemInfo = new SelectedDataSourceItemInfo();
                    dsItemInfo.DataSourceItem = WidgetProxy.Widget.DataSpec.DataSourceItem;
                    dsItemInfo.Expiration = WidgetProxy.Widget.DataSpec.Expiration;
                    dsItemInfo.DataSource = RPDatasourceHelper.FindDataSourceById(WidgetProxy._dashboard, dsItemInfo.DataSourceItem.DataSourceId);
                    // The resource data source is looked up only when the item has a ResourceItem;
                    // otherwise ResourceSource stays unset.
                    if (dsItemInfo.DataSourceItem.ResourceItem != null)
                    {
                        dsItemInfo.ResourceSource = RPDatasourceHelper.FindDataSourceById(WidgetProxy._dashboard, dsItemInfo.DataSourceItem.ResourceItem.DataSourceId);
                    }
                    // The done-with-selection callback is a no-op here because there is no browser
                    // to dismiss.
                    EvaluateOverwriteOrUpdateWidget(dsItemInfo, _datasourceChangedBlock, () => { }, true);
                    return true;
                }));
            }

            CPPopupManager.ShowList(_dataSourceCell.OverFlowButton, list);
        }

        private void EditDataSource()
        {
            // Embedded SDK hosts skip the data catalog lookup and open the browser without catalog
            // data.
            if (SdkUtility.IsEmbedded())
            {
                EditDataSourceInternal(null);
                return;
            }

            // Get dataCatalog data
            BaseDataSourceItem dataItem = WidgetProxy.Widget.DataSpec.DataSourceItem;
            // Catalog data arrives asynchronously, and the browser opens only inside the callback.
            RVUtility.Utility(ContextId).GetDataCatalogDataSourceData(dataItem, _editorDelegate.GetWidgetProxy()._dashboard, new ObjectBlock(o => EditDataSourceInternal((ICatalogDatasourceCellData)o)));
        }

        private void EditDataSourceInternal(ICatalogDatasourceCellData catalogData)
        {
            DataSpec dataSpec = WidgetProxy.Widget.DataSpec;
            BaseDataSourceItem dataItem = dataSpec.DataSourceItem;
            BaseDataSource dataSource = DashboardDocumentUtils.GetDataSource(WidgetProxy._dashboard.DataSources, dataItem.DataSourceId);

            // ShowChangeDataSource comes from bdj when present, otherwise from the widget proxy.
            // The browser's selection callback goes through the same compatibility check as
            // Refresh, with refresh = false.
            browserRef = DataSourceSelectorHelper.ShowMetadataBrowser(dataSource, dataItem, catalogData, WidgetProxy._dashboard, dataSpec, this, null, ContextId, dataClientFactory, DataSourceSelectorMode.Edit, DataSourceSelectorTriggerType.Widget, bdj == null ? WidgetProxy.ShowChangeDataSource : bdj.ShowChangeDataSource(),(selectedDataSourceItemInfo, doneWithSelectionCallback) =>
            EvaluateOverwriteOrUpdateWidget(selectedDataSourceItemInfo, _datasourceChangedBlock, doneWithSelectionCallback, false));
        }

        protected void EvaluateOverwriteOrUpdateWidget(SelectedDataSourceItemInfo dsItemInfo, ObjectBlock datasourceChangedBlock, System.Action doneWithSelectionCallback, bool refresh)
        {
            // When the widget's provider is an XMLA pretender and the selection uses the same
            // provider type as the main data source, the schema check is skipped and the widget is
            // always updated.
            if (WidgetProxy.WidgetDatasourceUIMetadata.IsXmlaPretenderProvider && dsItemInfo.ProviderType == WidgetProxy.MainDataSource.Provider)
            {
                dsItemInfo.UpdateWidget = true;
                dsItemInfo.RefreshData = refresh;
                doneWithSelectionCallback();
                datasourceChangedBlock(dsItemInfo);
            }
            else
            {
                // The cancel block only flags the handle; the schema lookup keeps running, and its
                // result is dropped when it returns.
                TaskHandle task = new TaskHandle();
                ShowProgressViewWithCancelBlock(new ExecutionBlock(() => { task.Cancel(); }));
                GetCompatibleSchema(dsItemInfo, new ObjectBlock(newFields =>
                {
                    // The progress view is hidden before the cancellation check, so it also goes
                    // away after a cancel.
                    HideProgressView();
                    if (task.IsCancelled)
                    {
                        return;
                    }
                    // A null field list means the widget's fields may not fit the new source. In
                    // that case UpdateWidget is false and the user must confirm before the change
                    // goes ahead.
                    dsItemInfo.UpdateWidget = newFields != null;
                    dsItemInfo.RefreshData = refresh;
                    if (newFields != null)
                    {
                        dsItemInfo.NewFields = newFields as List<Field>;
                        doneWithSelectionCallback();
                        datasourceChangedBlock(dsItemInfo);
                    }
                    else
                    {
                        var topMostController = CPPopupManager.Manager(ContextId).GetTopMostViewController();
                        ViewController top = topMostController.TopViewController;
                        // A metadata browser on top has its own spinner, which is stopped so the
                        // confirmation prompt is not shown under a busy indicator.
                        if (top is RPBaseMetadataBrowserViewController)
                            ((RPBaseMetadataBrowserViewController)top).HideProgress();

                        // Only the confirm block continues the change; the other two blocks do
                        // nothing, which leaves the selection unapplied.
                        CPPopupManager.Ask(this, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ChangeTheData), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ChangeTheDataMessage), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ChangeAnyway), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Cancel), CurrentTheme.ErrorColor.Native, null, new ObjectBlock(a =>
                        {
                            RVAnalyticsUtility.Instance(ContextId).LogChangedDataSource();
                            doneWithSelectionCallback();
                            datasourceChangedBlock(dsItemInfo);
                        }), new ObjectBlock(b => { }), new ObjectBlock(c => { }));
                    }
                }));
            }
        }

        private void GetCompatibleSchema(SelectedDataSourceItemInfo dsItemInfo, ObjectBlock handler)
        {
            BaseDataSourceItem changedDsItem = dsItemInfo.DataSourceItem;
            // Ids of data sources added to the dashboard just for this check; they are removed
            // again if the outcome is null, so a rejected change leaves the dashboard's data
            // sources as they were.
            List<object> addedDataSources = new List<object>();
            ObjectBlock result = new ObjectBlock(fields =>
            {
                if (fields == null && addedDataSources.Count > 0)
                {
                    for (int i = 0; i < addedDataSources.Count; i++)
                    {
                        WidgetProxy._dashboard.RemoveDataSource((string)addedDataSources[i]);
                    }
                }
                // Whatever thread the schema arrives on, the handler always runs on the main
                // thread.
                NativeRPUIUtility.ExecuteOnMainThread(new DataLayerBlock(() => handler(fields)));
            });
            BaseDataSourceItem newDsItem = WidgetProxy.Widget.DataSpec.DataSourceItem;
            // Compares the widget's current item with the chosen one. If one has an asset or
            // tabular data and the other does not, the fields cannot be compared and the result is
            // null.
            if (newDsItem.HasAsset != changedDsItem.HasAsset || newDsItem.HasTabularData != changedDsItem.HasTabularData)
            {
                result(null);
            }
            else if (WidgetProxy.Widget.DataSpec is XmlaDataSpec)
            {
                //no need to update widget, fields are dynamic for this type of widgets
                result(null);
            }
            else if (WidgetProxy.Widget.DataSpec is ResourceDataSpec)
            {
                //always compatible
                if (DashboardDocumentUtils.GetDataSource(WidgetProxy._dashboard.DataSources, changedDsItem.DataSourceId) == null)
                {
                    // This source is not recorded in addedDataSources, and the result is a
                    // non-null empty list, so the cleanup in result never runs on this path.
                    DashboardHelper.AddDataSource(WidgetProxy._dashboard, dsItemInfo.DataSource);
                }
                result(new List<Field>());
            }
            else
            {
                // The new source and its resource source must be in the dashboard before the
                // schema can be fetched; only the ones actually added here are tracked for
                // removal.
                if (DashboardDocumentUtils.GetDataSource(WidgetProxy._dashboard.DataSources, changedDsItem.DataSourceId) == null)
                {
                    DashboardHelper.AddDataSource(WidgetProxy._dashboard, dsItemInfo.DataSource);
                    addedDataSources.Add(dsItemInfo.DataSource.Id);
                }
                if (changedDsItem.ResourceItem != null && DashboardDocumentUtils.GetDataSource(WidgetProxy._dashboard.DataSources, changedDsItem.ResourceItem.DataSourceId) == null)
                {
                    DashboardHelper.AddDataSource(WidgetProxy._dashboard, dsItemInfo.ResourceSource);
                    addedDataSources.Add(dsItemInfo.ResourceSource.Id);
                }
                TabularDataSpec tabularSpec = (TabularDataSpec)WidgetProxy.Widget.DataSpec;
                // Transposed tabular specs give null even before any schema is loaded.
                if (tabularSpec.IsTransposed)
                {
                    //cannot evaluate filter dependencies in this case, notify the calling function that we don't know
                    result(null);
                }
                else
                {
                    RefreshSchema(changedDsItem, new ObjectBlock(newFields => {
                        List<Field> newFieldColumns = newFields as List<Field>;
                        // The quick path: every plain field the widget already has exists in the
                        // new schema, so the new fields are accepted at once.
                        if (!IsFieldListContained(tabularSpec.Fields, newFieldColumns))
                        {
                            FiltersUtility.Utility(ContextId).GetReferencedFields(WidgetProxy.Widget, new ObjectBlock(minFieldsObject =>
                            {
                                List<Field> minFields = (List<Field>)minFieldsObject;
                                // Otherwise only the fields the widget's filters reference matter.
                                // None referenced, or all of them present in the new schema, still
                                // counts as compatible. For example, if the widget has fields A
                                // and B and only A is referenced, a schema with A alone is
                                // accepted.
                                bool fieldsContained = minFields.Count == 0 || IsFieldListContained(minFields, newFieldColumns);
                                result(fieldsContained ? newFields : null);
                            }), new StringBlock(error =>
                            {
                                LoggerFactory.Instance.GetLogger().Error("Failed to get schema: {}", error);
                                result(null);
                            }));
                        }
                        else
                        {
                            result(newFields);
                        }
                    }), new Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock(error =>
                    {
                        // Schema errors are reported here on the main thread, not through result,
                        // so handler is not called on this path.
                        NativeRPUIUtility.ExecuteOnMainThread(new DataLayerBlock(() =>
                    {
                        HideProgressView();
                        var popup = CPPopupManager.Manager(ContextId).GetTopMostViewController().TopViewController;
                        if (popup is RPBaseMetadataBrowserViewController)
                        {
                            ((RPBaseMetadataBrowserViewController)popup).StopAndPopUpError(error);
                        }
                        else
                        {
                            ShowError(error);
                        }
                    }));
                        LoggerFactory.Instance.GetLogger().Error("Failed to get schema: {}", error);
                    }));
                }
            }
        }

        void ShowError(Infragistics.ReportPlus.DataLayer.ReportPlusError error)
        {
            CPPopupManager.AskRich(this, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error),
                error.ErrorMessage,
                null,
                NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, this.CurrentTheme.ErrorColor.Native, null, new ObjectBlock(o =>
                {
                    // Dismissing the error also hides any progress view still on screen.
                    HideProgressView();
                }), null);
        }

        private void RefreshSchema(BaseDataSourceItem changedDsItem, ObjectBlock fieldsCallback, Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock errorCallback)
        {
            FiltersUtility.Utility(ContextId).GetFilterSchema(dataClientFactory, WidgetProxy._dashboard, changedDsItem, true, new ObjectBlock(newFields =>
            {
                // Widgets with a MetadataId have the raw schema passed through catalog metadata
                // processing before the caller sees it; both callbacks are forwarded.
                if (WidgetProxy.Widget.MetadataId != null)
                {
                    RVCatalogMetadataUtils.ProcessWidgetMetadata(ContextId, WidgetProxy.Widget.MetadataId, (List<Field>)newFields, fieldsCallback, errorCallback);
                }
                else
                {
                    fieldsCallback(newFields);
                }
            }), errorCallback);
        }

        //Check if new fields contain all field in these, no need to check computed fields.
        private static bool IsFieldListContained(List<Field> contained, List<Field> container)
        {
            // Only non-calculated fields with no TableAlias are checked; each must match a
            // container field by exact name and equal FieldType. An empty contained list returns
            // true. For example, contained [Sales:Number, Margin (calculated)] against container
            // [Sales:Number] returns true, while Sales:String in the container would return false.
            int containedSize = contained.Count;
            int containerSize = container.Count;

            for (int i = 0; i < containedSize; i++)
            {
                Field containedField = contained[i];
                if (!containedField.IsCalculated && containedField.TableAlias == null)
                {
                    bool fieldFound = false;
                    for (int j = 0; j < containerSize; j++)
                    {
                        Field containerField = container[j];
                        if (containerField.FieldName.Equals(containedField.FieldName) && containerField.FieldType == containedField.FieldType)
                        {
                            fieldFound = true;
                            break;
                        }
                    }
                    if (!fieldFound)
                    {
                        return false;
                    }
                }
            }
            return true;
        }

        public virtual string Title
        {
            get
            {
                return "";
            }
        }

        public virtual void WidgetRetrievingData()
        {
        }

        public void CancelDataRequest()
        {
            // Cancels the running request and then always clears the reference; WidgetProxy must
            // be set before this is called.
            if (WidgetProxy.CurrentDataRequestTask != null)
            {
                WidgetProxy.CurrentDataRequestTask.Cancel();
            }

            WidgetProxy.CurrentDataRequestTask = null;
        }

        protected void RefreshResource()
        {
            // Captured local shared by the load callbacks and the timer block; it stays true until
            // either callback runs.
            bool isResourceLoading = true;
            DataClientFactory.DataClient(WidgetProxy).LoadResource(
                WidgetProxy._dashboard,
                WidgetProxy.Widget,
                false,
                new ObjectBlock(r =>
                {
                    isResourceLoading = false;
                    if (r != null)
                    {
                        WidgetProxy.Resource = (ResourceResult)r;
                    }

                    // ResourceNotLoaded follows the final Resource, so a null result keeps the
                    // previous Resource if one was set and marks it not loaded only when there is
                    // none.
                    WidgetProxy.ResourceNotLoaded = (WidgetProxy.Resource == null);
                    if (_editorDelegate != null && !WidgetProxy.ResourceNotLoaded)
                    {
                        _editorDelegate.ResourceReceived();
                    }
                }), new DataLayerErrorBlock(error =>
                {
                    WidgetProxy.Resource = null;
                    WidgetProxy.ResourceNotLoaded = true;

                    isResourceLoading = false;
                    if (_editorDelegate != null)
                    {
                        _editorDelegate.NotifyWidgetUpdated(true);
                    }
                }));
            if (_loadingTimer == null)
            {
                _loadingTimer = new CPTimer(ContextId);
            }
            // The delegate hears RetrievingData only if the load is still running after the 0.25
            // delay, so fast loads show no loading state. The single timer is reused and started
            // again on each call.
            _loadingTimer.StartAndFireOnce(0.25, new ExecutionBlock(() =>
            {
                if (isResourceLoading && _editorDelegate != null)
                {
                    _editorDelegate.RetrievingData();
                }
            }));
        }

        protected virtual void UpdateDataAndSchema(bool refresh)
        {
            // Tabular widgets are told about the schema change before their data reload starts.
            if (WidgetProxy.Widget.DataSpec.IsTabular)
            {
                SchemaChanged();
            }

            UpdateWidgetData(refresh);
        }

        public void UpdateWidgetData()
        {
            UpdateWidgetData(false);
        }

        public override void Unload()
        {
            base.Unload();
            // Stops any pending one-shot loading notice, so RetrievingData does not reach the
            // delegate after unload.
            if (_loadingTimer != null)
            {
                _loadingTimer.Stop();
            }
        }

        public virtual void UpdateWidgetData(bool refresh)
        {
            // Any previous request is cancelled first, so callbacks from an earlier load do not
            // overlap with this one.
            CancelDataRequest();
            bool isResourceLoading = false;

            // Load target dashboard if needed
            WidgetProxy.ResourceNotLoaded = false;

            // Resource widgets skip the data request and go through RefreshResource instead, which
            // sets up its own timer.
            if (WidgetProxy.Widget.DataSpec != null && WidgetProxy.Widget.DataSpec is ResourceDataSpec)
            {
                RefreshResource();
                return;
            }

            if (_editorDelegate != null)
            {
                _editorDelegate.NotifyDataRequestStarted();
            }

            // Data is cleared before the request, so the editor cannot show old data while the new
            // request is running.
            WidgetProxy.Data = null;
            WidgetProxy.CurrentDataRequestTask = DataClientFactory.DataClient(WidgetProxy).LoadDataForWidget(WidgetProxy, refresh, new DataLayerSuccessBlock(() =>
            {
                // The view may have been unloaded while the request ran; its callbacks are then
                // ignored.
                if (IsUnloaded)
                {
                    return;
                }

                if (_editorDelegate != null)
                {
                    _editorDelegate.NotifyDataRequestCompleted();
                }

                if (WidgetProxy.Widget.VisualizationDataSpec is AssetVisualizationDataSpec || WidgetProxy.Widget.VisualizationSettings is AssetVisualizationSettings)
                {
                    // For asset visualizations the loaded data is resolved to a sub-dashboard,
                    // whose first widget's resource is then loaded as a second step.
                    IDashboardDocument subDashboard = DashboardDocumentUtils.GetDashboardForAssetVisualization(ContextId, WidgetProxy.Data, WidgetProxy.Widget);
                    if (subDashboard != null)
                    {
                        // The data task is finished, so the flag now keeps the delayed
                        // RetrievingData notice valid while the resource loads.
                        isResourceLoading = true;
                        WidgetProxy.CurrentDataRequestTask = null;
                        DataClientFactory.DataClient(WidgetProxy).LoadResource(
                            subDashboard,
                            (Widget)subDashboard.Widgets[0],
                            false,
                            new ObjectBlock(r =>
                            {
                                // Resource is cleared first, so an empty result never leaves a
                                // resource from an earlier load.
                                WidgetProxy.Resource = null;
                                if (r != null)
                                {
                                    WidgetProxy.Resource = (ResourceResult)r;
                                }

                                WidgetProxy.ResourceNotLoaded = (WidgetProxy.Resource == null);

                                isResourceLoading = false;
                                if (_editorDelegate != null && !WidgetProxy.ResourceNotLoaded)
                                {
                                    _editorDelegate.ResourceReceived();
                                }
                            }), new DataLayerErrorBlock(error =>
                            {
                                WidgetProxy.ResourceNotLoaded = true;
                                WidgetProxy.Resource = null;

                                isResourceLoading = false;
                                if (_editorDelegate != null)
                                {
                                    _editorDelegate.NotifyWidgetUpdated(true);
                                }
                            }));
                    }
                    else
                    {
                        // Mark resource as not loaded if url column is assigned
                        if (WidgetProxy.Widget.VisualizationDataSpec is AssetVisualizationDataSpec && ((AssetVisualizationDataSpec)WidgetProxy.Widget.VisualizationDataSpec).UrlColumn != null)
                        {
                            WidgetProxy.ResourceNotLoaded = true;
                        }

                        WidgetProxy.Resource = null;
                        if (_editorDelegate != null)
                        {
                            _editorDelegate.NotifyWidgetUpdated(true);
                        }
                    }
                }
                else if (_editorDelegate != null)
                {
                    _editorDelegate.NotifyWidgetUpdated(true);
                }
            }), new Infragistics.ReportPlus.DataLayer.DataLayerErrorBlock(error =>
            {
                if (_editorDelegate != null)
                {
                    _editorDelegate.NotifyDataRequestFailed();
                }
                // Failure shows an error popup, and the delegate is told both that the request
                // failed and that the reload was cancelled.
                CPPopupManager.AskRich(this, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error),
                    error.ErrorMessage,
                    null,
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, CurrentTheme.ErrorColor.Native);
                if (_editorDelegate != null)
                {
                    _editorDelegate.CancelReloadData();
                }
            }));
            if (_loadingTimer == null)
            {
                _loadingTimer = new CPTimer(ContextId);
            }
            _loadingTimer.StartAndFireOnce(0.25, new ExecutionBlock(() =>
            {
                // At the 0.25 delay, either a data task that is still set or a resource load still
                // in progress counts as loading.
                if ((WidgetProxy.CurrentDataRequestTask != null || isResourceLoading) && _editorDelegate != null)
                {
                    _editorDelegate.RetrievingData();
                }
            }));
        }

        public void LayoutViews()
        {
            // Layout runs only once the view has a real size; before that, SizeChanged will do it
            // later.
            if (this.CurrentWidth > 0 && this.CurrentHeight > 0)
            {
                SizeChanged(this.CurrentWidth, this.CurrentHeight);
            }
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            double y = 0;
            // The whole area goes to LayoutContent, since the base adds nothing above it.
            LayoutContent(0, y, w, h - y);

            if (_progressView != null)
            {
                double size = CurrentTheme.LargeHitSize;
                double width = _progressView.CalculateWidth(size);
                // The progress view is a LargeHitSize-tall strip, centered both ways in the area.
                MeasureView(_progressView, w / 2 - width / 2, y + (h - y) / 2 - size / 2, width, size);
            }
        }

        protected virtual bool ShouldShowSearch()
        {
            return false;
        }

        protected virtual double SearchHorizontalPadding()
        {
            return 0;
        }

        /// <summary>
        /// The implementation should be responsible for doing the layout of whatever it wants.
        /// The subclass will be provided with this x, y, w, h signaling the bounding region that's left after laying out the common stuff.
        /// </summary>
        public virtual void LayoutContent(double x, double y, double w, double h)
        {
            _top = y;

            // The search bar is laid out only when it exists and the subclass asks for it; in
            // every other case an existing cell is hidden.
            if (_hasSearch && ShouldShowSearch())
            {
                _searchCell.IsHidden = false;

                double padding = NativeUIUtility.Utility().Densify(5);
                double horizontalpadding = SearchHorizontalPadding();
                double cellHeight = _searchCell.SizingGuide.Height;
                // Width example: w = 400, horizontal padding 10, right padding 0 and a 24-wide
                // icon button give 400 - 20 = 380, then 380 - (10 + 24) = 346 for the cell. The
                // button then sits at x + 366 with width 24.
                double searchCellwidth = w - horizontalpadding * 2 - _searchCellRightPadding;

                double searchButtonWidth = _searchCell.SizingGuide.ButtonGuide.IconSize;
                if (_searchAdditionalButton != null)
                {
                    searchCellwidth = searchCellwidth - (horizontalpadding + searchButtonWidth);
                }

                _top = _top + padding;

                MeasureView(_searchCell, x + horizontalpadding, _top, searchCellwidth, cellHeight);

                //Search Additional Button
                if (_searchAdditionalButton != null)
                {
                    MeasureView(_searchAdditionalButton, x + horizontalpadding + searchCellwidth + horizontalpadding, _top, searchButtonWidth, cellHeight);
                }

                // _top ends one padding below the search cell, so subclass content starts after
                // the bar plus equal gaps above and below it.
                _top = _top + padding + cellHeight;
            }
            else
            {
                if (_searchCell != null)
                {
                    _searchCell.IsHidden = true;
                }
            }
        }
    }
}
