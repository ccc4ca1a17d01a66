/*
 * Registers data sources on a dashboard document, choosing between two forms of AddDataSource
 * according to SdkUtility.ServerSideDataSourcesEnabled. When the flag is on, only the source's Id
 * and Provider are passed; otherwise the whole source object is added. The selection methods also
 * add the optional resource source, or hand the selection to RPDatasourceHelper.
 */
using Infragistics.Controls.Data;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.Reveal.DataLayer;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using Reveal.Sdk;

namespace Infragistics
{
    internal class DashboardHelper
    {
        internal static void AddDataSource(IDashboardDocument dashboardDocument, Infragistics.ReportPlus.DashboardModel.BaseDataSource ds)
        {
            // The flag is read on each call, so changing it affects which overload later calls
            // use.
            if (SdkUtility.ServerSideDataSourcesEnabled)
            {
                dashboardDocument.AddDataSource(ds.Id, ds.Provider);
            }
            else
            {
                dashboardDocument.AddDataSource(ds);
            }            
        }

        internal static void AddDataSourcesInSelection(IDashboardDocument dashboardDocument, SelectedDataSourceItemInfo info)
        {
            if (SdkUtility.ServerSideDataSourcesEnabled)
            {
                // with server-side data sources there will never be a resource (custom SQL) source, and a datasource doesn't have an origin dataset
                var dataSource = info.DataSource;
                dashboardDocument.AddDataSource(dataSource.Id, dataSource.Provider);
            }
            else
            {
                dashboardDocument.AddDataSource(info.DataSource);
                // ResourceSource is optional. When it is null it is skipped, and only the main
                // data source is added.
                if (info.ResourceSource != null)
                {
                    dashboardDocument.AddDataSource(info.ResourceSource);
                }
            }
        }

        internal static void AddDataSourcesInSelectionWithUniquenessCheck(IDashboardDocument dashboardDocument, SelectedDataSourceItemInfo info)
        {
            if (SdkUtility.ServerSideDataSourcesEnabled)
            {
                // No separate uniqueness step runs in this branch. The call goes to the plain
                // selection add, which passes only Id and Provider.
                DashboardHelper.AddDataSourcesInSelection(dashboardDocument, info);
            }
            else
            {
                // Outside server-side mode, the whole selection goes to
                // RPDatasourceHelper.AddNewDataSources instead of being added here.
                RPDatasourceHelper.AddNewDataSources(dashboardDocument, info);
            }
        }
    }
}
