using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using BMScommon;
using Infragistics.Win.Misc;
using Infragistics.Win.UltraWinGrid;
using QuaveTra.PermissionCtrol;
using QuaveTra.Utilities;

namespace QuaveTra.UI
{
    /// <summary>
    /// Edits which user may run which dashboard. The rows are kept in the encrypted permissions file
    /// that DashboardUtility reads when the dashboard buttons are built.
    /// </summary>
    public class FRevealDashboardPermissions : Form
    {
        public TorsatraRevealConfigParameters MyRevealConfigParameters;

        private DsPermissions.DASHBOARD_PERMISSION_CTROLDataTable _permissions;
        private UltraGrid DGV_PERMISSIONS;
        private UltraPanel PanelTop;
        private UltraButton btnSave;

        public FRevealDashboardPermissions()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Loads the file when there is one; the dashboard column offers the dashboards' titles.
        /// </summary>
        private void FRevealDashboardPermissions_Load(object sender, EventArgs e)
        {
            try
            {
                var path = MyRevealConfigParameters.DashboardsPermissionsFolderCompletePath;
                _permissions = File.Exists(path) ? SharedXmlSerializerUtility.LoadFromEncryptedXml<DsPermissions.DASHBOARD_PERMISSION_CTROLDataTable>(path) : new DsPermissions.DASHBOARD_PERMISSION_CTROLDataTable();
                DGV_PERMISSIONS.DataSource = _permissions;

                DashboardUtility._BmsRevealConfigParameters = MyRevealConfigParameters;
                var titles = DGV_PERMISSIONS.DisplayLayout.ValueLists.Add("Dashboards");
                foreach (var dashboard in DashboardUtility.GetDashboardsList(false).DashboardFiles)
                    titles.ValueListItems.Add(dashboard.Title);
                DGV_PERMISSIONS.DisplayLayout.Bands[0].Columns["DashboardTitle"].ValueList = titles;
            }
            catch (Exception ex)
            {
                MessageBox.Show("Uh-oh, something went wrong while loading dashboard permissions\n\r" + ex.Message, "TORSATRA365", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }

        private void btnSave_Click(object sender, EventArgs e)
        {
            try
            {
                Validate();
                SharedXmlSerializerUtility.SaveToEncryptedFile(MyRevealConfigParameters.DashboardsPermissionsFolderCompletePath, _permissions);
                MessageBox.Show("Permissions saved.", "TORSATRA365", MessageBoxButtons.OK, MessageBoxIcon.Information);
            }
            catch (Exception ex)
            {
                MessageBox.Show("Uh-oh, something went wrong while saving dashboard permissions\n\r" + ex.Message, "TORSATRA365", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }

        private void InitializeComponent()
        {
            this.PanelTop = new UltraPanel();
            this.btnSave = new UltraButton();
            this.DGV_PERMISSIONS = new UltraGrid();
            ((System.ComponentModel.ISupportInitialize)(this.DGV_PERMISSIONS)).BeginInit();
            this.SuspendLayout();
            this.PanelTop.ClientArea.Controls.Add(this.btnSave);
            this.PanelTop.Dock = DockStyle.Top;
            this.PanelTop.Size = new System.Drawing.Size(600, 40);
            this.btnSave.Location = new System.Drawing.Point(10, 7);
            this.btnSave.Size = new System.Drawing.Size(100, 26);
            this.btnSave.Text = "Save";
            this.btnSave.Click += new EventHandler(this.btnSave_Click);
            this.DGV_PERMISSIONS.DisplayLayout.Override.AllowAddNew = AllowAddNew.TemplateOnBottom;
            this.DGV_PERMISSIONS.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.True;
            this.DGV_PERMISSIONS.Dock = DockStyle.Fill;
            this.DGV_PERMISSIONS.Name = "DGV_PERMISSIONS";
            this.DGV_PERMISSIONS.Text = "Dashboard Permissions";
            this.ClientSize = new System.Drawing.Size(600, 450);
            this.Controls.Add(this.DGV_PERMISSIONS);
            this.Controls.Add(this.PanelTop);
            this.Name = "FRevealDashboardPermissions";
            this.Text = "Dashboards Permissions";
            this.Load += new EventHandler(this.FRevealDashboardPermissions_Load);
            ((System.ComponentModel.ISupportInitialize)(this.DGV_PERMISSIONS)).EndInit();
            this.ResumeLayout(false);
        }
    }
}
