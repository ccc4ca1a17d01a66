/*
 * Holds the month-end form's helper routines and command handlers, all working on the shared
 * myCurrentMonthTasks list that backs DGV_CURRENT_MONTHEND. Tasks reach that list from three
 * sources: a blank custom task, rows of the master list, or copies sent to another site. Each new
 * task gets its Sequence from GetNextSeqNumber, so the order in which tasks are added sets their
 * order. The grid is then rebound, auto-sized and its rows resized. An embedded dashboard viewer
 * shares the master list panel's place on the form, and ShowHideMasterList swaps which of the two
 * is visible. Most handlers catch their own exceptions and report them in a message box rather
 * than letting them escape.
 */
using BrariTra.Models;
using BrariTra.Services;
using QuaveTra.UI;
using BMScommon.Models;
using BMScommon.Models.MonthEnd;
using BMScommon;
using TorroRo;
using Dapper;
using Infragistics.Win.UltraWinGrid;
using Infragistics.Win.UltraWinToolbars;
using Infragistics.Win;
using Reveal.Sdk;
using System.Data.SQLite;
using System.Drawing;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading.Tasks;
using System.Windows.Forms;
using Point = System.Drawing.Point;
using Color = System.Windows.Media.Color;
using Application = System.Windows.Forms.Application;
using ColorConverter = System.Windows.Media.ColorConverter;

