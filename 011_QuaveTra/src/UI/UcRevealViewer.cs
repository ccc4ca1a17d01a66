/*
 * Wraps a Reveal SDK RevealView in a Windows Forms control through a WPF ElementHost, so one
 * dashboard file can be shown inside a tab. The constructor sets process-wide SDK settings
 * (authentication, data source provider, SQL Server support) and builds the view, taking edit
 * rights from the config parameters. The Load handler then applies the theme and opens the file,
 * or an empty dashboard. Only after that does it attach the view to the host. When the user adds
 * data, DataSourcesRequested offers one SQL Server source with a custom-query item per standard
 * view. Saving writes the serialized dashboard to the dashboards folder and makes a timestamped
 * backup.
 */
using QuaveTra.Data;
using QuaveTra.Utilities;
using BravoBex.RevealDashboards;
using Reveal.Sdk;
using Reveal.Sdk.Data;
using Reveal.Sdk.Data.Microsoft.SqlServer;
using System;
using System.Collections.Generic;
using System.IO;
using System.Windows.Forms;
using Infragistics.Win.UltraWinToolTip;

namespace QuaveTra.UI
{
    public class UcRevealViewer : UserControl
    {
        public RevealView MyRevealView;
        /// <summary>
        /// Created in the constructor; the owner fills in the file path before Load fires, and a
        /// missing or nonexistent path makes Load open an empty dashboard.
        /// </summary>
        public DashboardExtraInfo MyDashboardExtraInfo;
        readonly TorsatraRevealConfigParameters _torsatraRevealConfigParameters;

        private System.ComponentModel.IContainer components;
        private System.Windows.Forms.Integration.ElementHost elementHost1;

