using System;
using System.Windows.Forms;
using QuaveTra.Utilities;
using Reveal.Sdk;
using Infragistics.Win.UltraWinGrid;

namespace QuaveTra.UI
{
    /// <summary>
    /// Hosts a RevealView that shows a dashboard kept as a resource of the calling program, fed with
    /// the rows of one grid through the shared UltraGridDataProvider.
    /// </summary>
    public class UcRevealViewerFromGrid : UserControl
    {
        public RevealView _revealView;
        public RVDashboard DashboardFromAppResource;
        public UltraGrid Grid;
        public string DashboardTitle;

        private System.Windows.Forms.Integration.ElementHost elementHost1;

        public UcRevealViewerFromGrid()
        {
            try
            {
                InitializeComponent();
            }
            catch (Exception oExc)
            {
                MessageBox.Show("Error while starting the dashboard viewer.\n\r" + oExc.Message, "TORSATRA365", MessageBoxButtons.OK, MessageBoxIcon.Stop);
            }
        }

        /// <summary>
        /// Shows the resource dashboard again over the grid's current rows.
        /// </summary>
        public void RebuildDashboardFromGrid()
        {
            if (DashboardFromAppResource != null && DashboardTitle != null)
                DashboardFromAppResource.Title = DashboardTitle;
            _revealView.Dashboard = DashboardFromAppResource;
            RefreshData();
        }

        /// <summary>
        /// Points the shared in-memory data provider at this viewer's grid and reloads the data.
        /// </summary>
        public void RefreshData()
        {
            if (RevealSdkSettings.DataProvider is UltraGridDataProvider provider)
                provider.MyUltraGrid = Grid;
            if (_revealView.Dashboard == null && DashboardFromAppResource != null)
                RebuildDashboardFromGrid();
            else
                _revealView.RefreshDashboardData();
        }

        private void InitializeComponent()
        {
            this.elementHost1 = new System.Windows.Forms.Integration.ElementHost();
            this._revealView = new RevealView() { CanEdit = false, ShowMenu = true, ShowRefresh = true, ShowFilters = true };
            this.SuspendLayout();
            this.elementHost1.Dock = DockStyle.Fill;
            this.elementHost1.Name = "elementHost1";
            this.elementHost1.Child = this._revealView;
            this.Controls.Add(this.elementHost1);
            this.Name = "UcRevealViewerFromGrid";
            this.Size = new System.Drawing.Size(800, 400);
            this.ResumeLayout(false);
        }
    }
}