namespace BrariTra.UI
{
    public partial class FMonthEnd : Form
    {
        /// <summary>
        /// Copies every task of the current period to the site chosen in ComboCopyToSite, keeping
        /// the same year and month. It stops early when there is nothing to copy or the target is
        /// the current site, and asks before adding to a target that already has tasks. Exceptions
        /// are caught here, so callers that start it without awaiting still get a message.
        /// </summary>
        private async Task Step_06b_CopyCurrentPackageToAnotherSite()
        {
            try
            {
                // Check this first, because an empty period leaves nothing to copy or save.
                if (myCurrentMonthTasks.Count == 0)
                {
                    MessageBox.Show("The selected period does not have any tasks.", "TORSATRA365",
                                    MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                    return;
                }
                // Compared by displayed text, so two combos showing the same site id count as the
                // same site.
                if (CMBO_SITE.Text == ComboCopyToSite.Text)
                {
                    MessageBox.Show("The Site Id to copy to should be different than the current Site.", "TORSATRA365",
                                    MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                    return;
                }
                // If this check itself fails, it reports the error and returns false, so the copy
                // goes ahead without the overwrite prompt.
                bool hasAlreadyTasks = await HasTasksInNewSiteAlready();
                if (hasAlreadyTasks)
                {
                    DialogResult result = MessageBox.Show("There are already tasks in the selected target SiteId for the selected period. Do you want to continue and add more tasks to the selected SiteId/period?", "TORSATRA365",
                                                          MessageBoxButtons.YesNo, MessageBoxIcon.Question);
                    if (result == DialogResult.No)
                    {
                        return;
                    }
                }
                // ToList takes a snapshot because the loop appends to myCurrentMonthTasks. Adding
                // to a List while enumerating it directly would throw. With the snapshot, only the
                // original tasks are copied, not the copies.
                foreach (MonthEndTask task in myCurrentMonthTasks.ToList())
                {
                    // Each copy keeps Sequence, area, text, assignee and scheduled dates, but gets
                    // the target SiteId and a fresh "Not Started" progress. Created and
                    // LastUpdated are set to now and IsDirty to true. UserNotes, CompletedDate and
                    // EstimatedDuration are not set, so they take the type's defaults.
                    MonthEndTask oMonthEndTask = new MonthEndTask()
                    {
                        Database = currentDatabase,
                        SiteId = ComboCopyToSite.Text,
                        Year = task.Year,
                        Month = task.Month,
                        Sequence = task.Sequence,
                        Area = task.Area,
                        Category = task.Category,
                        Name = task.Name,
                        Summary = task.Summary,
                        TaskProgress = "Not Started",
                        Assignee = task.Assignee,
                        Created = DateTime.Now,
                        LastUpdated = DateTime.Now,
                        ScheduledStartDate = task.ScheduledStartDate,
                        ScheduledFinishDate = task.ScheduledFinishDate,
                        IsDirty = true
                    };
                    myCurrentMonthTasks.Add(oMonthEndTask);
                }
                // The copies sit in the same in-memory list as the source tasks until this save
                // runs.
                Step_05_SaveMonthEndTasksChanges();
                // The site selector is switched to the target, so the form moves to the site the
                // tasks were copied to.
                this.CMBO_SITE.Text = ComboCopyToSite.Text;
                MessageBox.Show("Tasks copied to Site " + ComboCopyToSite.Text, "TORSATRA365",
                                MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
            }
            catch (Exception ex)
            {
                MessageBox.Show("Uh-oh, something went wrong while copying and re-loading tasks.\n\r" + ex.Message,
                                "TORSATRA365",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
        }

        /// <summary>
        /// Appends a placeholder task to the current period, for the user to edit in the grid. Its
        /// Sequence comes from GetNextSeqNumber, so it lands after every existing task: for
        /// example, with sequences 10, 20 and 30 it gets 40.
        /// </summary>
        private void Step_07_AddNeCustomTask()
        {
            try
            {
                // add new task to current month package
                MonthEndTask newTask = new MonthEndTask
                {
                    Database = currentDatabase,
                    SiteId = currentSiteId,
                    Year = currentYear,
                    Month = currentMonth,
                    Sequence = GetNextSeqNumber(),
                    Area = "",
                    Category = "",
                    Name = "Enter a name here (what to do)",
                    Summary = "Enter a description here (How to do it)",
                    EstimatedDuration = 1,
                    TaskProgress = "Not Started"
                };
                myCurrentMonthTasks.Add(newTask);
                // The last row is selected only when the grid holds more than one row; with a
                // single row, nothing is selected.
                if (DGV_CURRENT_MONTHEND.Rows.Count > 1)
                {
                    DGV_CURRENT_MONTHEND.Rows[DGV_CURRENT_MONTHEND.Rows.Count - 1].Selected = true;
                }
                InfraWinHelper.AutoSize_DGV_Common(DGV_CURRENT_MONTHEND, true);
                ResizeRows();
            }
            catch (Exception ex)
            {
                MessageBox.Show("Uh-oh, something went wrong while adding a new custom task\n\r" + ex.Message,
                                "TORSATRA365",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
        }

        /// <summary>
        /// Builds the embedded Reveal viewer for the current-period grid and places it exactly over
        /// the master list panel, so ShowHideMasterList can switch between them by visibility
        /// alone. Calling it again replaces the earlier viewer instead of stacking another one on
        /// the form.
        /// </summary>
        private void AddEmbeddedDashboardToThisForm()
        {
            try
            {
                if (this.Controls.Contains(_ucRevealViewerFromGrid))
                {
                    this.Controls.Remove(_ucRevealViewerFromGrid);
                }
                _ucRevealViewerFromGrid = new UcRevealViewerFromGrid();
                // The dashboard layout comes from a resource embedded in the assembly; the using
                // block disposes the stream once RVDashboard has read it.
                Stream stream = Assembly.GetExecutingAssembly().GetManifestResourceStream("BrariTra.Resources.DGV_MONTHEND.rdash");
                using (stream)
                {
                    var dashboard = new RVDashboard(stream);
                    _ucRevealViewerFromGrid.DashboardFromAppResource = dashboard;
                }
                _ucRevealViewerFromGrid.Grid = DGV_CURRENT_MONTHEND;
                _ucRevealViewerFromGrid.DashboardTitle = "MonthEnd";
                // Copying Dock, Size, Location and TabIndex from the panel puts the viewer in the
                // panel's place in layout and tab order.
                _ucRevealViewerFromGrid.Dock = PanelMonthEndMasterList.Dock;
                _ucRevealViewerFromGrid.Size = PanelMonthEndMasterList.Size;
                _ucRevealViewerFromGrid.Location = PanelMonthEndMasterList.Location;
                _ucRevealViewerFromGrid.TabIndex = PanelMonthEndMasterList.TabIndex;
                // Hooks the color callback so the task progress categories get fixed series colors
                // in the viewer.
                _ucRevealViewerFromGrid._revealView.VisualizationSeriesColorAssigning +=
                        new RevealView.VisualizationSeriesColorAssigningHandler
                        (AssignCustomColor);
                this.Controls.Add(_ucRevealViewerFromGrid);
            }
            catch (Exception ex)
            {
                // The inner exception's message is added when present, because the outer message
                // alone may not show the cause. The text is then logged to file, shown to the
                // user, and passed to oChiv when that field is not null.
                string errorMessage = "Uh-oh, something went wrong building quick dashboard" + Environment.NewLine + ex.Message;
                if (ex.InnerException != null)
                {
                    errorMessage = errorMessage + ": " + ex.InnerException.Message;
                }
                TorsatraSharedData.LOG_TO_FILE(errorMessage);
                MessageBox.Show(errorMessage, "TORSATRA365", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                oChiv?.TE(errorMessage);
            }
        }

        /// <summary>
        /// Callback from the Reveal view that picks a series color by category name. The four
        /// progress values used by the tasks each map to a fixed hex color. Any other category,
        /// including a null name, falls to the default branch and keeps the color Reveal proposed.
        /// </summary>
        private Color AssignCustomColor(RVVisualization visualization, Color defaultColor, string fieldName, string categoryName)
        {
            try
            {
                switch (categoryName)
                {
                    case "Not Started":
                        return (Color)ColorConverter.ConvertFromString("#E15FED");
                    case "In Progress":
                        return (Color)ColorConverter.ConvertFromString("#FBCB0A");
                    case "With Issues":
                        return (Color)ColorConverter.ConvertFromString("#C70A80");
                    case "Done":
                        return (Color)ColorConverter.ConvertFromString("#37E2D5");
                    default:
                        return defaultColor;
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show("Uh-oh, something went wrong while assigning custom colors to dashboards\n\r" + ex.Message + "\n\r", "TORSATRA365",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                return defaultColor;
            }
        }


        /// <summary>
        /// Loads the site list from the sysadmin connection and binds it to both the current-site
        /// combo and the copy-to-site combo. The site-related controls are shown or hidden
        /// depending on whether any sites exist, and IsMultiSite is set to match.
        /// </summary>
        private async Task PopulateComboSites()
        {
            try
            {
                visualInfo = new VisualInfoAllApps
                {
                    ConnectionStringSysadmSql = cstringSysadm
                };
                visualInfo.RefreshVisualInfo();
                CMBO_SITE.DataSource = visualInfo.Sites;
                ComboCopyToSite.DataSource = visualInfo.Sites;

                // Any non-empty list sets IsMultiSite, even one with a single site; both combos
                // then start on the first site.
                if (visualInfo.Sites.Count != 0) // is multi-site
                {
                    IsMultiSite = true;
                    this.CMBO_SITE.Visible = true;
                    this.labelSite.Visible = true;
                    CMBO_SITE.Value = visualInfo.Sites[0];
                    this.ComboCopyToSite.Visible = true;
                    this.LabelCopyToSite.Visible = true;
                    this.btnCopyToSiteConfirmation.Visible = true;
                    ComboCopyToSite.Value = visualInfo.Sites[0];
                }
                else
                {
                    // With no sites, both combos are hidden and set to empty strings, and
                    // IsMultiSite false keeps the site out of the period label.
                    IsMultiSite = false;
                    this.CMBO_SITE.Visible = false;
                    this.labelSite.Visible = false;
                    CMBO_SITE.Value = "";
                    this.ComboCopyToSite.Visible = false;
                    this.LabelCopyToSite.Visible = false;
                    this.btnCopyToSiteConfirmation.Visible = false;
                    ComboCopyToSite.Value = "";
                }

                await Task.Delay(50);
            }
            catch (Exception ex)
            {
                MessageBox.Show("Uh-oh, something went wrong getting sites\n\r" + ex.Message,
                                "TORSATRA365", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
        }

        /// <summary>
        /// Returns the next sequence as the current maximum plus 10, or 10 for an empty list. For
        /// example, {10, 20, 35} gives 45. Callers that add several tasks in a loop call it once
        /// per task, so each new task sees the one added before it.
        /// </summary>
        private int GetNextSeqNumber()
        {
            if (myCurrentMonthTasks.Count == 0)
            {
                return 10;
            }
            return myCurrentMonthTasks.Max(x => x.Sequence) + 10;
        }

        /// <summary>
        /// Makes every column read-only except the three listed keys. Columns in the list are left
        /// as they are rather than being made editable here.
        /// </summary>
        private void ControlReadOnlyMonthEndGridColumns()
        {
            List<string> editableColumns = new List<string>() { "UserNotes", "TaskProgress", "CompletedDate" };
            foreach (UltraGridColumn column in DGV_CURRENT_MONTHEND.DisplayLayout.Bands[0].Columns)
            {
                if (!editableColumns.Contains(column.Key))
                {
                    column.CellActivation = Activation.NoEdit;
                }
            }
        }

        /// <summary>
        /// Applies the two display checkboxes to the grid. The notes box drives Summary and
        /// UserNotes, and the dates box drives the four date columns; EstimatedDuration is hidden
        /// in both cases. Rows are resized afterwards because showing the multi-line Summary
        /// changes row heights.
        /// </summary>
        private void ShowHideMonthEndGridColumns()
        {
            try
            {
                DGV_CURRENT_MONTHEND.DisplayLayout.Bands[0].Columns["Summary"].Hidden = ChkShowNotesOnGrid.Checked == false;
                DGV_CURRENT_MONTHEND.DisplayLayout.Bands[0].Columns["UserNotes"].Hidden = ChkShowNotesOnGrid.Checked == false;
                DGV_CURRENT_MONTHEND.DisplayLayout.Bands[0].Columns["Summary"].CellMultiLine = DefaultableBoolean.True;
                DGV_CURRENT_MONTHEND.DisplayLayout.Bands[0].Columns["EstimatedDuration"].Hidden = true;
                DGV_CURRENT_MONTHEND.DisplayLayout.Bands[0].Columns["ScheduledStartDate"].Hidden = ChkShowDatesOnGrid.Checked == false;
                DGV_CURRENT_MONTHEND.DisplayLayout.Bands[0].Columns["ScheduledFinishDate"].Hidden = ChkShowDatesOnGrid.Checked == false;
                DGV_CURRENT_MONTHEND.DisplayLayout.Bands[0].Columns["LastUpdated"].Hidden = ChkShowDatesOnGrid.Checked == false;
                DGV_CURRENT_MONTHEND.DisplayLayout.Bands[0].Columns["CompletedDate"].Hidden = ChkShowDatesOnGrid.Checked == false;
                ResizeRows();
            }
            catch (Exception ex)
            {
                MessageBox.Show("Uh-oh, something went wrong configuring grid layouts\n\r" + ex.Message,
                                "TORSATRA365", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
        }

        /// <summary>
        /// async void, so it runs as a fire-and-forget UI handler, and its try/catch is the only
        /// thing reporting errors. It does nothing until allControlsLoaded is set, which keeps it
        /// from running while the form is still being built.
        /// </summary>
        private async void ShowHideMasterList()
        {
            try
            {
                if (!allControlsLoaded)
                { return; }
                // In dashboard mode, the viewer takes the panel's current size before it is shown,
                // and its data is refreshed from the grid.
                if (OS_MasterListOrDashboard.Value.ToString() == "Dashboard")
                {
                    _ucRevealViewerFromGrid.Size = PanelMonthEndMasterList.Size;
                    PanelMonthEndMasterList.Visible = false;
                    _ucRevealViewerFromGrid.Visible = true;
                    _ucRevealViewerFromGrid.RefreshData();
                }
                else
                {
                    // In list mode the size is copied back the other way. The master list is
                    // fetched only the first time, when myMonthEndMasterTasks is still null.
                    PanelMonthEndMasterList.Size = _ucRevealViewerFromGrid.Size;
                    PanelMonthEndMasterList.Visible = true;
                    _ucRevealViewerFromGrid.Visible = false;
                    if (myMonthEndMasterTasks == null)
                    {
                        await Step_01_GetMasterListAsync();
                    }
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show("Uh-oh, something went wrong showing Master List\n\r" + ex.Message,
                                "TORSATRA365", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
        }

        /// <summary>
        /// The change-tracking panel's visibility simply follows the ChkShowChanges checkbox.
        /// </summary>
        private void ShowChangesLogs()
        {
            if (this.ChkShowChanges.Checked == false)
            {
                PanelTaskChangesTracking.Visible = false;
            }
            else
            {
                PanelTaskChangesTracking.Visible = true;
            }
        }

        /// <summary>
        /// Sets the row sizing mode from the notes checkbox and then auto-sizes every row. AutoFree
        /// lets rows grow to fit multi-line notes; Free is used when notes are hidden.
        /// </summary>
        private void ResizeRows()
        {
            try
            {
                if (ChkShowNotesOnGrid.Checked)
                {
                    DGV_CURRENT_MONTHEND.DisplayLayout.Override.RowSizing = RowSizing.AutoFree;
                }
                else
                {
                    DGV_CURRENT_MONTHEND.DisplayLayout.Override.RowSizing = RowSizing.Free;
                }

                foreach (UltraGridRow oRow in DGV_CURRENT_MONTHEND.DisplayLayout.Rows)
                {
                    oRow.PerformAutoSize();
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show("Uh-oh, something went wrong resizing rows\n\r" + ex.Message,
                                "TORSATRA365", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
        }

        /// <summary>
        /// Removes every column filter on the band, not just the Assignee one, before adding the
        /// filter. When the checkbox is ticked, only rows whose Assignee equals the current user
        /// remain; the row-count label is then refreshed to match.
        /// </summary>
        private void ShowTasksForCurrentUserOnly()
        {
            try
            {
                DGV_CURRENT_MONTHEND.DisplayLayout.Bands[0].ColumnFilters.ClearAllFilters();
                if (ChkShowCurrentUserTasks.Checked)
                {
                    DGV_CURRENT_MONTHEND.DisplayLayout.Bands[0].ColumnFilters["Assignee"].FilterConditions.Add(FilterComparisionOperator.Equals, TorsatraSharedData.CurrentUser);
                }
                UpdateCurrentMonthTasksRowsCountLabel();
            }
            catch (Exception ex)
            {
                MessageBox.Show("Uh-oh, something went wrong while filtering tasks\n\r" + ex.Message,
                                "TORSATRA365", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
        }

        /// <summary>
        /// Builds the all-periods dashboard through a summaries form that is created but not shown.
        /// Database and site are passed in before LoadMonthEndPackages, so the packages are loaded
        /// for the current site.
        /// </summary>
        private void CreateDashboardForAllMonthEnds()
        {
            try
            {
                FMonthEndSummaries oFMonthEndSummaries = new FMonthEndSummaries
                {
                    currentDatabase = this.currentDatabase,
                    currentSiteId = this.currentSiteId
                };
                oFMonthEndSummaries.LoadMonthEndPackages();
                oFMonthEndSummaries.CreateDashboard();
            }
            catch (Exception ex)
            {
                MessageBox.Show("Uh-oh, something went wrong while creating dashboard for all month-ends\n\r" + ex.Message,
                                "TORSATRA365", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
        }

        /// <summary>
        /// Writes the visible row count into LblPeriod, adding the site id only in multi-site mode,
        /// and then refreshes the embedded viewer. This relies on _ucRevealViewerFromGrid having
        /// been created, for example by AddEmbeddedDashboardToThisForm.
        /// </summary>
        private void UpdateCurrentMonthTasksRowsCountLabel()
        {
            if (IsMultiSite)
            {
                DGV_CURRENT_MONTHEND.TorsatraGetDgvRowCount(LblPeriod, "Tasks for: " + currentPeriodStr + "  -  SiteId: " + CMBO_SITE.Text);
            }
            else
            {
                DGV_CURRENT_MONTHEND.TorsatraGetDgvRowCount(LblPeriod, "Tasks for: " + currentPeriodStr);
            }
            _ucRevealViewerFromGrid.RefreshData();
        }

        /// <summary>
        /// Turns the save button into a visible reminder while IsDataDirty is true. When it is
        /// false, the button's colors are reset to the toolbar's defaults. The row-count label and
        /// dashboard are refreshed in both cases.
        /// </summary>
        private void ChangeAppearanceIfIsDirty()
        {
            if (IsDataDirty)
            {
                ultraToolbarsManagerMonthEnd.Tools["BtnSave"].SharedProps.Caption = "Please Save Changes";
                ultraToolbarsManagerMonthEnd.Tools["BtnSave"].SharedProps.AppearancesLarge.Appearance.BackColor = System.Drawing.Color.Aqua;
                ultraToolbarsManagerMonthEnd.Tools["BtnSave"].SharedProps.AppearancesLarge.Appearance.ForeColor = System.Drawing.Color.Blue;
            }
            else
            {
                ultraToolbarsManagerMonthEnd.Tools["BtnSave"].SharedProps.Caption = "No Pending Changes";
                ultraToolbarsManagerMonthEnd.Tools["BtnSave"].SharedProps.AppearancesLarge.Appearance.ResetBackColor();
                ultraToolbarsManagerMonthEnd.Tools["BtnSave"].SharedProps.AppearancesLarge.Appearance.ResetForeColor();
            }
            UpdateCurrentMonthTasksRowsCountLabel();
        }

        /// <summary>
        /// Returns whether the copy-to period (copyToYear, copyToMonth) already has tasks for the
        /// current site. On any error it shows a message and returns false, which the caller treats
        /// as an empty period.
        /// </summary>
        private async Task<bool> HasTasksInNewPeriodAlready()
        {
            try
            {
                List<MonthEndTask> tasks = await BrariTra.Services.SqliteDataAccess.GetMonthEndTasks(currentDatabase, currentSiteId, copyToYear, copyToMonth);
                return (tasks.Count > 0);
            }
            catch (Exception ex)
            {
                MessageBox.Show("Uh-oh, something went wrong while checking if there were tasks for new period\n\r" + ex.Message,
                                "TORSATRA365", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                return false;
            }
        }

        /// <summary>
        /// Same check as above, but for the current period at the site shown in ComboCopyToSite; on
        /// error it also returns false.
        /// </summary>
        private async Task<bool> HasTasksInNewSiteAlready()
        {
            try
            {
                List<MonthEndTask> tasks = await BrariTra.Services.SqliteDataAccess.GetMonthEndTasks(currentDatabase, ComboCopyToSite.Text, currentYear, currentMonth);
                return (tasks.Count > 0);
            }
            catch (Exception ex)
            {
                MessageBox.Show("Uh-oh, something went wrong while checking if there were tasks for new period\n\r" + ex.Message,
                                "TORSATRA365", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                return false;
            }
        }

        /// <summary>
        /// Moves a date from one period to the same offset in another period, then pushes a result
        /// that falls on a weekend to the following Monday. A null date gives null. Example: from
        /// March 2024 to April 2024, a target of 20 March 2024 is 19 days after 1 March. 1 April
        /// plus 19 days is Saturday 20 April, which becomes Monday 22 April.
        /// </summary>
        public DateTime? GetTargetDate(int oCurrentYear, int oCurrentMonth, int oCopyToYear, int oCopyToMonth, DateTime? targetDate)
        {
            if (!targetDate.HasValue)
            {
                return null;
            }

            // Define the current and target dates
            DateTime dateTimeCurrent = new DateTime(oCurrentYear, oCurrentMonth, 1);
            // Both periods are taken as the first of their month. A month outside 1 to 12 throws
            // ArgumentOutOfRangeException from the DateTime constructor.
            DateTime dateTimeCopyTo = new DateTime(oCopyToYear, oCopyToMonth, 1);
            int currentYear = dateTimeCurrent.Year;
            int currentMonth = dateTimeCurrent.Month;
            int targetYear = dateTimeCopyTo.Year;
            int targetMonth = dateTimeCopyTo.Month;

            // Calculate the difference in days
            int daysDifference = (targetDate.Value - dateTimeCurrent).Days;

            // Apply the difference to the target month
            DateTime adjustedTargetDate = dateTimeCopyTo.AddDays(daysDifference);

            // Check if the adjusted date falls on a weekend
            if (adjustedTargetDate.DayOfWeek == DayOfWeek.Saturday)
            {
                adjustedTargetDate = adjustedTargetDate.AddDays(2); // Move to Monday
            }
            else if (adjustedTargetDate.DayOfWeek == DayOfWeek.Sunday)
            {
                adjustedTargetDate = adjustedTargetDate.AddDays(1); // Move to Monday
            }
            return adjustedTargetDate;
        }

        /// <summary>
        /// Dispatches toolbar clicks by tool key. Unknown keys fall through to default and do
        /// nothing. Add New Task and Team are refused without admin rights; the other commands need
        /// none.
        /// </summary>
        private void ultraToolbarsManagerMonthEnd_ToolClick(object sender, ToolClickEventArgs e)
        {
            try
            {
                switch (e.Tool.Key)
                {
                    case "BtnSave":
                        Step_05_SaveMonthEndTasksChanges();
                        break;

                    case "Add New Task":
                        if (!HasAdminRights)
                        {
                            MessageBox.Show("You need admin rights to add tasks.", "TORSATRA365",
                                                MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                            return;
                        }
                        Step_07_AddNeCustomTask();
                        break;

                    case "MonthEndPackages":

                        FMonthEndSummaries oFMonthEndSummaries = new FMonthEndSummaries
                        {
                            currentDatabase = this.currentDatabase,
                            currentSiteId = this.currentSiteId
                        };
                        oFMonthEndSummaries.ShowDialog();
                        break;

                    case "Team":
                        if (!HasAdminRights)
                        {
                            MessageBox.Show("You need admin rights to access the Team section.", "TORSATRA365",
                                                MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                            return;
                        }
                        // myTeam is handed to the modal Team dialog, and the ComboPeople combo is
                        // rebound to it, sorted by Name, once the dialog closes.
                        FTeam oFTeam = new FTeam
                        {
                            currentDatabase = this.currentDatabase,
                            currentSiteId = this.currentSiteId,
                            myTeam = this.myTeam,
                            VisualUsers = visualInfo.GetAllUsers(cstringSysadm)
                        };
                        oFTeam.ShowDialog();
                        ComboPeople.DataSource = myTeam.OrderBy(x => x.Name).ToList();
                        break;

                    case "Export to Excel":
                        InfraWinHelper.ExcelExporterCommon(DGV_CURRENT_MONTHEND);
                        break;

                    case "Refresh":
                        Step_03_LoadMonthEndTasks();
                        break;

                    case "Dashboard All Periods":
                        CreateDashboardForAllMonthEnds();
                        break;

                    case "Dashboard Current Period":
                        // Builds a one-off dashboard from the same embedded resource the embedded
                        // viewer uses; the stream is disposed after the dashboard is built.
                        Stream stream = Assembly.GetExecutingAssembly().GetManifestResourceStream("BrariTra.Resources.DGV_MONTHEND.rdash");
                        using (stream)
                        {
                            var dashboard = new RVDashboard(stream);
                            InfraWinHelper.CreateQuickDashboardFromUltragrid_Common(DGV_CURRENT_MONTHEND, dashboard);
                        }
                        break;

                    case "Email Tasks":
                        InfraWinHelper.CreateSsrsReportFromUltraGrid(DGV_CURRENT_MONTHEND);
                        break;

                    default:
                        break;
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show("Uh-oh, something went wrong\n\r" + ex.Message,
                                "TORSATRA365", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
        }

        /// <summary>
        /// Reloads the master list on demand; async void, so it runs as a fire-and-forget event
        /// handler.
        /// </summary>
        private async void btnRefreshMasterList_Click(object sender, EventArgs e)
        {
            await Step_01_GetMasterListAsync();
        }

        /// <summary>
        /// Adds the master-list row whose cell button was clicked to the current period, as a new
        /// "Not Started" task. Its Sequence is placed after every existing task, and the grid is
        /// then rebound and resized.
        /// </summary>
        private void DGV_MONTHEND_MASTER_TASKS_ClickCellButton(object sender, CellEventArgs e)
        {
            try
            {
                if (!HasAdminRights)
                {
                    MessageBox.Show("You need admin rights to add tasks to the current month.", "TORSATRA365",
                                        MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                    return;
                }
                // Empty Area and Category cells are written back as empty strings so that ToString
                // below does not fail on null. Empty Name or Summary cells become empty strings
                // without being written back.
                if (e.Cell.Row.Cells["Area"].Value == null) { e.Cell.Row.Cells["Area"].Value = ""; }
                if (e.Cell.Row.Cells["Category"].Value == null) { e.Cell.Row.Cells["Category"].Value = ""; }

                // add new task to current month package
                MonthEndTask newTask = new MonthEndTask
                {
                    Database = currentDatabase,
                    SiteId = currentSiteId,
                    Year = currentYear,
                    Month = currentMonth,
                    Sequence = GetNextSeqNumber(),
                    Area = (e.Cell.Row.Cells["Area"].Value).ToString(),
                    Category = (e.Cell.Row.Cells["Category"].Value).ToString(),
                    Name = (e.Cell.Row.Cells["Name"].Value)?.ToString() ?? string.Empty,
                    Summary = (e.Cell.Row.Cells["Summary"].Value)?.ToString() ?? string.Empty,
                    EstimatedDuration = 1,
                    TaskProgress = "Not Started"
                };
                myCurrentMonthTasks.Add(newTask);
                // DataBind is called so the grid picks up the task just added to
                // myCurrentMonthTasks.
                DGV_CURRENT_MONTHEND.DataBind();

                InfraWinHelper.AutoSize_DGV_Common(DGV_CURRENT_MONTHEND, true);
                ResizeRows();
            }
            catch (Exception ex)
            {
                MessageBox.Show("Uh-oh, something went wrong while copying task\n\r" + ex.Message,
                                "TORSATRA365",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
        }

        /// <summary>
        /// Refuses the copy without admin rights; otherwise it starts copying the package to a new
        /// period.
        /// </summary>
        private void btnCopyPeriodConfirmation_Click(object sender, EventArgs e)
        {
            if (!HasAdminRights)
            {
                MessageBox.Show("You need admin rights to copy tasks.", "TORSATRA365",
                                    MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                return;
            }
            Step_06a_CopyCurrentPackageToANewPeriodAsync();
        }

        /// <summary>
        /// Refuses the copy without admin rights, then starts the site copy. That copy validates
        /// its own input and catches its own errors.
        /// </summary>
        private void btnCopyToSiteConfirmation_Click(object sender, EventArgs e)
        {
            if (!HasAdminRights)
            {
                MessageBox.Show("You need admin rights to copy tasks.", "TORSATRA365",
                                    MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                return;
            }
            Step_06b_CopyCurrentPackageToAnotherSite();
        }

        private void btnClose_Click(object sender, EventArgs e)
        {
            Close();
        }

        /// <summary>
        /// Appends every master task to the current period in master-list order, each with the next
        /// sequence. For example, with current sequences up to 30 and three master tasks, they get
        /// 40, 50 and 60; on an empty period they get 10, 20 and 30. A null master list makes the
        /// foreach throw, and the catch reports it.
        /// </summary>
        private void btnAddAllMasterTasksToCurrentPeriod_Click(object sender, EventArgs e)
        {
            try
            {
                if (!HasAdminRights)
                {
                    MessageBox.Show("You need admin rights to add tasks.", "TORSATRA365",
                                        MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                    return;
                }
                foreach (var item in myMonthEndMasterTasks)
                {
                    MonthEndTask oMonthEndTask = new MonthEndTask()
                    {
                        Database = currentDatabase,
                        SiteId = currentSiteId,
                        Year = currentYear,
                        Month = currentMonth,
                        Sequence = GetNextSeqNumber(), 
                        Area = item.Area ?? string.Empty,
                        Category = item.Category ?? string.Empty,
                        Name = item.Name,
                        Summary = item.Summary ?? string.Empty,
                        EstimatedDuration = 1,
                        TaskProgress = "Not Started"
                    };
                    myCurrentMonthTasks.Add(oMonthEndTask);
                }
                // The grid is rebound once after the loop rather than once per added task.
                DGV_CURRENT_MONTHEND.DataBind();
                InfraWinHelper.AutoSize_DGV_Common(DGV_CURRENT_MONTHEND, true);
                ResizeRows();
            }
            catch (Exception ex)
            {
                MessageBox.Show("Uh-oh, something went wrong while copying all tasks to current period.\n\r" + ex.Message,
                                "TORSATRA365",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
        }
    }
}
