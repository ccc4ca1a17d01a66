/*
 * Shows a window of closable tabs, one per dashboard file, each holding a UcRevealViewer that
 * fills its tab page. AddOrRefreshDashboard uses the full file path as the tab key. Opening a path
 * that already has a tab selects that tab and refreshes its viewer instead of adding a second one.
 * MyRevealConfigParameters must be set before the first AddOrRefreshDashboard call, because each
 * new viewer is built from it. ApplySelectedTheme passes a theme name to every hosted viewer, and
 * the TabClosed handler drops closed tabs from the collection.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Win.UltraWinTabControl;
using Infragistics.Win.UltraWinTabs;
using System.IO;
using Infragistics.Win.UltraWinToolTip;
using QuaveTra.Utilities;

namespace QuaveTra.UI
{
    public class FRevealDashboardsWithTabs : Form
    {
        /// <summary>
        /// Handed unchanged to every new viewer; if it is null, the viewer constructor fails and
        /// reports the error in its own message box.
        /// </summary>
        public TorsatraRevealConfigParameters MyRevealConfigParameters;

        private System.ComponentModel.IContainer components;
        public UltraTabControl TabControlDashboards;
        private UltraTabSharedControlsPage ultraTabSharedControlsPage1;
        private UltraToolTipManager ultraToolTipManager1;
        private System.Windows.Forms.BindingSource dashboardsCollectionBindingSource;

        public FRevealDashboardsWithTabs()
        {
            InitializeComponent();
        }

        /// <summary>
        /// The caption is only the file name, e.g. C:\Dash\Sales.rdash gives the tab text "Sales",
        /// so two paths with the same file name get two tabs with the same caption.
        /// </summary>
        public void AddOrRefreshDashboard(String oWholePathToDashboardFileWithExtension)
        {
            String lpFileNameNoExt = System.IO.Path.GetFileNameWithoutExtension(oWholePathToDashboardFileWithExtension);

            try
            {
                if (TabControlDashboards.Tabs.Exists(oWholePathToDashboardFileWithExtension) == false)
                {
                    UcRevealViewer revealViewer = new UcRevealViewer(MyRevealConfigParameters);
                    // The viewer reads this path only in its Load handler, so it must be set
                    // before the viewer is placed on the tab page and shown.
                    revealViewer.MyDashboardExtraInfo.CompletePathToDashboardFileWithExtension = oWholePathToDashboardFileWithExtension;

                    UltraTab oTab = new UltraTab();
                    TabControlDashboards.Tabs.Add(oTab);
                    oTab.Key = oWholePathToDashboardFileWithExtension;
                    oTab.Text = lpFileNameNoExt;
                    oTab.TabPage.Controls.Add(revealViewer);
                    revealViewer.Dock = DockStyle.Fill;
                    oTab.AllowClosing = Infragistics.Win.DefaultableBoolean.True;
                    oTab.Selected = true;
                }
                else //refresh
                {
                    // Scans for the tab whose key equals the path, selects it, and asks each
                    // viewer on its page to re-query its data.
                    foreach (UltraTab tab in TabControlDashboards.Tabs)
                    {
                        if (tab.Key == oWholePathToDashboardFileWithExtension)
                        {
                            TabControlDashboards.Tabs[tab.Key].Selected = true;

                            foreach (UserControl oChild in TabControlDashboards.Tabs[tab.Key].TabPage.Controls)
                            {
                                var revealViewer = oChild as UcRevealViewer;
                                revealViewer?.RefreshDashboard();
                            }
                        }
                    }
                }

            }
            catch (Exception oExc)
            {
                // Errors from either branch are shown as a warning and not rethrown to the caller.
                MessageBox.Show("Error while adding/refreshing dashboard…" + "\n" + "\r" + oExc.Message, "TELVENEX", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }

        /// <summary>
        /// Each viewer sets the SDK's process-wide theme, so all viewers end with the same theme,
        /// the last one set.
        /// </summary>
        public void ApplySelectedTheme(String theme)
        {
            try
            {
                foreach (UltraTab tab in TabControlDashboards.Tabs)
                {
                    foreach (UserControl oChild in TabControlDashboards.Tabs[tab.Key].TabPage.Controls)
                    {
                        var revealViewer = oChild as UcRevealViewer;
                        revealViewer?.ApplySelectedTheme(theme);
                    }
                }
            }
            catch (Exception oExc)
            {
                MessageBox.Show("Error while applying theme to dashboard" + "\n" + "\r" + oExc.Message, "TELVENEX", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }

        /// <summary>
        /// Removing the closed tab makes Tabs.Exists false for its key, so opening the same path
        /// again builds a fresh tab and viewer.
        /// </summary>
        private void TabControlDashboards_TabClosed(object sender, TabClosedEventArgs e)
        {
            TabControlDashboards.Tabs.Remove(e.Tab);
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
        /// Puts a close button on each tab and hooks TabClosed; the form opens maximized and
        /// centred.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.dashboardsCollectionBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.TabControlDashboards = new UltraTabControl();
            this.ultraTabSharedControlsPage1 = new UltraTabSharedControlsPage();
            this.ultraToolTipManager1 = new UltraToolTipManager(this.components);
            ((System.ComponentModel.ISupportInitialize)(this.dashboardsCollectionBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.TabControlDashboards)).BeginInit();
            this.TabControlDashboards.SuspendLayout();
            this.SuspendLayout();
            // 
            // dashboardsCollectionBindingSource
            // 
            this.dashboardsCollectionBindingSource.DataSource = typeof(QuaveTra.Data.DashboardsCollection);
            // 
            // TabControlDashboards
            // 
            this.TabControlDashboards.CloseButtonLocation = TabCloseButtonLocation.Tab;
            this.TabControlDashboards.Controls.Add(this.ultraTabSharedControlsPage1);
            this.TabControlDashboards.Dock = System.Windows.Forms.DockStyle.Fill;
            this.TabControlDashboards.Location = new System.Drawing.Point(0, 0);
            this.TabControlDashboards.Name = "TabControlDashboards";
            this.TabControlDashboards.SharedControlsPage = this.ultraTabSharedControlsPage1;
            this.TabControlDashboards.Size = new System.Drawing.Size(1098, 447);
            this.TabControlDashboards.TabIndex = 1;
            this.TabControlDashboards.TabClosed += new TabClosedEventHandler(this.TabControlDashboards_TabClosed);
            // 
            // ultraTabSharedControlsPage1
            // 
            this.ultraTabSharedControlsPage1.Location = new System.Drawing.Point(1, 20);
            this.ultraTabSharedControlsPage1.Name = "ultraTabSharedControlsPage1";
            this.ultraTabSharedControlsPage1.Size = new System.Drawing.Size(1094, 424);
            // 
            // ultraToolTipManager1
            // 
            this.ultraToolTipManager1.ContainingControl = this;
            // 
            // FRevealDashboardsWithTabs
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(96F, 96F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi;
            this.ClientSize = new System.Drawing.Size(1098, 447);
            this.Controls.Add(this.TabControlDashboards);
            this.Name = "FRevealDashboardsWithTabs";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Dashboard";
            this.WindowState = System.Windows.Forms.FormWindowState.Maximized;
            ((System.ComponentModel.ISupportInitialize)(this.dashboardsCollectionBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.TabControlDashboards)).EndInit();
            this.TabControlDashboards.ResumeLayout(false);
            this.ResumeLayout(false);
        }
    }
}
