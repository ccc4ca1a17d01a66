/*
 * Opens data source and metadata pickers in one of two ways, chosen by
 * SdkUtility.ServerSideDataSourcesEnabled. When it is on, navigation goes through the routing
 * factory and SetupDataSourceItemRoutingHelper. When it is off, it goes through the app manager
 * and RVDataSourceExplorer screens. ShowDataSourceSelector ends with a selected item passed to
 * block, registering its data source with the dashboard first if asked. ShowMetadataBrowser opens
 * the browser for an existing item and chooses how to present it from the view type it gets back.
 */
using System;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.Reveal;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DashboardModel.Internal;
using Microsoft.CSharp;
using Reveal.Sdk;

namespace Infragistics
{
    internal class DataSourceSelectorHelper
    {
        internal static void ShowDataSourceSelector(CPViewBase relativeView, CPNavigationViewController navigationController,
            string contextId, IDataClientFactory dataClientFactory, IDashboardDocument dashboard,
            string preSelectedDS, DataSourceSelectorMode mode, DataSourceSelectorTriggerType trigger,
            bool shouldAddDataSourceToDashboard, BoolForObjectBlock validatorBlock, Action<SelectedDataSourceItemInfo> block)
        {
            if (SdkUtility.ServerSideDataSourcesEnabled)
            {
                // With no preselected data source the full selector starts from the data source
                // list. Otherwise it jumps straight to item selection for that dashboard data
                // source.
                if (CPStringUtility.IsNullOrEmpty(preSelectedDS))
                {
                    IDataSourceSelectorRoutingFactory routingFactory =
                        (IDataSourceSelectorRoutingFactory)UIServiceLocator.Instance.GetService(typeof(IDataSourceSelectorRoutingFactory));
                    routingFactory.Create(contextId, dataClientFactory,
                        result =>
                        {
                            DataSourceItemSelected(dashboard, shouldAddDataSourceToDashboard, block, result);
                        }, relativeView).RouteToDataSourceSelector();
                }
                else
                {
                    // preSelectedDS is used as the key to fetch the dashboard's own data source.
                    SetupDataSourceItemRoutingHelper.RouteToDataSourceItemSelector(dashboard.GetDataSource(preSelectedDS).CreateDataSourceInfo(), relativeView, navigationController, 
                        contextId, dataClientFactory, result => {DataSourceItemSelected(dashboard, shouldAddDataSourceToDashboard, block, result);});
                }
            }
            else
            {
                // Filled in by the last callback once the screen opens, then read when a selection
                // arrives so the right popup is closed.
                string popupId = null;
                RVUtility.Utility(contextId).GetAppManager(dashboard.AppInstanceId)
                    .ShowSelectDatasourcesScreen(relativeView, navigationController, dashboard, obj =>
                    {
                        // Both the navigation stack and the popup are unwound before the result is
                        // handed on.
                        if (navigationController != null) navigationController.PopToRootViewController(true);
                        CPPopupManager.Manager(contextId).ClosePopup(popupId, true);

                        SelectedDataSourceItemInfo resultInfo = (SelectedDataSourceItemInfo)obj;

                        if (shouldAddDataSourceToDashboard)
                        {
                            // This path registers through RPDatasourceHelper, while the
                            // server-side path calls dashboard.AddDataSource directly.
                            RPDatasourceHelper.AddNewDataSources(dashboard, resultInfo);
                        }

                        block(resultInfo);
                    }, preSelectedDS, mode, trigger, validatorBlock, openedPopupId =>
                    {
                        popupId = openedPopupId;
                    });
            }
        }

        /// <summary>
        /// Shared completion for both server-side branches. It registers the item's data source id
        /// and the provider of the result's data source, then calls block.
        /// </summary>
        private static void DataSourceItemSelected(IDashboardDocument dashboard, bool shouldAddDataSourceToDashboard, Action<SelectedDataSourceItemInfo> block, SelectedDataSourceItemInfo result)
        {
            if (shouldAddDataSourceToDashboard)
            {
                dashboard.AddDataSource(result.DataSourceItem.DataSourceId, result.DataSource.Provider);
            }

            block(result);
        }

