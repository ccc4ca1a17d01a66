/*
 * Shows month-end task summaries, one row per database and site, in a grid bound to a typed
 * binding source. On load the grid is formatted and given header tooltips before the data is
 * fetched, and a failed fetch only shows a message box. The two header buttons pass the same grid
 * to helpers that build a dashboard or an emailed report.
 */
using System;
using System.Reflection;
using System.Windows.Forms;
using TorroRo;
using Infragistics.Win;
using Infragistics.Win.UltraWinGrid;
using BrariTra.Services;
using BrariTra.Properties;

namespace BrariTra.UI
{
    public partial class FMonthEndSummaries : Form
    {
        public string currentDatabase = "";
        public string currentSiteId = "";

        public FMonthEndSummaries()
        {
            InitializeComponent();
        }


        /// <summary>
        /// Formatting and tooltips run before the data is bound; the tooltip code finds columns by
        /// name in band 0, which the designer creates at design time, so they exist before any rows
        /// arrive.
        /// </summary>
        private void FMonthEndSummaries_Load(object sender, EventArgs e)
        {
            InfraWinHelper.Format_DGV_and_Summaries_Common(DGV_MONTHEND_SUMMARIES, true);
            AddNiceHeaderTooltips();

            LoadMonthEndPackages();

        }

        public void LoadMonthEndPackages()
        {

            try
            {

                // Replacing the binding source's DataSource rebinds the grid, while the designer's
                // column layout for MonthEndSummaryByPeriod stays. If the call throws, the grid
                // keeps what it was last bound to, which is no rows on first load.
                monthEndPackageInfoBindingSource.DataSource = SqliteDataAccess.GetSummaryForDatabasesAndSites();

            }
            catch (Exception ex)
            {
                MessageBox.Show("Uh-oh, something went wrong while opening MonthEnd Packages list\n\r" + ex.Message, "BMS365", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
        }

        public void CreateDashboard()
        {
            try
            {
                // GetManifestResourceStream returns null if no embedded resource has this exact
                // name, and that null then reaches the RVDashboard constructor; any exception is
                // caught below.
                var stream = Assembly.GetExecutingAssembly().GetManifestResourceStream("BrariTra.Resources.DGV_MONTHEND_SUMMARIES.rdash");

                // The using block disposes the template stream once the dashboard has been built
                // from it.
                using (stream)
                {
                    Reveal.Sdk.RVDashboard dash = new Reveal.Sdk.RVDashboard(stream);
                    InfraWinHelper.CreateQuickDashboardFromUltragrid_Common(DGV_MONTHEND_SUMMARIES, dash);
                }
               
            }
            catch (Exception ex)
            {
                MessageBox.Show("Uh-oh, something went wrong while creating dashboard\n\r" + ex.Message, "BMS365", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
        }


        private void AddNiceHeaderTooltips()
        {

            // The three headers share this one Appearance instance, so any later change to it
            // shows on all three at once.
            Infragistics.Win.Appearance appHeaderTooltip = new Infragistics.Win.Appearance();

            // Information image on the left of the header
            appHeaderTooltip.Image = Resources.information;
            appHeaderTooltip.ImageHAlign = Infragistics.Win.HAlign.Left;

            DGV_MONTHEND_SUMMARIES.DisplayLayout.Bands[0].Columns["MonthEndStarted"].Header.Appearance = appHeaderTooltip;
            DGV_MONTHEND_SUMMARIES.DisplayLayout.Bands[0].Columns["MonthEndFinished"].Header.Appearance = appHeaderTooltip;
            DGV_MONTHEND_SUMMARIES.DisplayLayout.Bands[0].Columns["MonthEndTotalDays"].Header.Appearance = appHeaderTooltip;


            DGV_MONTHEND_SUMMARIES.DisplayLayout.Bands[0].Columns["MonthEndStarted"].Header.ToolTipText = "This is the earliest date for all tasks within the selected period and SiteId.";
            DGV_MONTHEND_SUMMARIES.DisplayLayout.Bands[0].Columns["MonthEndFinished"].Header.ToolTipText = "The finished date for the group of tasks is defined as the latest completion date among all tasks.\r\n If any task within the group lacks a finished date (indicating it is not yet completed), the finished date for the entire group defaults to today's date.";
            DGV_MONTHEND_SUMMARIES.DisplayLayout.Bands[0].Columns["MonthEndTotalDays"].Header.ToolTipText = "This represents the number of days between the first start date and the last finish date among all tasks for the period, for a given SiteId. \r\nIf the finish date for a task is blank (indicating the task is not yet completed), the finish date defaults to today's date. \r\nConsequently, this default applies to the entire group of tasks";
        }

        private void btnDashBaord_Click(object sender, EventArgs e)
        {
            CreateDashboard();
        }

        private void BtnEmailSummary_Click(object sender, EventArgs e)
        {
            // The grid itself is passed, not the binding source, so the helper works from the
            // grid's own data and layout.
            InfraWinHelper.CreateSsrsReportFromUltraGrid(DGV_MONTHEND_SUMMARIES);
        }
    }
}
