/*
 * Wraps a dashboard Widget with the per-view state the UI needs around it: loaded and highlighted
 * data, the error, the resource, the theme, the paging position, the visualization type and a
 * delegate that receives notifications. The constructor and SetWidget migrate the widget before
 * resolving its type. LoadDataFromDataLayer fetches through the data client, asking for
 * highlighted data when cross filtering applies, and WidgetDataReceived stores the results on the
 * main thread unless the load was cancelled. Copy writes a changed widget back into the dashboard
 * by id. Capability checks combine provider metadata with the item's server-aggregation flag.
 */
using System.Collections.Generic;
using System;

using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
    public class WidgetWrapper
    {
        [Weak]
        public Widget Widget;
        /// <summary>
        /// Set only by SetWidget, together with Widget; unlike Widget, it carries no [Weak]
        /// attribute.
        /// </summary>
        private Widget _strongWidgetRef;
        [Weak]
        public IDashboardDocument _dashboard;
        private string _contextId;
        private IDataTableResult _highlightedData;
        private IDataTableResult _data;
        public string ThemeId; // only if WidgetDoc
        public ResourceResult Resource;
        public VisualizationType WidgetType;
        public VisualizationType InitialWidgetType;
        public string CustomVisualization;
        public VisualizationSettings InitialVisualizationSettings;
        public bool AlreadyLoaded;
        /// <summary>
        /// When true at the moment a result arrives, WidgetDataReceived discards the data and
        /// restores Widget from WidgetCopy.
        /// </summary>
        public bool DataLoadCancelled;
        /// <summary>
        /// When true, WidgetIsEmptyState reports false whatever the data is.
        /// </summary>
        public bool ResourceNotLoaded;
        public TaskHandle CurrentDataRequestTask;
        public CPList GridColumnSorts;
        public bool ShowChangeDataSource;
        public bool SuspendAdornments;
        [Weak]
        public Widget WidgetCopy;
        [Weak]
        public WidgetDelegate WidgetDelegate;
        ///<summary>
        /// For the case when api 'widget->datasource' navigation is expensive.
        ///</summary>
        public CPList UpdatedDataSources;

        /// <summary>
        /// Flag to be used in RV to show paging is disable before widget is loaded.
        /// </summary>
        public bool IsVisualizationDisabled { get; set; }

        #region Paging options

        /// <summary>
        /// The constructor fills PagingEnabled and PagingPageSize from grid settings;
        /// ResetPagingPosition derives the page and index range from the page size.
        /// </summary>
        public bool PagingEnabled;
        public int PagingCurrentPage;
        public int PagingStartIndex;
        public int PagingEndIndex;
        public int PagingPageSize;
        public int PagingTotalItems;
        public int PagingTotalPages;

        /// <summary>
        /// Whether data fetch triggered by clientside paged grid
        /// navigation event.
        /// </summary>
        public bool PagingIsNavigating;

        #endregion

        #region Constructors

        /// <summary>
        /// Sets only the context id, so no migration, paging or theme setup runs; CopyForExport
        /// uses it and fills in the rest through an initializer.
        /// </summary>
        private WidgetWrapper(string contextId)
        {
            _contextId = contextId;
        }

        public WidgetWrapper(string contextId, Widget w, IDashboardDocument db)
        {
            _contextId = contextId;
            Widget = w;
            _dashboard = db;

            // Migration runs before paging and type are read, so both reflect the migrated
            // settings; IsReportingServicesWidget needs Widget and _dashboard, which are assigned
            // just above.
            DashboardModelUtils.MigrateVisualization(w);
            if (IsReportingServicesWidget())
            {
                DashboardModelUtils.MigrateProvider(w);
            }

            // apply paging model
            if (w.VisualizationSettings is GridVisualizationSettings)
            {
                // Only grid visualizations set paging; any other type leaves PagingEnabled false
                // and PagingPageSize 0.
                var settings = (GridVisualizationSettings)w.VisualizationSettings;
                PagingEnabled = settings.PagedRows;
                PagingPageSize = settings.PagedRowsSize;
            }

            // The dashboard is dereferenced here, so a null dashboard throws.
            ThemeId = _dashboard.ThemeId;

            // The current and initial type start out equal; the initial values keep what the
            // widget had when it was wrapped.
            WidgetType = InitialWidgetType = VisualizationHelper.ResolveType(w.VisualizationSettings);
            InitialVisualizationSettings = w.VisualizationSettings;
            GridColumnSorts = new CPList();

            ResourceNotLoaded = false;
        }
        #endregion

        public string ContextId
        {
            get
            {
                return _contextId;
            }
        }

        public bool IsExternalWidget
        {
            get
            {
                // Requires a widget whose id RVNavigationConstants.IsWidget accepts and a
                // dashboard that is not the dummy dashboard of a widget document.
                return Widget != null && RVNavigationConstants.IsWidget(Widget.Id) && _dashboard != null && !_dashboard.IsDummyDashboardForWidgetDocument;
            }
        }

        /// <summary>
        /// For use when an instance is not associated with any widget.
        /// </summary>
        public DashboardTheme Theme
        {
            get
            {
                // A custom background colour on the widget selects a theme variant with that
                // background; otherwise the plain theme for ThemeId is used.
                if (Widget != null && Widget.CustomBackgroundColor != null)
                {
                    return DashboardThemeManager.Manager(ContextId).GetThemeWithWidgetBackground(ThemeId, Widget.CustomBackgroundColor);
                }

                return DashboardThemeManager.Manager(ContextId).GetTheme(ThemeId);
            }
        }

        /// <summary>
        /// True means empty. Resource data specs and unloaded resources are never empty. Otherwise,
        /// null data or a table with zero rows and zero columns is empty. Data with content still
        /// counts as empty for a geo map with no region, or for an asset visualization with no
        /// Resource. Example: a grid with 3 rows returns false, and a geo map with rows but an
        /// empty Region returns true.
        /// </summary>
        public bool WidgetIsEmptyState()
        {
            if (!(Widget.DataSpec is ResourceDataSpec) && !ResourceNotLoaded)
            {
                if (Data != null && (Data.Table.RowCount != 0 || Data.Table.ColumnCount != 0))
                {
                    if (InitialVisualizationSettings is GeoMapBaseVisualizationSettings &&
                        CPStringUtility.IsNullOrEmpty(((GeoMapBaseVisualizationSettings)InitialVisualizationSettings).Region))
                    {
                        ; // show map visualization
                    }
                    else if (Resource == null &&
                    (Widget.VisualizationDataSpec is AssetVisualizationDataSpec || Widget.VisualizationSettings is AssetVisualizationSettings))
                        ; // show asset visualization
                    else
                    {
                        return false;
                    }
                }
                return true;
            }
            return false;
        }

        public void SetWidget(Widget w)
        {
            // Unlike the constructor, this leaves paging, ThemeId and GridColumnSorts as they
            // were.
            _strongWidgetRef = Widget = w;
            // As in the constructor, migration runs first so the type reflects the migrated settings.
            DashboardModelUtils.MigrateVisualization(w);
            if (IsReportingServicesWidget())
            {
                DashboardModelUtils.MigrateProvider(w);
            }
            // Type and initial settings change only when the new widget has settings.
            if (w.VisualizationSettings != null)
            {
                WidgetType = InitialWidgetType = VisualizationHelper.ResolveType(w.VisualizationSettings);
                InitialVisualizationSettings = w.VisualizationSettings;
            }
        }

        public WidgetWrapper Clone()
        {
            // Goes through the full constructor with Widget.Clone(), so migration, paging setup
            // and ThemeId rerun. Then the listed state is assigned over that: Data, Resource and
            // ItemMetadata share the same references, and UpdatedDataSources gets a new list from
            // CopyCPList. Error, HighlightedData, the delegate and the load flags are not carried
            // over, and GridColumnSorts starts as a new list.
            return new WidgetWrapper(ContextId, (Widget)Widget.Clone(), _dashboard)
            {
                Data = this.Data,
                Resource = this.Resource,
                ShowChangeDataSource = this.ShowChangeDataSource,
                UpdatedDataSources = UpdatedDataSources == null ? null : ArrayUtility.CopyCPList(UpdatedDataSources),

                ItemMetadata = this.ItemMetadata,
                PagingCurrentPage = this.PagingCurrentPage,
                PagingEnabled = this.PagingEnabled,
                PagingEndIndex = this.PagingEndIndex,
                PagingIsNavigating = this.PagingIsNavigating,
                PagingPageSize = this.PagingPageSize,
                PagingStartIndex = this.PagingStartIndex,
                PagingTotalItems = this.PagingTotalItems,
                PagingTotalPages = this.PagingTotalPages,
            };
        }

        public void Copy(WidgetWrapper copy)
        {
            // The id is taken before Widget is overwritten, so the dashboard slot holding the old
            // widget receives the new one; if this wrapper had no widget, the copy's id is used.
            string widgetId = (Widget == null) ? copy.Widget.Id : Widget.Id;

            this.Data = copy.Data;
            Error = copy.Error;
            Resource = copy.Resource;
            ThemeId = copy.ThemeId;
            _dashboard = copy._dashboard;
            // Both types take the copy's current WidgetType, not its InitialWidgetType.
            WidgetType = InitialWidgetType = copy.WidgetType;
            InitialVisualizationSettings = copy.InitialVisualizationSettings;

            Widget = copy.Widget;
            GridColumnSorts = copy.GridColumnSorts;
            ShowChangeDataSource = copy.ShowChangeDataSource;

            UpdateWidgetInDashboard(widgetId);
        }

        public void UpdateWidgetInDashboard(string widgetId)
        {
            // A null id falls back to the current widget's id; if neither exists, nothing changes.
            if (widgetId == null && Widget != null)
            {
                widgetId = Widget.Id;
            }

            if (widgetId != null)
            {
                int documentWidgetIndex = -1;
                // Only the first widget with a matching id is replaced; with no match the
                // dashboard is left unchanged.
                for (int i = 0; i < _dashboard.Widgets.Count; ++i)
                {
                    if (((Widget)_dashboard.Widgets[i]).Id.Equals(widgetId))
                    {
                        documentWidgetIndex = i;
                        break;
                    }
                }
                if (documentWidgetIndex != -1)
                {
                    _dashboard.ReplaceWidgetAt(documentWidgetIndex, Widget);
                }
            }
        }

        public WidgetWrapper CopyForExport(IDashboardDocument dashboardDocumentP, Widget widgetP)
        {
            // Built with the private constructor, so no migration runs; the widget and dashboard
            // come from the arguments. GridColumnSorts and UpdatedDataSources are shared rather
            // than copied, and the paging fields, delegate and WidgetCopy keep their defaults.
            var wrapper = new WidgetWrapper(ContextId) {
                AlreadyLoaded = AlreadyLoaded,
                DataLoadCancelled = DataLoadCancelled,
                Error = Error,
                GridColumnSorts = GridColumnSorts,
                InitialVisualizationSettings = InitialVisualizationSettings,
                InitialWidgetType = InitialWidgetType,
                ItemMetadata = ItemMetadata,
                Resource = Resource,
                ResourceNotLoaded = ResourceNotLoaded,
                ShowChangeDataSource = ShowChangeDataSource,
                SuspendAdornments = SuspendAdornments,
                ThemeId = ThemeId,
                UpdatedDataSources = UpdatedDataSources,
                WidgetType = WidgetType,
                _dashboard = dashboardDocumentP,
                _data = _data,
                _highlightedData = _highlightedData,
                Widget = widgetP };
            return wrapper;
        }

        public IDataTableResult HighlightedData
        {
            get
            {
                return _highlightedData;
            }
            set
            {
                _highlightedData = value;
            }
        }

        public IDataTableResult Data
        {
            get
            {
                return _data;
            }
            set
            {
                _data = value;
            }
        }

        public ICatalogItemMetadata ItemMetadata { get; set; }

        public ReportPlusError Error { get; set; }

        public DatasourceUIMetadata WidgetDatasourceUIMetadata
        {
            get
            {
                var provider = DashboardDocumentUtils.GetWidgetDataSourceProvider(_dashboard, Widget);
                // Null when the widget's data source has no provider.
                return provider == null ? null : DatasourceUIMetadataRegistry.Instance(ContextId).GetMetadataForProvider(provider);
            }
        }

        public bool IsSimulatedXmlaWidget()
        {
            return IsGoogleAdsWidget() || WidgetDatasourceUIMetadata.IsXmlaPretenderProvider;
        }

        public bool IsGoogleAdsWidget()
        {
            return DashboardDocumentUtils.IsGoogleAdsWidget(_dashboard, Widget);
        }

        public bool IsAnalysisServicesWidget()
        {
            return DashboardDocumentUtils.IsAnalysisServicesWidget(_dashboard, Widget);
        }

        public bool IsReportingServicesWidget()
        {
            return DashboardDocumentUtils.IsReportingServicesWidget(_dashboard, Widget);
        }

        public bool IsBigQueryWidget()
        {
            return DashboardDocumentUtils.IsBigQueryWidget(_dashboard, Widget);
        }

        public List<string> GetSupportedCalculatedFunctions(ProviderMetadata providerMetadata, bool preCalculated)
        {
            // Example: for pre-calculated functions, when the provider supports pre-calculated
            // fields and server aggregation is both supported and optional, an item that is not in
            // server aggregation mode gets null. Every other pre-calculated case gets
            // SupportedPreCalculatedFunctions.
            if (preCalculated)
            {
                if (providerMetadata.PreCalculatedFieldsSupported)
                {
                    if (providerMetadata.ServerSideAggregationSupported && providerMetadata.ServerSideAggregationOptional)
                    {
                        if (!IsServerAggregationItem()) {
                            // Always allow user creating pre-calculated field no matter the mode (on or off) of server aggregation
                            return null;
                        }
                    }
                }
                return providerMetadata.SupportedPreCalculatedFunctions;
            }
            else
            {
                return providerMetadata.SupportedPostCalculatedFunctions;
            }
        }

        public bool IsServerAggregationSupported(ProviderMetadata providerMetadata)
        {
            return (providerMetadata != null && providerMetadata.ServerSideAggregationSupported);
        }

        public bool IsServerAggregationOptional(ProviderMetadata providerMetadata)
        {
            return (providerMetadata != null && providerMetadata.ServerSideAggregationOptional);
        }

        public bool IsServerAggregationReadOnly()
        {
            var mainDS = MainDataSource;
            // With no main data source the mode is read-only; a data source without the key is not
            // read-only, and otherwise the stored bool decides.
            if (mainDS == null)
            {
                return true;
            }

            if (!mainDS.Properties.ContainsKey(ProviderKeys.ServerAggregationModeReadOnly))
            {
                return false;
            }
            return mainDS.Properties.GetBoolValue(ProviderKeys.ServerAggregationModeReadOnly);
        }

        public BaseDataSource MainDataSource
        {
            get
            {
                return DashboardDocumentUtils.GetMainDataSource(_dashboard, Widget);
            }
        }

        public bool IsServerAggregationItem()
        {
            // A missing widget, data spec or item counts as not server aggregation; the key must
            // be present and set to true.
            var dsItem = (Widget == null || Widget.DataSpec == null) ? null : Widget.DataSpec.DataSourceItem;
            return dsItem != null && dsItem.Properties.ContainsKey(ProviderKeys.ServerAggregationMode) && dsItem.Properties.GetBoolValue(ProviderKeys.ServerAggregationMode);
        }

        public bool IsBlendingSupported(ProviderMetadata providerMetadata)
        {
            // Null metadata counts as supported. When server aggregation is optional and no
            // same-datasource server-side composite exists, blending is allowed only when the item
            // is not in server aggregation mode.
            if (providerMetadata == null)
            {
                return true;
            }
            if (providerMetadata.IsBlendingSupported)
            {
                if (providerMetadata.ServerSideAggregationSupported && providerMetadata.ServerSideAggregationOptional && !providerMetadata.SameDatasourceServerSideCompositeSupported)
                {
                    return !IsServerAggregationItem();
                }
                return true;
            }
            return false;
        }

        public bool IsMachineLearningIntegrationSupported(ProviderMetadata providerMetadata)
        {
            // Same rule as IsBlendingSupported, except that the same-datasource composite flag
            // plays no part.
            if (providerMetadata == null)
            {
                return true;
            }
            if (providerMetadata.IsMachineLearningIntegrationSupported)
            {
                if (providerMetadata.ServerSideAggregationSupported && providerMetadata.ServerSideAggregationOptional)
                {
                    return !IsServerAggregationItem();
                }
                return true;
            }
            return false;
        }

        public void ResetPagingPosition()
        {
            // Pages are 1-based and indexes 0-based inclusive: a page size of 25 gives indexes 0
            // to 24, and a page size of 0 gives an end index of -1.
            PagingCurrentPage = 1;
            PagingStartIndex = 0;
            PagingEndIndex = (PagingPageSize - 1);
        }

        internal void UpdateQuickFilters()
        {
            // Without a delegate this does nothing.
            if (WidgetDelegate != null)
            {
                WidgetDelegate.UpdateQuickFilters();
            }
        }

        public void CrossFilterDeleted()
        {
            if (WidgetDelegate != null)
            {
                WidgetDelegate.CrossFilterDeleted();
            }
        }

        internal void UdpdateCrossFiltersSelectedItems()
        {
            if (WidgetDelegate != null)
            {
                // Each global filter whose cross-filtering source is this widget sends its
                // selected values to the delegate, so several matching filters mean several calls.
                CPList globalFilters = _dashboard.GlobalFilters;
                for (int i = 0; i < globalFilters.Count; i++)
                {
                    GlobalFilter globalFilter = (GlobalFilter)globalFilters[i];
                    CPList selectedItems = null;

                    if (globalFilter.CrossFilteringSourceWidgetId == this.Widget.Id)
                    {
                        selectedItems = FiltersUtility.GetSelectedValuesFromFilter(globalFilter);
                        WidgetDelegate.UdpdateCrossFiltersSelectedItems(selectedItems);
                    }
                }
            }
        }

        public void LoadDataFromDataLayer(bool notifyLoadingState, ExecutionBlock successBlock, DataLayerErrorBlock errorBlock)
        {
            // When notifyLoadingState is true, WidgetDelegate must not be null. On error the
            // delegate gets WidgetDataUpdated(false) before errorBlock runs; on success
            // WidgetDataReceived does the notifying.
            if (notifyLoadingState)
            {
                this.WidgetDelegate.RetrievingWidgetData();
            }
            FetchData(successBlock, (e) =>
            {
                if (notifyLoadingState)
                {
                    this.WidgetDelegate.WidgetDataUpdated(false);
                }
                if (errorBlock != null)
                {
                    errorBlock(e);
                }
            });
        }

        private void FetchData(ExecutionBlock successBlock, DataLayerErrorBlock errorBlock)
        {
            // Errors from the data layer are passed on to errorBlock on the main thread.
            DataLayerErrorBlock dataLayerErrorBlock = (error) => NativeRPUIUtility.ExecuteOnMainThread(() =>
            {
                if (errorBlock != null)
                {
                    errorBlock(error);
                }
            });

            // Highlighted data is requested only when a delegate exists, it has cross filtering
            // enabled and the widget is bound to a cross filter; otherwise a plain load runs and
            // HighlightedData becomes null.
            if (this.WidgetDelegate != null &&
                this.WidgetDelegate.CrossFilteringEnabled() &&
                DashboardModelUtils.IsWidgetBoundToCrossFilter(Widget))
            {
                DataClientFactory.DataClient(this).LoadDataWithHighlightForWidget(
                    _dashboard,
                    this,
                    null,
                    false,
                    null,
                    (data, highlightedData) => WidgetDataReceived(successBlock, data, highlightedData),
                    dataLayerErrorBlock);
            }
            else
            {
                DataClientFactory.DataClient(this).LoadDataForWidget(
                    _dashboard,
                    this,
                    null,
                    false,
                    (updatedData) => WidgetDataReceived(successBlock, updatedData, null),
                    dataLayerErrorBlock);
            }
        }

        private void WidgetDataReceived(ExecutionBlock successBlock, IDataTableResult updatedData, IDataTableResult highlightedData)
        {
            // DataLoadCancelled is checked on the main thread when the result arrives, not when
            // the request starts.
            NativeRPUIUtility.ExecuteOnMainThread(() =>
            {
                if (!DataLoadCancelled)
                {
                    Data = updatedData;
                    HighlightedData = highlightedData;
                    if (successBlock != null)
                    {
                        successBlock();
                    }
                    if (this.WidgetDelegate != null)
                    {
                        this.WidgetDelegate.WidgetDataUpdated(false);
                    }
                }
                else
                {
                    if (WidgetCopy != null)
                    {
                        // A cancelled load also skips successBlock and the delegate notification.
                        Widget = WidgetCopy;
                    }
                }
            });
        }

    }
}
