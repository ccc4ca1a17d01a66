/*
 * Opens the metadata browser registered for a data source's provider and hands the chosen item to
 * the caller's callback. The browser is either pushed onto a navigation controller or shown as a
 * tall modal popup. RouteToSetupDataSourceItem starts from a given item and leaves dismissal to
 * the callback through a close action. RouteToDataSourceItemSelector first loads the root item
 * under a progress indicator and closes the popup itself.
 */
using Infragistics.ReportPlus;
using Infragistics.Reveal;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.Utity;
namespace Infragistics
{
	class SetupDataSourceItemRoutingHelper
	{
		internal static void RouteToSetupDataSourceItem(DataSourceInfo dataSourceInfo, BaseDataSourceItem dataSourceItem, object viewOrNavigationController, string contextId, IDataClientFactory dataClientFactory, DataSourceSelectorMode mode, System.Action<SelectedDataSourceItemInfo, System.Action> callback)
		{
			var registry = (IDataSourceUIRegistry)UIServiceLocator.Instance.GetService(typeof(IDataSourceUIRegistry));
			var uid = registry.GetUIDescriptor(dataSourceInfo.ProviderType);
			if (uid.MetadataBrowserViewFactory != null)
			{
				// Captured by the close action and assigned only after the popup is shown, so the
				// action reads the real id when it is called later.
				string popupId = null;
				var trimmedDataSource = BaseDataSource.FromDataSourceInfo(dataSourceInfo);
				// Anything that is not a navigation controller is treated as a view and cast to
				// CPViewBase when the popup is shown.
				var navController = viewOrNavigationController as CPNavigationViewController;
				var setupView = uid.MetadataBrowserViewFactory.CreateMetadataBrowserView(contextId, dataClientFactory, trimmedDataSource, dataSourceItem, new ObjectBlock(o =>
				{
					// The callback gets the selection plus an action that pops the view or closes
					// the popup, and decides for itself when to run that action.
					callback((SelectedDataSourceItemInfo)o, () =>
					{
						if (navController == null)
						{
							CPPopupManager.Manager(contextId).ClosePopup(popupId, true);
						}
						else
						{
							navController.PopViewController(true);
						}
					});
				}), mode);

				if (navController != null)
				{
					navController.PushViewController(setupView, true);
				}
				else
				{
					popupId = CPPopupManager.ShowTallScreenModalDialog((CPViewBase)viewOrNavigationController, setupView, true);
				}

				return;
			}

			// Providers without a metadata browser factory end here with an exception.
			throw new System.Exception("There's no metadata browser for this item.");
		}

		internal static void RouteToDataSourceItemSelector(DataSourceInfo dataSourceInfo, CPViewBase relativeView, CPNavigationViewController navigationController, string contextId, IDataClientFactory dataClientFactory, System.Action<SelectedDataSourceItemInfo> callback)
		{
			var registry = (IDataSourceUIRegistry)UIServiceLocator.Instance.GetService(typeof(IDataSourceUIRegistry));
			var reg = registry.GetUIDescriptor(dataSourceInfo.ProviderType);
			var trimmedDataSource = BaseDataSource.FromDataSourceInfo(dataSourceInfo);
			if (reg.MetadataBrowserViewFactory != null)
			{
				ProgressHelper.ShowProgress(relativeView);
				var client = (IDataSourceBrowserSupportClient)UIServiceLocator.Instance.GetService(typeof(IDataSourceBrowserSupportClient));
				client.GetRoot(dataSourceInfo.Id).ContinueWith((task) =>
				{
					// The progress indicator is hidden whatever the outcome; a cancelled load
					// shows neither the browser nor an error.
					ProgressHelper.HideProgress(relativeView, false);
					if (task.Status == System.Threading.Tasks.TaskStatus.RanToCompletion)
					{
						string popupId = null;
						var browserView = reg.MetadataBrowserViewFactory.CreateMetadataBrowserView(contextId, dataClientFactory, trimmedDataSource, task.Result, false , new ObjectBlock(o =>
						{
							// In popup mode the popup closes before the callback runs; pushed
							// views are left for the caller to pop.
							if (navigationController == null)
							{
								CPPopupManager.Manager(contextId).ClosePopup(popupId, true);
							}
							callback((SelectedDataSourceItemInfo)o);
						}));
						if (navigationController != null)
						{
							navigationController.PushViewController(browserView, true);
						}
						else
						{
							popupId = CPPopupManager.ShowTallScreenModalDialog(relativeView, browserView, true);
						}
					}
					else if (task.IsFaulted)
					{
						// Falls back to the navigation controller's view when no relative view was
						// given.
						CPPopupManager.AlertRich(relativeView != null ? relativeView : navigationController.View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error), task.Exception.Message, null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, null);
					}
				}, System.Threading.Tasks.TaskScheduler.FromCurrentSynchronizationContext());
			}
			else
			{
				// Without a browser, the selection holds only the data source id and the trimmed
				// data source, and the callback runs at once.
				var selected = new SelectedDataSourceItemInfo
				{
					DataSourceItem = new DataSourceItem { DataSourceId = dataSourceInfo.Id },
					DataSource = trimmedDataSource
				};
				callback(selected);
			}
		}
	}
}
