/*
 * Shows the release notes for one app name in a read-only grid. On load, the list from
 * ReleaseNotesService is bound, column headers get friendly names and the grid is formatted. Any
 * failure is shown in a warning box instead of closing the form.
 */
namespace SynoNo
{
    using System;
    using System.Windows.Forms;

    using BMScommon.Services;
    using TorroRo;

    public partial class FAppReleaseNotes : Form
    {
        private string _appName;

        public FAppReleaseNotes(string appName)
        {
            this.InitializeComponent();
            _appName = appName;
        }

        /// <summary>
        /// Leaves _appName null, and Load passes that null straight to the service.
        /// </summary>
        public FAppReleaseNotes()
        {
            this.InitializeComponent();
        }

        private void FAppReleaseNotes_Load(object sender, EventArgs e)
        {
            try
            {
                this.DGV_ReleaseNotes.DataSource = ReleaseNotesService.GetReleaseNotes(_appName);
                InfraWinHelper.AddFriendlyColumnNames(this.DGV_ReleaseNotes);

                // Format the DGV
                InfraWinHelper.Format_DGV_and_Summaries_Common(this.DGV_ReleaseNotes, true);
            }
            catch (Exception ex)
            {
                MessageBox.Show("Uh-oh, something went wrong getting release notes...\n\r" + ex.Message, "TORSATRA365", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }
    }
}