        /// <summary>
        /// The RevealSdkSettings assignments are static, so every new viewer replaces the
        /// authentication and data source providers used by all viewers in the process.
        /// </summary>
        public UcRevealViewer(TorsatraRevealConfigParameters revealConfigParameters)
        {
            // On failure the error is shown and construction still returns, so MyRevealView may be
            // null; Load then fails on it and shows its own message.
            try
            {
                InitializeComponent();
                MyDashboardExtraInfo = new DashboardExtraInfo();
                Load += UcRevealViewer_Load;

                _torsatraRevealConfigParameters = revealConfigParameters;
                RevealSdkSettings.AuthenticationProvider = new AuthenticationProvider()
                {
                    oUserName = "SYSADM",
                    oSysadmPwdVisual = _torsatraRevealConfigParameters.SysadmPwdVisual
                };
                RevealSdkSettings.DataSourceProvider = new BmsDataSourceProvider()
                {
                    oBmsRevealConfigParameters = _torsatraRevealConfigParameters
                };
                RevealSdkSettings.DataSources.RegisterMicrosoftSqlServer();
                // Editing, adding visualizations and Save As all follow the single
                // EnableEditingDashboard flag; filters, calculated fields and the other options
                // are always on.
                MyRevealView = new RevealView()
                {
                    CanEdit = _torsatraRevealConfigParameters.EnableEditingDashboard,
                    CanAddVisualization = _torsatraRevealConfigParameters.EnableEditingDashboard,
                    CanSaveAs = _torsatraRevealConfigParameters.EnableEditingDashboard,
                    CanAddCalculatedFields = true,
                    CanAddPostCalculatedFields = true,
                    CrosshairsEnabled = true,
                    CanAddDashboardFilter = true,
                    CanAddDateFilter = true,
                    CanAddDataSources = true,
                    CanCopyVisualization = true,
                    CanDuplicateVisualization = true,
                    ShowMenu = true,
                    ShowChangeVisualization = true,
                    ShowFilters = true,
                    ShowMachineLearningModelsIntegration = false,
                    ShowRefresh = true,
                    ShowStatisticalFunctions = true,
                    ShowBreadcrumb = true,
                    ShowBreadcrumbDashboardTitle = true,
                    ShowDescription = true,
                    InteractiveFilteringEnabled = true,
                    ShowDataSourceSelectionDialogSearch = true
                };
                MyRevealView.VisualizationDataPointClicked += VisualizationDataPointClicked;
                MyRevealView.DataSourcesRequested += DataSourcesRequested;
                MyRevealView.SaveDashboard += SaveDashboard;

            }
            catch (Exception oExc)
            {
                System.Windows.MessageBox.Show("Error while starting generic dashboards.\n\r" + oExc.Message, "TELVENEX", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Stop);
            }
        }
        /// <summary>
        /// The theme is applied before the dashboard is created and the view is attached.
        /// File.Exists returns false for a null or missing path, so either case gets a new empty
        /// RVDashboard.
        /// </summary>
        void UcRevealViewer_Load(object sender, EventArgs e)
        {
            try
            {
                if (_torsatraRevealConfigParameters != null)
                    ApplySelectedTheme(_torsatraRevealConfigParameters.Theme);

                if (MyDashboardExtraInfo != null && System.IO.File.Exists(MyDashboardExtraInfo.CompletePathToDashboardFileWithExtension))
                    MyRevealView.Dashboard = new RVDashboard(MyDashboardExtraInfo.CompletePathToDashboardFileWithExtension);
                else
                    MyRevealView.Dashboard = new RVDashboard();

                MyRevealView.RefreshDashboardData();
                
                // The view goes into the host last, once its dashboard and data refresh are set
                // up.
                elementHost1.Child = MyRevealView;
            }
            catch (Exception oExc)
            {
                System.Windows.MessageBox.Show("Error while Loading dashboard viewer.\n\r" + oExc.Message, "TELVENEX", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Stop);
            }
        }
        /// <summary>
        /// The callback gets two lists: one source pointing at the visual server and database, and
        /// one item per standard view bound to that source. New GUIDs are made on each request, so
        /// ids differ between calls. If anything throws before the callback, the error is shown and
        /// the callback is never invoked.
        /// </summary>
        private void DataSourcesRequested(object sender, DataSourcesRequestedEventArgs e)
        {
            try
            {
                List<Object> listSqlServerDataSource = new List<Object>();
                List<Object> listSqlServerDataSourceItem = new List<object>();

                RVSqlServerDataSource primarySqlServerDS = new RVSqlServerDataSource()
                {
                    Id = "New unique ID - " + Guid.NewGuid().ToString(),
                    Title = "Primary Visual DB",
                    Host = _torsatraRevealConfigParameters.SqlServerNameVisual,
                    Database = _torsatraRevealConfigParameters.DatabaseNameVisual,
                    ProcessDataOnServerReadOnly = false,
                    ProcessDataOnServerDefaultValue = false,
                    DefaultRefreshRate = 0
                };

                listSqlServerDataSource.Add(primarySqlServerDS);

                TorsatraStandardViewsCollection standardViews = new TorsatraStandardViewsCollection();
                foreach (TorsatraSqlView view in standardViews)
                {
                    // The comparison is exact and case-sensitive; e.g. five entries of which two
                    // have Type "View" give two items, and each item uses the entry's query as its
                    // custom SQL.
                    if (view.Type == "View")
                    {
                        RVSqlServerDataSourceItem oItem = new RVSqlServerDataSourceItem(primarySqlServerDS)
                        {
                            Id = Guid.NewGuid().ToString(),
                            Title = view.Name + " (Custom Query)",
                            Description = view.Explanation,
                            CustomQuery = view.Query
                        };
                        listSqlServerDataSourceItem.Add(oItem);
                    }
                }

                RevealDataSources rds = new RevealDataSources(listSqlServerDataSource, listSqlServerDataSourceItem, false);

                e.Callback.Invoke(rds);
            }
            catch (Exception oExc)
            {
                System.Windows.MessageBox.Show("Uh-oh, something went wrong…\n\r" + oExc.Message, "TELVENEX", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Stop);
            }
        }

        /// <summary>
        /// Re-queries data for the dashboard already loaded; the tab form calls this when the same
        /// file is opened again.
        /// </summary>
        public void RefreshDashboard()
        {
            MyRevealView.RefreshDashboardData();
        }
        /// <summary>
        /// The path is folder + "\" + name + ".rdash", e.g. folder C:\Dash and name Sales give
        /// C:\Dash\Sales.rdash. WriteAllBytes overwrites any existing file. The backup is taken
        /// after the write, so it holds the new content. SaveFinished is reached only when every
        /// earlier step succeeds; on an exception the message box is shown instead.
        /// </summary>
        private async void SaveDashboard(object sender, DashboardSaveEventArgs args)
        {
            try
            {
                String completeFilePath = _torsatraRevealConfigParameters.DashboardsFolderCompletePath + "\\" + args.Name + ".rdash";
                byte[] dashboard = await args.Serialize();
                File.WriteAllBytes(completeFilePath, dashboard);
                BMScommon.SharedXmlSerializerUtility.CreateBackupFileWTimeStamp(completeFilePath, _torsatraRevealConfigParameters.DashboardsBackupFolderCompletePath);

                RevealView oView = (RevealView)sender;
                oView.ToImage();
                DashboardExtraInfo oExtraInfo = new DashboardExtraInfo();
                oExtraInfo.Title = oView.Dashboard.Title;
                oExtraInfo.LastUpdated = DateTime.Now;
                oExtraInfo.CompletePathToDashboardFileWithExtension = completeFilePath;
                args.SaveFinished();
            }
            catch (Exception oExc)
            {
                System.Windows.MessageBox.Show("Uh-oh, something went wrong…\n\r" + oExc.Message, "TELVENEX", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Stop);
            }
        }

