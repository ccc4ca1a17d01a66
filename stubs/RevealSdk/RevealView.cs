// Compile-only stand-in for the outside dashboard SDK's view and document (Reveal.Sdk: RevealView, RVDashboard,
// RVVisualization, the view's event arguments, themes and RevealSdkSettings): the members 011, 010 and 002 set
// or call. The SDK's core (dashboard engine, renderer, data layer) is in no part of the repo and WPF does not run
// under Mono, so nothing here loads or shows a dashboard. 059_Reveal's copies of the settings, themes and event
// arguments need that missing core, so they are not built here.
using System;
using System.Collections.Generic;
using System.IO;
using System.Threading.Tasks;
using System.Windows.Controls;
using System.Windows.Media;
using System.Windows.Media.Imaging;
using Reveal.Sdk.Data;

namespace Reveal.Sdk
{
    public class RevealView : Control
    {
        public delegate Color VisualizationSeriesColorAssigningHandler(RVVisualization visualization, Color defaultColor, string fieldName, string categoryName);

        public RVDashboard Dashboard { get; set; }
        public bool CanEdit { get; set; }
        public bool CanAddVisualization { get; set; }
        public bool CanSaveAs { get; set; }
        public bool CanAddCalculatedFields { get; set; }
        public bool CanAddPostCalculatedFields { get; set; }
        public bool CrosshairsEnabled { get; set; }
        public bool CanAddDashboardFilter { get; set; }
        public bool CanAddDateFilter { get; set; }
        public bool CanAddDataSources { get; set; }
        public bool CanCopyVisualization { get; set; }
        public bool CanDuplicateVisualization { get; set; }
        public bool ShowMenu { get; set; }
        public bool ShowChangeVisualization { get; set; }
        public bool ShowFilters { get; set; }
        public bool ShowMachineLearningModelsIntegration { get; set; }
        public bool ShowRefresh { get; set; }
        public bool ShowStatisticalFunctions { get; set; }
        public bool ShowBreadcrumb { get; set; }
        public bool ShowBreadcrumbDashboardTitle { get; set; }
        public bool ShowDescription { get; set; }
        public bool InteractiveFilteringEnabled { get; set; }
        public bool ShowDataSourceSelectionDialogSearch { get; set; }

        public event EventHandler<VisualizationClickedEventArgs> VisualizationDataPointClicked;
        public event EventHandler<DataSourcesRequestedEventArgs> DataSourcesRequested;
        public event EventHandler<DashboardSaveEventArgs> SaveDashboard;
        public event VisualizationSeriesColorAssigningHandler VisualizationSeriesColorAssigning;

        public void RefreshDashboardData() { }
        public Task<BitmapSource> ToImage() => Task.FromResult<BitmapSource>(null);
    }

    public class RVDashboard
    {
        public RVDashboard() { }
        public RVDashboard(string path) { }
        public RVDashboard(Stream stream) { }

        public string Title { get; set; }
        public List<RVVisualization> Visualizations { get; } = new List<RVVisualization>();

        public static Task<RVDashboard> LoadDashboardAsync(Stream stream) => Task.FromResult(new RVDashboard(stream));
        public ImageSource GetThumbnailImage(double width, double height) => null;
    }

    public class RVVisualization
    {
        public string Id { get; set; }
        public string Title { get; set; }
    }

    public class RVDataCell
    {
        public string ColumnName { get; set; }
    }

    public class RVDashboardFilter
    {
    }

    public class VisualizationClickedEventArgs : EventArgs
    {
        public RVVisualization Visualization { get; set; }
        public RVDataCell Cell { get; set; }
    }

    public delegate void DataSourcesRequestedCallback(RevealDataSources dataSources);

    public class DataSourcesRequestedEventArgs : EventArgs
    {
        public DataSourcesRequestedCallback Callback { get; set; }
    }

    public class DashboardSaveEventArgs : EventArgs
    {
        public string Name { get; set; }
        public Task<byte[]> Serialize() => Task.FromResult(new byte[0]);
        public void SaveFinished() { }
    }

    public class RevealTheme
    {
    }

    public class MountainLightTheme : RevealTheme
    {
    }

    public class MountainDarkTheme : RevealTheme
    {
    }

    public class OceanLightTheme : RevealTheme
    {
    }

    public class OceanDarkTheme : RevealTheme
    {
    }

    // The licence value is taken and kept nowhere: the stand-in validates nothing and unlocks nothing.
    public static class RevealSdkSettings
    {
        public static IRVAuthenticationProvider AuthenticationProvider { get; set; }
        public static IRVDataSourceProvider DataSourceProvider { get; set; }
        public static IRVDataProvider DataProvider { get; set; }
        public static IDataSourceRegistry DataSources { get; } = new DataSourceRegistry();
        public static RevealTheme Theme { get; set; }
        public static string License { set { } }
    }
}
