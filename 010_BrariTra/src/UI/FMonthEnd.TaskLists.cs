/*
 * Reloads the month-end master task list and the current month's task list into the form's binding
 * sources. The master list comes from MonthEndDataAccessService after a fixed pause, with a wait
 * message shown meanwhile. The month list comes from SqliteDataAccess for the form's current
 * database, site, year and month, and is then followed by grid sizing and count updates. Each load
 * shows a warning box on failure and logs only on success.
 */
using System;
using System.Threading.Tasks;
using System.Windows.Forms;
using BrariTra.Services;
using TorroRo;


namespace BrariTra.UI
{
    public partial class FMonthEnd : Form
    {

        #region Refresh LeftMenu MasterList
        async Task UltraLabel1_Enter(object sender, EventArgs e)
        {
            #region vars
            LblMasterListWaitMsg.Text = "Please wait while loading...";
            // The awaited 4000 ms pause keeps the UI thread free while the wait message stays on
            // screen.
            await Task.Delay(4000);
            try
            {
                MonthEndDataAccessService meDataAccessService = new MonthEndDataAccessService();
                myMonthEndMasterTasks = await meDataAccessService.GetMonthEndMasterTasksAsync();
                monthEndMasterTaskBindingSource.DataSource = myMonthEndMasterTasks;
                // The message is cleared only on success, so after a failure it stays visible.
                LblMasterListWaitMsg.Text = "";
                oChiv?.TE("Refreshed MonthEnd MasterList");
            }
            catch (Exception ex)
            {
                MessageBox.Show("Uh-oh, something went wrong while getting Master list of tasks\n\r"
                                                                                         + ex.Message, "BMS365", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
            #endregion

        }
        #endregion
        #region Load Month Tasks
        /// <summary>
        /// Load the month tasks for the current month 
        /// </summary>
        private async void LoadMonthTasks()
        {
            // Because the method is async void, callers cannot await it, so this catch is the only
            // place its failures are handled.
            try
            {
                // Each call builds a new BindingList from the query result, replacing the previous
                // one.
                myCurrentMonthTasks = new System.ComponentModel.BindingList<BMScommon.Models.MonthEnd.MonthEndTask>(await SqliteDataAccess.GetMonthEndTasks(currentDatabase, currentSiteId, currentYear, currentMonth));
                // The handler is attached to the new list, so later edits to these rows raise its
                // notifications.
                myCurrentMonthTasks.ListChanged += MyCurrentMonthTasksOnListChanged;
                monthEndTasksBindingSource.DataSource = myCurrentMonthTasks;
                // Auto Size Common gridLayout
                ShowTasksForCurrentUserOnly();
                // Grid sizing and row resizing run after the data source is set, so they measure
                // the newly bound rows.
                InfraWinHelper.AutoSize_DGV_Common(DGV_CURRENT_MONTHEND, true);
                ResizeRows();
                UpdateCurrentMonthTasksRowsCountLabel();
                oChiv?.TE($"Load MonthEnd Pkg M= {currentMonth:00}");
            }
            catch (Exception ex)
            {
                MessageBox.Show("Uh-oh, something went wrong while loading MonthEnd tasks.\n\r"
                    + ex.Message, "BMS365", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }
		#endregion

    }
}
