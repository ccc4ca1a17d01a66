/*
 * Lets the user pick a database, site and month, loads that period's month-end tasks into an
 * editable grid, and saves them or copies them to another period. The load handler prepares local
 * data access and fills the database combo. Changing the database, site or period calls Step_02a,
 * which records the current selection in shared fields, reloads tasks and team, and moves the
 * copy-to period one month ahead, which in turn sets the copy-to fields through Step_02b. Edits to
 * the task list raise a dirty flag that Step_05 clears after saving. Master-list edits and row
 * deletions bypass that flag and are written as they happen.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Globalization;
using System.Linq;
using System.Threading.Tasks;
using System.Windows.Forms;
using BMScommon;
using BrariTra.Models;
using TorroRo;
using BMScommon.Models.MonthEnd;
using Infragistics.Win.UltraWinToolbars;
using Reveal.Sdk;
using System.Data;
using QuaveTra.Utilities;
using QuaveTra.UI;
using System.IO;
using System.Reflection;
using Infragistics.Win;
using Infragistics.Win.UltraWinGrid;
using Infragistics.Win.UltraWinEditors;
using Infragistics.Win.Misc;
using Infragistics.Win.FormattedLinkLabel;
using Infragistics.Win.UltraWinSchedule;
using Infragistics.Win.UltraWinToolTip;
using Infragistics.Win.AppStyling.Runtime;

namespace BrariTra.UI
{
    public partial class FMonthEnd : Form
    {
        /// <summary>
        /// Builds the designer controls; any failure there is reported in a message box instead of
        /// escaping the constructor.
        /// </summary>
        public FMonthEnd()
        {
            try
            {
                InitializeComponent();
            }

            catch (Exception exc)
            {
                var msg = "Uh-oh, something went wrong while initializing FMonthEnd \n\r" + exc.Message;
                MessageBox.Show(msg, (@"BMS365"), MessageBoxButtons.OK, MessageBoxIcon.Warning);
                oChiv?.TE(msg);
            }
        }

        #region PUBLIC VARIABLES

        public Chiv oChiv;

        /// <summary>
        /// In the code shown, this flag only selects the version text on the label set in
        /// FMonthEnd_Load.
        /// </summary>
        public bool oRunAsFullLicensedVersion = false;

        #endregion PUBLIC VARIABLES

        #region PROPERTIES

        /// <summary>
        /// Selection state written by Step_02a and Step_02b. It is read by task loading and by the
        /// copy in Step_06a, so these fields must be set before either runs.
        /// </summary>
        private int currentMonth = 0;
        private int currentYear = 0;
        private int copyToMonth = 0;
        private int copyToYear = 0;
        private bool IsMultiSite = false;
        private bool allControlsLoaded = false;
        /// <summary>
        /// Set by any non-delete change to the current task list and cleared after a successful
        /// save; FMonthEnd_FormClosing reads it to decide whether to ask about saving.
        /// </summary>
        private bool IsDataDirty = false;

        private string cstringSysadm;
        private VisualInfoAllApps visualInfo;
        public Team myTeam;
        private BindingList<MonthEndMasterTask> myMonthEndMasterTasks;

        private BindingList<MonthEndTask> myCurrentMonthTasks;

        public string oAccountId = "";
        public string oCustomerId = "";
        /// <summary>
        /// Defaults to true, so a caller must set it to false before the form loads to get the
        /// read-only user layout and the edit and delete guards.
        /// </summary>
        public bool HasAdminRights = true;

        /// <summary>
        /// Holds the Ids of rows about to be deleted, filled in BeforeRowsDeleted and handed to
        /// storage in AfterRowsDeleted, which then sets it back to null.
        /// </summary>
        private List<int> AuxIdsFlaggedForDeletion;
        private string currentDatabase = "";
        private string currentSiteId = "";
        private string currentPeriodStr = "";
        private UcRevealViewerFromGrid _ucRevealViewerFromGrid;
        #endregion PROPERTIES

        #region CONTROLS

        private System.ComponentModel.IContainer components;
        private UltraPanel PanelTop;
        private UltraGrid DGV_MASTER_TASKS;
        private BindingSource monthEndMasterTaskBindingSource;
        private UltraFormattedTextEditor TbMasterSummary;
        private UltraSplitter SplitterMasterList;
        private UltraPanel PanelMonthEndMasterList;
        private UltraPanel PanelMonthEndMasterListTitle;
        private UltraPanel PanelMonthEndCustomTasks;
        private UltraGrid DGV_CURRENT_MONTHEND;
        private UltraPanel PanelMonthEndCustomTasksTitle;
        private UltraSplitter ultraSplitter2;
        private UltraSplitter ultraSplitter3;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Label label2;
        private UltraCalendarCombo CalendarComboCurrentPeriod;
        private UltraSplitter ultraSplitter4;
        private UltraFormattedTextEditor TbUserNotes;
        private UltraFormattedTextEditor TbUserSummary;
        private UltraPanel PanelMasterSummaryTitle;
        private UltraPanel PanelUserSummaryTitle;
        private UltraPanel PanelUserNotesTitle;
        private UltraPanel PanelUserSummary;
        private System.Windows.Forms.Label label6;
        private System.Windows.Forms.Label label5;
        private System.Windows.Forms.Label label4;
        private UltraCheckEditor ChkShowNotesOnGrid;
        private System.Windows.Forms.Label LblPeriod;
        private UltraComboEditor ComboTaskStatus;
        private UltraToolTipManager ultraToolTipManager1;
        private InboxControlStyler inboxControlStyler1;
        private System.Windows.Forms.Label label7;
        private UltraCheckEditor ChkShowDatesOnGrid;
        private UltraFormattedTextEditor ultraFormattedTextEditor1;
        private UltraCalendarCombo CalendarComboCopyToPeriod;
        private System.Windows.Forms.Label LblCopyTo;
        private UltraButton btnCopyPeriodConfirmation;
        private UltraButton btnRefreshMasterList;
        private UltraButton btnClose;
        internal UltraToolbarsDockArea _FPOAccrual2_Toolbars_Dock_Area_Left;
        private UltraToolbarsManager ultraToolbarsManagerMonthEnd;
        internal UltraToolbarsDockArea _FPOAccrual2_Toolbars_Dock_Area_Right;
        internal UltraToolbarsDockArea _FPOAccrual2_Toolbars_Dock_Area_Bottom;
        internal UltraToolbarsDockArea _FPOAccrual2_Toolbars_Dock_Area_Top;
        private UltraPanel PanelOptions;
        private UltraPanel PanelCurrentPeriord;
        private UltraPanel PanelCopyTo;
        private BindingSource monthEndTasksBindingSource;
        private UltraButton btnAddAllMasterTasksToCurrentPeriod;
        private UltraCheckEditor ChkEnableCopy;
        private UltraComboEditor ComboPeople;
        private BindingSource peopleBindingSource;
        private UltraPanel PanelShowMasterList;
        private UltraCheckEditor ChkShowCurrentUserTasks;
        private UltraOptionSet OS_MasterListOrDashboard;
        private System.Windows.Forms.Label LblMasterListWaitMsg;
        internal UltraPanel PanelDatabaseSite;
        internal UltraComboEditor CMBO_DATABASES;
        internal UltraComboEditor CMBO_SITE;
        private System.Windows.Forms.Label labelSite;
        private System.Windows.Forms.Label label3;
        private UltraLabel labPermission;
        private UltraPanel PanelVersionLite;
        private System.Windows.Forms.Label labVersionLiteOrFull;
        internal UltraComboEditor ComboCopyToSite;
        private System.Windows.Forms.Label LabelCopyToSite;
        private UltraButton btnCopyToSiteConfirmation;
        private UltraPanel PanelUserNotes;
        private UltraSplitter ultraSplitter1;
        private UltraPanel PanelTaskChangesTracking;
        private UltraFormattedTextEditor TbTaskChangesTracking;
        private UltraPanel PanelTaskChangesTrackingTitle;
        private System.Windows.Forms.Label label8;
        private UltraCheckEditor ChkShowChanges;

        #endregion CONTROLS

        #region CONTROL METHODS

        /// <summary>
        /// Runs once when the form opens. It sets up shared data and the Reveal data provider,
        /// points SQLite access at the config database and verifies it, then configures grids and
        /// permissions. Setting CalendarComboCurrentPeriod.Value here raises its ValueChanged
        /// event, which triggers the first task load through Step_02a.
        /// </summary>
        private void FMonthEnd_Load(object sender, EventArgs e)
        {
            try
            {
                TorsatraSharedData.InitializeBmsSharedDataForTestingIfNotAlready();
                // The provider is created only when none is set yet, so a provider that already
                // exists is reused.
                if (RevealSdkSettings.DataProvider == null)
                {
                    RevealSdkSettings.DataProvider = new UltraGridDataProvider();
                }

                RevealSdkSettings.License = "YOUR_REVEAL_SDK_LICENSE";
                CMBO_DATABASES.DataSource = TorsatraSharedData.SqlDatabasesArray;
                // The first database is pre-selected only when the array has entries; an empty
                // array leaves the combo blank.
                if (TorsatraSharedData.SqlDatabasesArray.Length > 0) CMBO_DATABASES.Text = TorsatraSharedData.SqlDatabasesArray[0];
                Services.SqliteDataAccess.mySQLiteConnection = TorsatraSharedData.BmsConfigDbConnection;
                Services.SqliteDataAccess.RunInitialDbVerification();
                AddEmbeddedDashboardToThisForm();

                allControlsLoaded = true;
                // Uses day 1 of the current month, so a form opened on the 17th selects the 1st of
                // that month.
                CalendarComboCurrentPeriod.Value = new DateTime(DateTime.Today.Year, DateTime.Today.Month,1);
                labVersionLiteOrFull.Text = oRunAsFullLicensedVersion ? "Full Version" : "Lite/Trial Version";
                // Adds the executing assembly version on a second, indented line under the licence
                // text.
                labVersionLiteOrFull.Text += "\r\n  " + Assembly.GetExecutingAssembly().GetName().Version;
                InfraWinHelper.Format_DGV_and_Summaries_Common(DGV_MASTER_TASKS, true);
                InfraWinHelper.Format_DGV_and_Summaries_Common(DGV_CURRENT_MONTHEND, true, UpdateCurrentMonthTasksRowsCountLabel);

                // The second argument false means ascending, so tasks are ordered by Sequence from
                // lowest to highest.
                DGV_CURRENT_MONTHEND.DisplayLayout.Bands[0].SortedColumns.Add("Sequence", false);
                DGV_CURRENT_MONTHEND.DisplayLayout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowNumbers;
                ShowHideMonthEndGridColumns();
                // The ribbon's "GroupManagement" group follows the copy checkbox at start-up;
                // ChkEnableCopy_CheckedChanged keeps it in step afterwards.
                ultraToolbarsManagerMonthEnd.Ribbon.Tabs[0].Groups["GroupManagement"].Visible = ChkEnableCopy.Checked;

                
                //  Only allow editing of notes if admin rights are granted
                TbUserSummary.ReadOnly = !HasAdminRights;
                if (HasAdminRights)
                {
                    labPermission.Text = "Permissions: Admin";
                    labPermission.BackColor = System.Drawing.Color.Aqua;
                }
                else { 
                    labPermission.Text = "Permissions: User";
                    labPermission.BackColor = System.Drawing.Color.Gold;
                    // Only non-admin users get the extra read-only column setup. Admins keep the
                    // grid as formatted above.
                    ControlReadOnlyMonthEndGridColumns();
                }

                CalendarComboCurrentPeriod.Format = "MMM yyyy";
                CalendarComboCopyToPeriod.Format = "MMM yyyy";

                // A backup of the config database is taken on each load, after
                // RunInitialDbVerification has run against it.
                TorsatraSharedData.BackupBmsConfigDb();

                ChkShowCurrentUserTasks.Text = $"Show Tasks for current user only ({TorsatraSharedData.CurrentUser})";

                // Applies the checkbox's starting state to the change-log display, as
                // ChkShowChanges_CheckedChanged does later.
                ShowChangesLogs();

                SaveDefaultSsrsReportsForMonthEndFromLocalResourcesToParentAppConfigFolder();

            }

            catch (Exception exc)
            {
                var msg = "Uh-oh, something went wrong while opening Month-End module" + Environment.NewLine + exc.Message;
                // The inner exception's message is appended after a colon, so wrapped errors still
                // show their cause.
                if (exc.InnerException != null) msg += @": " + exc.InnerException.Message;
                TorsatraSharedData.LOG_TO_FILE(msg);
                MessageBox.Show(msg, (@"BMS365"), MessageBoxButtons.OK, MessageBoxIcon.Information);
                oChiv?.TE(msg);
            }
        }

        /// <summary>
        /// These RDL files are deployed to the user's hard drive, in case they want to change them and use them for reporting.
        /// This method runs when the form loads and will not over-write/replace those RDL's once they're already in the app.config directory.
        /// </summary>
        private void SaveDefaultSsrsReportsForMonthEndFromLocalResourcesToParentAppConfigFolder()
        {
            // Two report definitions are copied. Each is handled on its own, so a missing resource
            // for one does not stop the other.
            var rdlFilesToSave = new string[] { "DGV_CURRENT_MONTHEND.rdl", "DGV_MONTHEND_SUMMARIES.rdl" };
            foreach (String fileName in rdlFilesToSave)
            {
                var fullFileNameRdlToSave = Path.Combine(TorsatraSharedData.GridSsrsForGridsFolder, fileName);
                // An existing file is never overwritten, so a report the user has edited survives
                // later form loads.
                if (File.Exists(fullFileNameRdlToSave)) continue;
                var assembly = Assembly.GetExecutingAssembly();
                // Embedded resource names are the default namespace plus the folder, then the file
                // name, for example "BrariTra.Resources.DGV_CURRENT_MONTHEND.rdl".
                var resourceName = "BrariTra.Resources." + fileName;

                using (Stream stream = assembly.GetManifestResourceStream(resourceName))
                {
                    // GetManifestResourceStream returns null when no resource has that name; the
                    // user is then told, and no file is created.
                    if (stream != null)
                    {
                        // Exceptions from File.Create, such as a missing folder, are not caught
                        // here and reach the catch block in FMonthEnd_Load.
                        using (var fileStream = File.Create(fullFileNameRdlToSave))
                        {
                            stream.CopyTo(fileStream);
                        }
                    }
                    else
                    {
                        MessageBox.Show($@"Resource {fileName} not found in hts assembly.");
                    }
                }
            }
        }

        private async void CMBO_DATABASES_ValueChanged(object sender, EventArgs e)
        {
            // Builds the connection string for the selected catalog on the configured server, with
            // a 15-second connect timeout.
            cstringSysadm = "Data Source=" + TorsatraSharedData.SqlServerName + @";Initial Catalog=" + CMBO_DATABASES.Text + @";Persist Security Info=True;User ID=SYSADM;Password=" + TorsatraSharedData.SysadmPassword + @";Connect Timeout=15";

            // Parameters are refreshed before the site list is rebuilt, so this load uses whatever
            // text CMBO_SITE holds at that moment.
            Step_02a_RefreshSelectedParameters();
            await PopulateComboSites();
        }

        private void CMBO_SITE_ValueChanged(object sender, EventArgs e)
        {
            Step_02a_RefreshSelectedParameters();
        }

        private void FMonthEnd_Shown(object sender, EventArgs e)
        {
            ShowHideMasterList();
        }

        private void FMonthEnd_FormClosing(object sender, FormClosingEventArgs e)
        {
            // In dashboard mode, the master-list panel takes the Reveal viewer's size before the
            // settings are saved on the next line.
            if (OS_MasterListOrDashboard.Value.ToString() == "Dashboard")
                PanelMonthEndMasterList.Size = _ucRevealViewerFromGrid.Size;
            Properties.Settings.Default.Save();
            // The user is asked only when there are unsaved edits. Yes saves first; No closes
            // without saving. Closing is not cancelled in either case.
            if (IsDataDirty && MessageBox.Show("There are some unsaved changes.\n\r\n\rSave changes before closing?", (@"BMS365"), MessageBoxButtons.YesNo, MessageBoxIcon.Information) == DialogResult.Yes) Step_05_SaveMonthEndTasksChanges();
        }

        #endregion

        #region USER INPUT

        private void CalendarComboCurrentPeriod_ValueChanged(object sender, EventArgs e)
        {
            Step_02a_RefreshSelectedParameters();
        }

        private void CalendarComboCopyToPeriod_ValueChanged(object sender, EventArgs e)
        {
            Step_02b_DetermineCopyToPeriodBasedOnSelectedDate();
        }

        private void ChkShowNotesOnGrid_CheckedChanged(object sender, EventArgs e)
        {
            ShowHideMonthEndGridColumns();
        }

        private void ChkShowDatesOnGrid_CheckedChanged(object sender, EventArgs e)
        {
            ShowHideMonthEndGridColumns();
        }

        private void ChkShowCurrentUserTasks_CheckedChanged(object sender, EventArgs e)
        {
            ShowTasksForCurrentUserOnly();
        }

        private void ChkEnableCopy_CheckedChanged(object sender, EventArgs e)
        {
            ultraToolbarsManagerMonthEnd.Ribbon.Tabs[0].Groups["GroupManagement"].Visible = ChkEnableCopy.Checked;

        }

        private void OS_MasterListOrDashboard_ValueChanged(object sender, EventArgs e)
        {
            ShowHideMasterList();
        }

        private void ChkShowChanges_CheckedChanged(object sender, EventArgs e)
        {
            ShowChangesLogs();
        }
        #endregion

        #region GRID EVENTS

        /// <summary>
        /// Blocks non-admins from editing three columns: Assignee, ScheduledStartDate and
        /// ScheduledFinishDate. Each check is separate and uses the grid's active cell, which is
        /// assumed to be set when editing begins.
        /// </summary>
        private void DGV_CURRENT_MONTHEND_BeforeEnterEditMode(object sender, CancelEventArgs e)
        {
            if (DGV_CURRENT_MONTHEND.ActiveCell.Column.Key == @"Assignee" && !HasAdminRights)
            {
                MessageBox.Show("You need admin rights to change the person assigned to this task.", (@"BMS365"), MessageBoxButtons.OK, MessageBoxIcon.Information);
                e.Cancel = true;
            }

            if (DGV_CURRENT_MONTHEND.ActiveCell.Column.Key == @"ScheduledStartDate" && !HasAdminRights)
            {
                MessageBox.Show("You need admin rights to change dates.", (@"BMS365"), MessageBoxButtons.OK, MessageBoxIcon.Information);
                e.Cancel = true;
            }

            if (DGV_CURRENT_MONTHEND.ActiveCell.Column.Key == @"ScheduledFinishDate" && !HasAdminRights)
            {
                MessageBox.Show("You need admin rights to change dates.", (@"BMS365"), MessageBoxButtons.OK, MessageBoxIcon.Information);
                e.Cancel = true;
            }



        }

        private void DGV_CURRENT_MONTHEND_AfterRowFilterChanged(object sender, AfterRowFilterChangedEventArgs e)
        {
            UpdateCurrentMonthTasksRowsCountLabel();
        }

        /// <summary>
        /// Handles two column keys. Sequence edits re-sort the grid. TaskProgress edits may stamp a
        /// completion date and always add an audit line. The audit write raises this event again,
        /// but under the TaskChangesTracking key, which matches no case, so it does not recurse.
        /// </summary>
        private void DGV_MONTHENDTASKS_AfterCellUpdate(object sender, CellEventArgs e)
        {
            switch (e.Cell.Column.Key)
            {
                case @"Sequence":
                    DGV_CURRENT_MONTHEND.DisplayLayout.Bands[0].SortedColumns.RefreshSort(true);
                    break;
                case @"TaskProgress":
                    // CompletedDate is set only on a change to "Done"; moving away from "Done"
                    // leaves the earlier completion date in place.
                    if (e.Cell.Value.ToString() == @"Done") e.Cell.Row.Cells["CompletedDate"].Value = DateTime.Now;
                    var trackingCell = e.Cell.Row.Cells["TaskChangesTracking"];
                    var change = "Status changed to " + e.Cell.Row.Cells["TaskProgress"].Value + " by user: " + TorsatraSharedData.CurrentUser + " on " + DateTime.Now;
                    // The first entry stands alone and later ones go on new lines. For example,
                    // two changes give "Status changed to In Progress by user: X on …" and then
                    // "Status changed to Done by user: X on …" on the next line.
                    trackingCell.Value = string.IsNullOrEmpty(trackingCell.Text) ? change : trackingCell.Text + "\r\n" + change;
                    break;
            }
        }

        private void DGV_CURRENT_MONTHEND_BeforeRowsDeleted(object sender, BeforeRowsDeletedEventArgs e)
        {
            // A new list is made on every delete attempt, so Ids from a cancelled or earlier
            // deletion never carry over.
            AuxIdsFlaggedForDeletion = new List<int>();
            if (!HasAdminRights)
            {
                MessageBox.Show("You need admin rights to delete tasks.", (@"BMS365"), MessageBoxButtons.OK, MessageBoxIcon.Information);
                e.Cancel = true;
                return;
            }

            foreach (UltraGridRow row in e.Rows)
            {
                // The Id cell is unboxed straight to int, so a row whose Id is not a boxed int
                // throws here.
                AuxIdsFlaggedForDeletion.Add((int)row.Cells["Id"].Value);
            }
        }

        /// <summary>
        /// Deletions are written straight to storage, not held until Save. The dirty flag is left
        /// as it was, so other unsaved edits made before the delete are still kept track of.
        /// </summary>
        private void DGV_CURRENT_MONTHEND_AfterRowsDeleted(object sender, EventArgs e)
        {
            Services.SqliteDataAccess.DeleteMonthEndTasks(AuxIdsFlaggedForDeletion);
            AuxIdsFlaggedForDeletion = null;
            ChangeAppearanceIfIsDirty();
        }

        /// <summary>
        /// Deletions are ignored here because AfterRowsDeleted has already written them to storage.
        /// Every other change, including items added by the copy routine, marks the data as
        /// unsaved.
        /// </summary>
        private void MyCurrentMonthTasksOnListChanged(object sender, ListChangedEventArgs e)
        {
            if (e.ListChangedType == ListChangedType.ItemDeleted) return;
            IsDataDirty = true;
            ChangeAppearanceIfIsDirty();
        }

        /// <summary>
        /// Edits of the master list are written to the config database as they are made; a new row
        /// is written once it has a name.
        /// </summary>
        private void MyMonthEndMasterTasksOnListChanged(object sender, ListChangedEventArgs e)
        {
            // Only edits and additions are handled. Deletes, moves and resets of the master list
            // are not persisted here.
            if (e.ListChangedType != ListChangedType.ItemChanged && e.ListChangedType != ListChangedType.ItemAdded) return;
            var masterTask = myMonthEndMasterTasks[e.NewIndex];
            // A row without a name is skipped, so a newly added blank row is first written by the
            // ItemChanged event that gives it a name.
            if (string.IsNullOrEmpty(masterTask.Name)) return;
            Services.SqliteDataAccess.SaveMasterTask(masterTask);
        }
        #endregion

        /// <summary>
        /// Replaces the master list with a fresh copy from the config database. The ListChanged
        /// handler is attached after binding, so loading itself saves nothing.
        /// </summary>
        private async Task Step_01_GetMasterListAsync()
        {
            // The result is cast to List<MonthEndMasterTask>; any other returned type throws
            // InvalidCastException here.
            myMonthEndMasterTasks = new BindingList<MonthEndMasterTask>((List<MonthEndMasterTask>) await Services.SqliteDataAccess.GetDefinitionFromMasterTasksAsync());
            monthEndMasterTaskBindingSource.DataSource = myMonthEndMasterTasks;
            myMonthEndMasterTasks.ListChanged += MyMonthEndMasterTasksOnListChanged;
        }

        /// <summary>
        /// Central refresh reached from the database, site and period handlers. It returns early
        /// while any of the three inputs is null.
        /// </summary>
        private void Step_02a_RefreshSelectedParameters()
        {
            try
            {
                if (CMBO_DATABASES.Text == null || CMBO_SITE.Text == null || CalendarComboCurrentPeriod.Value == null) return;
                currentDatabase = CMBO_DATABASES.Text;
                currentSiteId = CMBO_SITE.Text;

                currentYear = ((DateTime)CalendarComboCurrentPeriod.Value).Year;
                currentMonth = ((DateTime)CalendarComboCurrentPeriod.Value).Month;
                // Month names come from the current culture, so month 3 under an English culture
                // gives "March" followed by the year.
                currentPeriodStr = CultureInfo.CurrentCulture.DateTimeFormat.GetMonthName(currentMonth) + @" " + currentYear;
                // Step_03 is async void and is not awaited, so the team load and title update
                // below run before the tasks have arrived.
                Step_03_LoadMonthEndTasks();
                Step_04_GetTeam();
                DGV_CURRENT_MONTHEND.Text = $@"MonthEnd for {currentPeriodStr}";
                // Adding one month rolls over years, so December defaults the copy target to
                // January of the next year. Setting this value raises
                // CalendarComboCopyToPeriod_ValueChanged, which updates copyToYear and
                // copyToMonth.
                CalendarComboCopyToPeriod.Value = ((DateTime)CalendarComboCurrentPeriod.Value).AddMonths(1);
            }
            catch (Exception exc)
            {
                MessageBox.Show("Uh-oh, something went wrong determining current periods\n\r" + exc.Message, (@"BMS365"), MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }

        private void Step_02b_DetermineCopyToPeriodBasedOnSelectedDate()
        {
            try
            {
                // Unboxing a null calendar value throws; the catch below reports it and leaves the
                // previous copy-to values in place.
                copyToYear = ((DateTime)CalendarComboCopyToPeriod.Value).Year;
                copyToMonth = ((DateTime)CalendarComboCopyToPeriod.Value).Month;
            }
            catch (Exception exc)
            {
                MessageBox.Show("Uh-oh, something went wrong determining copy to periods\n\r" + exc.Message, (@"BMS365"), MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }

        /// <summary>
        /// Loads the selected period's tasks with the shared selection fields and replaces the
        /// bound list. Because the method is async void, failures in the awaited fetch are caught
        /// here and never reach the caller.
        /// </summary>
        private async void Step_03_LoadMonthEndTasks()
        {
            try
            {
                myCurrentMonthTasks = new BindingList<MonthEndTask>((List<MonthEndTask>) await Services.SqliteDataAccess.GetMonthEndTasks(currentDatabase, currentSiteId, currentYear, currentMonth));
                monthEndTasksBindingSource.DataSource = myCurrentMonthTasks;
                // The handler is attached only after the list is built, so a freshly loaded period
                // starts clean.
                myCurrentMonthTasks.ListChanged += MyCurrentMonthTasksOnListChanged;
            }
            catch (Exception exc)
            {
                var msg = $@"Uh-oh, something went wrong loading tasks for {currentPeriodStr}" + Environment.NewLine + exc.Message;
                MessageBox.Show(msg, (@"BMS365"), MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }

        private void Step_04_GetTeam()
        {
            myTeam = Services.SqliteDataAccess.GetTeam(currentDatabase, currentSiteId);
            // The people combo gets a copy of the team sorted by Name. Reordering the combo
            // therefore does not reorder myTeam.
            ComboPeople.DataSource = myTeam.OrderBy(x => x.Name).ToList();
        }

        /// <summary>
        /// Commits any pending grid edit, writes the whole current list, reloads it and clears the
        /// dirty flag. Errors at any step are shown and leave the flag set.
        /// </summary>
        private void Step_05_SaveMonthEndTasksChanges()
        {
            try
            {
                // Moving focus to a label takes it off the grid, so the cell editor lets go of its
                // value before edit mode is exited.
                LblPeriod.Focus();
                DGV_CURRENT_MONTHEND.PerformAction(UltraGridAction.ExitEditMode, false, false);
                DGV_CURRENT_MONTHEND.UpdateData();
                // An empty list returns without saving, without a message, and without clearing
                // IsDataDirty.
                if (myCurrentMonthTasks.Count == 0) return;

                // The grid's pending cell edit is committed to the bound object above, before the
                // list is saved. EndEdit on the binding source is also called.
                monthEndTasksBindingSource.EndEdit();
                Services.SqliteDataAccess.SaveMonthEndTasksChanges(myCurrentMonthTasks.ToList());
                // The reload is not awaited, so the flag reset and the confirmation below run
                // while the tasks are still being fetched.
                Step_03_LoadMonthEndTasks();
                oChiv?.TE("Saved MonthEnd");
                IsDataDirty = false;
                ChangeAppearanceIfIsDirty();
                MessageBox.Show(@"Changes Saved!", (@"BMS365"), MessageBoxButtons.OK, MessageBoxIcon.Information);
            }
            catch (Exception exc)
            {
                MessageBox.Show("Uh-oh, something went wrong while saving tasks\n\r" + exc.Message, (@"BMS365"), MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }

        /// <summary>
        /// Duplicates every task of the current period into the copy-to period, under the current
        /// database and site. Each copy is reset to "Not Started", and its dates are moved through
        /// GetTargetDate. It then saves and switches the view to the target period.
        /// </summary>
        private async Task Step_06a_CopyCurrentPackageToANewPeriodAsync()
        {
            try
            {
                if (myCurrentMonthTasks.Count == 0)
                {
                    MessageBox.Show("The selected period does not have any tasks.", (@"BMS365"), MessageBoxButtons.OK, MessageBoxIcon.Information);
                    return;
                }

                // When the target period already has tasks, the user chooses whether to add more.
                // No stops the copy before anything changes.
                if (await HasTasksInNewPeriodAlready())
                {
                    var confirmResult = MessageBox.Show("There are already tasks in the selected period. Do you want to continue and add more tasks to the selected period?", (@"BMS365"), MessageBoxButtons.YesNo, MessageBoxIcon.Question);
                    if (confirmResult == DialogResult.No) return;
                }

                // Iterating a snapshot is needed because the loop adds to myCurrentMonthTasks;
                // enumerating the list while adding to it would throw InvalidOperationException.
                foreach (var monthEndTask in myCurrentMonthTasks.ToList())
                {
                    var newMonthEndTask = new MonthEndTask()
                                          {
                                              Database              = currentDatabase, 
                                              SiteId                = currentSiteId,
                                              Year                  = copyToYear,
                                              Month                 = copyToMonth,
                                              Sequence              = monthEndTask.Sequence,
                                              Area                  = monthEndTask.Area,
                                              Category              = monthEndTask.Category,
                                              Name                  = monthEndTask.Name,
                                              Summary               = monthEndTask.Summary,
                                              TaskProgress          = @"Not Started",
                                              Assignee              = monthEndTask.Assignee,
                                              Created               = DateTime.Now,
                                              LastUpdated           = DateTime.Now,
                                              ScheduledStartDate    = GetTargetDate(monthEndTask.Year, monthEndTask.Month, copyToYear, copyToMonth, monthEndTask.ScheduledStartDate),
                                              ScheduledFinishDate   = GetTargetDate(monthEndTask.Year, monthEndTask.Month, copyToYear, copyToMonth, monthEndTask.ScheduledFinishDate),
                                              IsDirty               = true
                                          };
                    // Each add raises ItemAdded on the bound list, which marks the data dirty.
                    myCurrentMonthTasks.Add(newMonthEndTask);
                }

                // The saved list holds the original tasks plus the new copies, which carry the
                // copy-to year and month.
                Step_05_SaveMonthEndTasksChanges();
                // Changing the period raises CalendarComboCurrentPeriod_ValueChanged, so Step_02a
                // loads the target period and moves the copy-to date one month further on.
                CalendarComboCurrentPeriod.Value = CalendarComboCopyToPeriod.Value;
            }

            catch (Exception exc)
            {
                MessageBox.Show("Uh-oh, something went wrong while copying and re-loading tasks.\n\r" + exc.Message, (@"BMS365"), MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }
    }
}
