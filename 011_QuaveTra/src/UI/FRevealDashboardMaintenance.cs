using System;
using System.Linq;
using System.Windows.Forms;
using Infragistics.Win.Misc;
using Infragistics.Win.UltraWinGrid;
using QuaveTra.Data;
using QuaveTra.Utilities;

namespace QuaveTra.UI
{
    /// <summary>
    /// Lists the dashboard files and templates, and the dashboards' standard SQL views and
    /// procedures on the server, which it installs or drops.
    /// </summary>
    public class FRevealDashboardMaintenance : Form
    {
        public TorsatraRevealConfigParameters oTorsatraRevealConfigParameters;

        private readonly BmsSqlHelperForReveal _sqlHelper = new BmsSqlHelperForReveal();
        private UltraGrid DGV_DASHBOARDS;
        private UltraGrid DGV_SQL_VIEWS;
        private UltraPanel PanelTop;
        private UltraButton btnRefresh;
        private UltraButton btnInstallStandardViews;
        private UltraButton btnDropSelected;
        private UltraSplitter ultraSplitter1;

        public FRevealDashboardMaintenance()
        {
            InitializeComponent();
        }

        private void FRevealDashboardMaintenance_Load(object sender, EventArgs e)
        {
            RefreshLists();
        }

        private void RefreshLists()
        {
            try
            {
                DashboardUtility._BmsRevealConfigParameters = oTorsatraRevealConfigParameters;
                DGV_DASHBOARDS.DataSource = DashboardUtility.GetDashboardsList().DashboardFiles;
                DGV_SQL_VIEWS.DataSource = _sqlHelper.GetAllBmsSqlViewsAndStoredProcFromServer(oTorsatraRevealConfigParameters);
            }
            catch (Exception ex)
            {
                MessageBox.Show("Uh-oh, something went wrong while listing dashboards and views\n\r" + ex.Message, "TORSATRA365", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }

        private void btnRefresh_Click(object sender, EventArgs e)
        {
            RefreshLists();
        }

        private void btnInstallStandardViews_Click(object sender, EventArgs e)
        {
            int created = _sqlHelper.CreateOrUpdateStandardSqlViewsInServer(oTorsatraRevealConfigParameters);
            MessageBox.Show(created + " standard views created or updated.", "TORSATRA365", MessageBoxButtons.OK, MessageBoxIcon.Information);
            RefreshLists();
        }

        private void btnDropSelected_Click(object sender, EventArgs e)
        {
            var row = DGV_SQL_VIEWS.ActiveRow;
            if (row == null) return;
            var name = row.Cells["Name"].Value.ToString();
            if (MessageBox.Show("Drop " + name + " from the server?", "TORSATRA365", MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes) return;
            _sqlHelper.DropSpecificSqlViewOrStoredProcFromServer(oTorsatraRevealConfigParameters, name, row.Cells["Type"].Value.ToString());
            RefreshLists();
        }

        private void InitializeComponent()
        {
            this.PanelTop = new UltraPanel();
            this.btnRefresh = new UltraButton { Text = "Refresh", Location = new System.Drawing.Point(10, 7), Size = new System.Drawing.Size(100, 26) };
            this.btnInstallStandardViews = new UltraButton { Text = "Install standard views", Location = new System.Drawing.Point(120, 7), Size = new System.Drawing.Size(160, 26) };
            this.btnDropSelected = new UltraButton { Text = "Drop selected view", Location = new System.Drawing.Point(290, 7), Size = new System.Drawing.Size(160, 26) };
            this.DGV_DASHBOARDS = new UltraGrid();
            this.DGV_SQL_VIEWS = new UltraGrid();
            this.ultraSplitter1 = new UltraSplitter();
            ((System.ComponentModel.ISupportInitialize)(this.DGV_DASHBOARDS)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.DGV_SQL_VIEWS)).BeginInit();
            this.SuspendLayout();
            this.btnRefresh.Click += new EventHandler(this.btnRefresh_Click);
            this.btnInstallStandardViews.Click += new EventHandler(this.btnInstallStandardViews_Click);
            this.btnDropSelected.Click += new EventHandler(this.btnDropSelected_Click);
            this.PanelTop.ClientArea.Controls.AddRange(new Control[] { this.btnRefresh, this.btnInstallStandardViews, this.btnDropSelected });
            this.PanelTop.Dock = DockStyle.Top;
            this.PanelTop.Size = new System.Drawing.Size(900, 40);
            this.DGV_DASHBOARDS.Dock = DockStyle.Top;
            this.DGV_DASHBOARDS.Size = new System.Drawing.Size(900, 250);
            this.DGV_DASHBOARDS.Name = "DGV_DASHBOARDS";
            this.DGV_DASHBOARDS.Text = "Dashboards";
            this.DGV_DASHBOARDS.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.False;
            this.ultraSplitter1.Dock = DockStyle.Top;
            this.DGV_SQL_VIEWS.Dock = DockStyle.Fill;
            this.DGV_SQL_VIEWS.Name = "DGV_SQL_VIEWS";
            this.DGV_SQL_VIEWS.Text = "Dashboard views and procedures on the server";
            this.DGV_SQL_VIEWS.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.False;
            this.ClientSize = new System.Drawing.Size(900, 600);
            this.Controls.Add(this.DGV_SQL_VIEWS);
            this.Controls.Add(this.ultraSplitter1);
            this.Controls.Add(this.DGV_DASHBOARDS);
            this.Controls.Add(this.PanelTop);
            this.Name = "FRevealDashboardMaintenance";
            this.Text = "Dashboards Maintenance";
            this.Load += new EventHandler(this.FRevealDashboardMaintenance_Load);
            ((System.ComponentModel.ISupportInitialize)(this.DGV_DASHBOARDS)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.DGV_SQL_VIEWS)).EndInit();
            this.ResumeLayout(false);
        }
    }
}