        /// <summary>
        /// A null or empty name becomes Mountain-Dark, and any unmatched name also falls to
        /// Mountain-Dark. Matching is case-sensitive, so "ocean-dark" gets the default. The theme
        /// is a static SDK setting and affects every viewer.
        /// </summary>
        public void ApplySelectedTheme(String theme)
        {
            try
            {
                if (string.IsNullOrEmpty(theme))
                    theme = "Mountain-Dark";
                switch (theme)
                {
                    case "Ocean-Dark":
                        RevealSdkSettings.Theme = new OceanDarkTheme();
                        break;
                    case "Mountain-Dark":
                        RevealSdkSettings.Theme = new MountainDarkTheme();
                        break;
                    case "Ocean-Light":
                        RevealSdkSettings.Theme = new OceanLightTheme();
                        break;
                    case "Mountain-Light":
                        RevealSdkSettings.Theme = new MountainLightTheme();
                        break;
                    default:
                        RevealSdkSettings.Theme = new MountainDarkTheme();
                        break;
                }
            }
            catch (Exception oExc)
            {
                System.Windows.MessageBox.Show("Uh-oh, something went wrong while applying dashboard theme.\n\r" + oExc.Message, "TELVENEX", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Stop);
            }
        }

        void VisualizationDataPointClicked(object sender, VisualizationClickedEventArgs e)
        {
            String visTitle = e.Visualization.Title;
            String columnName = e.Cell.ColumnName;
            String clickedVisId = e.Visualization.Id;
            foreach (RVVisualization vis in MyRevealView.Dashboard.Visualizations)
            {
                bool isClicked = vis.Id == clickedVisId;
            }
        }

        /// <summary>
        /// Lazy depth-first walk of the WPF visual tree that yields each descendant of type T in
        /// pre-order, nested ones included. The root itself is never yielded, and a null root
        /// yields nothing. E.g. Grid with children [Button, Border containing Button] and T =
        /// Button yields the first button, then the nested one. Recursion depth equals tree depth.
        /// </summary>
        public static IEnumerable<T> FindVisualChildren<T>(System.Windows.DependencyObject depObj) where T : System.Windows.DependencyObject
        {
            if (depObj != null)
            {
                for (int i = 0; i < System.Windows.Media.VisualTreeHelper.GetChildrenCount(depObj); i++)
                {
                    System.Windows.DependencyObject child = System.Windows.Media.VisualTreeHelper.GetChild(depObj, i);
                    if (child != null && child is T)
                    {
                        yield return (T)child;
                    }

                    foreach (T childOfChild in FindVisualChildren<T>(child))
                    {
                        yield return childOfChild;
                    }
                }
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// The host fills the control and has no child until Load assigns the RevealView.
        /// </summary>
        private void InitializeComponent()
        {
            this.elementHost1 = new System.Windows.Forms.Integration.ElementHost();
            this.SuspendLayout();
            // 
            // elementHost1
            // 
            this.elementHost1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.elementHost1.Location = new System.Drawing.Point(0, 0);
            this.elementHost1.Name = "elementHost1";
            this.elementHost1.Size = new System.Drawing.Size(1264, 567);
            this.elementHost1.TabIndex = 0;
            this.elementHost1.Text = "elementHost1";
            this.elementHost1.Child = null;
            // 
            // UcRevealViewer
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(96F, 96F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi;
            this.Controls.Add(this.elementHost1);
            this.Name = "UcRevealViewer";
            this.Size = new System.Drawing.Size(1264, 567);
            this.ResumeLayout(false);
        }
    }
}