        /// <summary>
        /// Returns null on the server-side path and the RVDataSourceExplorer otherwise. The
        /// callback receives the result together with an action that dismisses whatever was shown.
        /// </summary>
        internal static object ShowMetadataBrowser(BaseDataSource dataSource, BaseDataSourceItem dataSourceItem, ICatalogDatasourceCellData catalogData, IDashboardDocument dashboard, DataSpec dataSpec, CPViewBase relativeView, CPNavigationViewController navigationController,
            string contextId, IDataClientFactory dataClientFactory, DataSourceSelectorMode mode, DataSourceSelectorTriggerType trigger, bool showChangeDataSource, Action<SelectedDataSourceItemInfo, Action> callback)
        {
            if (SdkUtility.ServerSideDataSourcesEnabled)
            {
                SetupDataSourceItemRoutingHelper.RouteToSetupDataSourceItem(dataSource.CreateDataSourceInfo(), dataSourceItem,
                    navigationController == null ? (object)relativeView : navigationController, contextId, 
                    dataClientFactory, mode, callback);
                return null;
            }
            else
            {
                // Assigned only when the browser is shown as a popup, so the close action below
                // can tell whether to close a popup or pop the navigation stack to its root.
                string popupId = null;
                RVDataSourceExplorer dsExplorer = RVUtility.Utility(contextId).CreateDataSourceExplorer(dataClientFactory, relativeView, dashboard,
                        mode, null);
                dsExplorer.GetMetadataBrowserView(dataSourceItem, catalogData, dashboard, dataSpec,
                    res => callback((SelectedDataSourceItemInfo)res, () =>
                    {
                        if (popupId != null)
                        {
                            CPPopupManager.Manager(contextId).ClosePopup(popupId, true);
                        }
                        else if (navigationController != null)
                        {
                            navigationController.PopToRootViewController(true);
                        }

                    }), trigger, mb =>
                    {
                        bool isWidgetTrigger = trigger == DataSourceSelectorTriggerType.Widget;
                        if (mb is RPMetadataBrowserViewControllerBase)
                        {
                            RPMetadataBrowserViewControllerBase mbvc = (RPMetadataBrowserViewControllerBase)mb;

                            if (isWidgetTrigger)
                            {
                                // Allow-access editing starts enabled. For a dashboard data source
                                // whose provider has public link support, it stays enabled only if
                                // a provider can be resolved for that data source.
                                if (mbvc.MetadataItem is DataSourceItemMetadata)
                                {
                                    var dsItemMetadata = (DataSourceItemMetadata)mbvc.MetadataItem;
                                    dsItemMetadata.CanEditAllowAccess = true;

                                    if (dsItemMetadata.DataSourceItem != null)
                                    {
                                        //The correct data source id is found in dsItemMetadata.DataSourceItem.ResourceItem.DataSourceId when there is a resource item

                                        string dataSourceId = dsItemMetadata.DataSourceItem.ResourceItem != null
                                            ? dsItemMetadata.DataSourceItem.ResourceItem.DataSourceId
                                            : dsItemMetadata.DataSourceItem.DataSourceId;
                                        var revealDataSource = RPDatasourceHelper.FindDataSourceById(dashboard, dataSourceId);
                                        if (revealDataSource != null)
                                        {
                                            if (DataLayerUtility.HasPublicLinkSupport(revealDataSource.Provider, SdkUtility.IsEmbedded()))
                                            {
                                                dsItemMetadata.CanEditAllowAccess =
                                                    RVUtility.Utility(contextId).ResolveProviderForDataSource(revealDataSource) != null;
                                            }
                                        }
                                    }
                                    
                                }

                                mbvc.SetShowChangeDataSource(showChangeDataSource);
                            }

                            // Without a navigation controller the browser becomes a tall modal
                            // dialog whose id is kept for closing. Otherwise it is pushed onto the
                            // stack.
                            if (navigationController == null)
                            {
                                popupId = CPPopupManager.ShowTallScreenModalDialog(relativeView, mbvc, true);
                            }
                            else
                            {
                                navigationController.PushViewController(mbvc, true);
                            }
                        }
                        else if (mb is ICatalogItemContentView && isWidgetTrigger)
                        {
                            ICatalogItemContentView catalogItemContentView = (ICatalogItemContentView)mb;
                            if (showChangeDataSource)
                            {
                                catalogItemContentView.EnableChangeDatasource();
                            }

                            popupId = catalogItemContentView.ShowContentView(RVUtility.RootView(contextId));

                        }
                        else if (mb is RVPopupContentView)
                        {
                            RVPopupContentView popupContentView = (RVPopupContentView)mb;
                            popupId = popupContentView.Show(relativeView);
                        }
                    });
                return dsExplorer;
            }
        }
    }
}
