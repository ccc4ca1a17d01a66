/*
 * Connects the dashboard editor to the hosting RevealView for data source selection.
 * ShowSelectDatasourcesScreen gets the data sources for the trigger from the RevealView and lets
 * the host handle the selector itself. Otherwise it builds the SDK selector controller, configured
 * from RevealView settings. It shows the controller in the given navigation stack or as a modal
 * dialog, and reports through continueBlock.
 */
using Infragistics.Util;
using Infragistics.Controls.Primitives;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.Controls.Menus.Primitives;
using Reveal.Sdk.Data;
using Infragistics.ReportPlus.DashboardModel;
using Reveal.Sdk;

namespace Infragistics
{
    internal class SdkRPApp : IRPApp
    {

        [Weak]
        private RevealView _revealView;

        public SdkRPApp(RevealView revealView)
        {
            _revealView = revealView;
        }

        public string GetPersonalWorkspace()
        {
            // Always returns an empty string.
            return "";
        }

		public void ShowSelectDatasourcesScreen(CPViewBase relativeView, CPNavigationViewController navController, IDashboardDocument dashboard, ObjectBlock dataSourceItemSelected, string preselectedDatasourceId, DataSourceSelectorMode mode, DataSourceSelectorTriggerType trigger, BoolForObjectBlock providerValidatorBlock, StringBlock continueBlock)
		{
            RevealDataSources dataSources = _revealView.GetDataSources(trigger);

			// A true result means the host handled the selector. No screen is shown and
			// continueBlock is never called.
			if (_revealView.NotifyDataSourceSelectorShowing(trigger, dataSources, dataSourceItemSelected))
				return;

            // A null data source set is passed on as null.
            RevealDataSourcesInternal dataSourcesInt = dataSources == null ? null : dataSources.GetInternal();

            SdkSelectExistingDatasourceViewController dsViewController = new SdkSelectExistingDatasourceViewController(_revealView.CreateDataClient(), dashboard.ContextId, dashboard, dataSourcesInt, dataSourceItemSelected, preselectedDatasourceId, mode);

            dsViewController.EnabledProvidersToAdd = _revealView.GetEnabledProvidersToAdd();
            dsViewController.DisplaySearchBox = _revealView.ShowDataSourceSelectionDialogSearch;
			dsViewController.ProviderValidatorBlock = providerValidatorBlock;

            // The pushed screen reports through continueBlock immediately with null. The modal
            // path passes the dialog's returned value to continueBlock.
            if (navController != null)
            {
                navController.PushViewController(dsViewController, true);
                continueBlock(null);
            }
            else
            {
                string? didSave = CPPopupManager.ShowTallScreenModalDialog(relativeView, dsViewController, true);
                continueBlock(didSave);
            }
		}
    }
}
