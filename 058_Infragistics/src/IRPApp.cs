/*
 * An app-level interface exposes the personal workspace as a string. It also has an obsolete
 * method that shows the data source selection screen and reports the chosen item and a
 * continuation string through callbacks.
 */
using Infragistics.ReportPlus.DataLayer.Api;
using System;

namespace Infragistics
{
    public interface IRPApp
    {
        string GetPersonalWorkspace();

        [Obsolete("use DataSourceSelectorHelper instead")]
        void ShowSelectDatasourcesScreen(CPViewBase relativeView, CPNavigationViewController navController, IDashboardDocument dashboard, ObjectBlock dataSourceItemSelected, string preselectedDatasourceId, DataSourceSelectorMode mode, DataSourceSelectorTriggerType trigger, BoolForObjectBlock providerValidatorBlock, StringBlock continueBlock);
    }
}
