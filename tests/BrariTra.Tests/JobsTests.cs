using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Linq;
using System.Reflection;
using System.Threading.Tasks;
using System.Windows.Forms;
using BMScommon;
using BMScommon.Models.MonthEnd;
using BrariTra.Services;
using BrariTra.UI;
using Infragistics.Win.UltraWinGrid;
using Infragistics.Win.UltraWinToolbars;
using Microsoft.Reporting.WinForms;
using TorroRo;
using Xunit;

// The classes share one static TorsatraSharedData; its set-once initialization must not run in two classes at once.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace BrariTra.Tests
{
    /// <summary>The month-end jobs of the module's own screens: the team, the master list, the copy to another site and the tasks' report.</summary>
    public class JobsTests : IClassFixture<ConfigDbFixture>
    {
        private const BindingFlags Private = BindingFlags.NonPublic | BindingFlags.Instance;

        private static object Call(object form, string method, params object[] args) => form.GetType().GetMethod(method, Private).Invoke(form, args);

        private static T Field<T>(object form, string name) => (T)form.GetType().GetField(name, Private).GetValue(form);

        /// <summary>FMonthEnd as its selectors leave it: a database, site and period, and that period's tasks loaded.</summary>
        private static FMonthEnd MonthEndOn(string database, string site, int year, int month, List<MonthEndTask> tasks)
        {
            var form = new FMonthEnd();
            foreach (var (name, value) in new (string, object)[] { ("currentDatabase", database), ("currentSiteId", site), ("currentYear", year), ("currentMonth", month), ("myCurrentMonthTasks", new BindingList<MonthEndTask>(tasks)) })
                typeof(FMonthEnd).GetField(name, Private).SetValue(form, value);
            return form;
        }

        /// <summary>Runs the action, closing each message box it shows, and returns their texts.</summary>
        private static List<string> MessagesShownBy(Action action)
        {
            var messages = new List<string>();
            using (var timer = new Timer { Interval = 100 })
            {
                timer.Tick += (s, e) =>
                {
                    foreach (var box in Application.OpenForms.Cast<Form>().Where(f => f.GetType().Name == "MessageBoxForm").ToList())
                    {
                        messages.Add((string)box.GetType().GetField("msgbox_text", Private).GetValue(box));
                        box.Close();
                    }
                };
                timer.Start();
                action();
            }
            return messages;
        }

        [Fact]
        public void Team_PickedFromTheErpUsersIsSavedForTheDatabaseAndSite()
        {
            var db = Guid.NewGuid().ToString("N");
            SqliteDataAccess.SaveTeam(db, "S1", new Team { new TeamMember { Name = "ANN" } });
            using (var form = new FTeam { currentDatabase = db, currentSiteId = "S1", myTeam = SqliteDataAccess.GetTeam(db, "S1"), VisualUsers = new List<string> { "CAT", "ANN", "BOB" } })
            {
                form.Show();
                var users = Field<ListBox>(form, "LstUsers");
                Assert.Equal(new[] { "BOB", "CAT" }, users.Items.Cast<string>());
                users.ClearSelected();
                users.SetSelected(1, true);
                Call(form, "btnAdd_Click", null, EventArgs.Empty);
                Call(form, "btnSave_Click", null, EventArgs.Empty);
            }

            Assert.Equal(new[] { "ANN", "CAT" }, SqliteDataAccess.GetTeam(db, "S1").Select(m => m.Name).OrderBy(n => n));
            Assert.Empty(SqliteDataAccess.GetTeam(db, "S2"));
        }

        [Fact]
        public async Task MasterTasks_AreEditedInPlaceAndAllAddedToTheCurrentPeriodAfterItsLastSequence()
        {
            SqliteDataAccess.SaveMasterTask(new MonthEndMasterTask { Sequence = 2, Area = "GL", Name = "J10 Close GL", Summary = "Post" });
            SqliteDataAccess.SaveMasterTask(new MonthEndMasterTask { Sequence = 1, Name = "J10 Count stock" });
            var db = Guid.NewGuid().ToString("N");
            using (var form = MonthEndOn(db, "S1", 2024, 5, new List<MonthEndTask> { new MonthEndTask { Database = db, SiteId = "S1", Year = 2024, Month = 5, Sequence = 40, Name = "Own task" } }))
            {
                await (Task)Call(form, "Step_01_GetMasterListAsync");
                var master = Field<BindingList<MonthEndMasterTask>>(form, "myMonthEndMasterTasks").Where(m => m.Name.StartsWith("J10")).ToList();
                Assert.Equal(new[] { "J10 Count stock", "J10 Close GL" }, master.Select(m => m.Name));
                master[1].Summary = "Post and lock";

                Call(form, "btnAddAllMasterTasksToCurrentPeriod_Click", null, EventArgs.Empty);

                var added = Field<BindingList<MonthEndTask>>(form, "myCurrentMonthTasks").Where(t => t.Name.StartsWith("J10")).ToList();
                Assert.Equal(new[] { ("J10 Count stock", 50, ""), ("J10 Close GL", 60, "GL") }, added.Select(t => (t.Name, t.Sequence, t.Area)));
                Assert.All(added, t => Assert.Equal((db, "S1", 2024, 5, "Not Started"), (t.Database, t.SiteId, t.Year, t.Month, t.TaskProgress)));
            }
            Assert.Equal("Post and lock", (await SqliteDataAccess.GetDefinitionFromMasterTasksAsync()).Single(m => m.Name == "J10 Close GL").Summary);
        }

        [Fact]
        public async Task MasterTaskWithoutSummary_IsAddedToTheCurrentPeriodByItsOwnButton()
        {
            SqliteDataAccess.SaveMasterTask(new MonthEndMasterTask { Sequence = 1, Name = "J11 Count stock" });
            using (var form = MonthEndOn(Guid.NewGuid().ToString("N"), "S1", 2024, 9, new List<MonthEndTask>()))
            {
                await (Task)Call(form, "Step_01_GetMasterListAsync");
                var row = Field<UltraGrid>(form, "DGV_MASTER_TASKS").Rows.Single(r => (string)r.Cells["Name"].Value == "J11 Count stock");

                Assert.Empty(MessagesShownBy(() => Call(form, "DGV_MONTHEND_MASTER_TASKS_ClickCellButton", null, new CellEventArgs(row.Cells["Name"]))));

                Assert.Equal(("J11 Count stock", ""), Field<BindingList<MonthEndTask>>(form, "myCurrentMonthTasks").Select(t => (t.Name, t.Summary)).Single());
            }
        }

        [Fact]
        public async Task Save_WritesTheCellStillBeingEdited()
        {
            var db = Guid.NewGuid().ToString("N");
            SqliteDataAccess.SaveMonthEndTasksChanges(new List<MonthEndTask> { new MonthEndTask { Database = db, SiteId = "S1", Year = 2024, Month = 10, Sequence = 10, Name = "Reconcile", TaskProgress = "Not Started" } });
            using (var form = MonthEndOn(db, "S1", 2024, 10, await SqliteDataAccess.GetMonthEndTasks(db, "S1", 2024, 10)))
            {
                Field<BindingSource>(form, "monthEndTasksBindingSource").DataSource = Field<BindingList<MonthEndTask>>(form, "myCurrentMonthTasks");
                var grid = Field<UltraGrid>(form, "DGV_CURRENT_MONTHEND");
                grid.ActiveCell = grid.Rows[0].Cells["Name"];
                grid.PerformAction(UltraGridAction.EnterEditMode);
                grid.Controls.OfType<DataGridView>().First().EditingControl.Text = "Reconcile bank";

                MessagesShownBy(() => Call(form, "Step_05_SaveMonthEndTasksChanges"));
            }
            Assert.Equal("Reconcile bank", (await SqliteDataAccess.GetMonthEndTasks(db, "S1", 2024, 10)).Single().Name);
        }

        [Fact]
        public async Task CopyToAnotherSite_SavesThePeriodsTasksUnderTheTargetSiteNotStarted()
        {
            var db = Guid.NewGuid().ToString("N");
            SqliteDataAccess.SaveMonthEndTasksChanges(new List<MonthEndTask>
            {
                new MonthEndTask { Database = db, SiteId = "S1", Year = 2024, Month = 6, Sequence = 10, Name = "Reconcile", TaskProgress = "Done", Assignee = "ANN", ScheduledStartDate = new DateTime(2024, 6, 3) },
                new MonthEndTask { Database = db, SiteId = "S1", Year = 2024, Month = 6, Sequence = 20, Name = "Accrue", TaskProgress = "In Progress" },
            });
            var tasks = await SqliteDataAccess.GetMonthEndTasks(db, "S1", 2024, 6);
            List<string> messages;
            using (var form = MonthEndOn(db, "S1", 2024, 6, tasks))
            {
                Field<Control>(form, "CMBO_SITE").Text = "S1";
                Field<Control>(form, "ComboCopyToSite").Text = "S2";

                messages = MessagesShownBy(() => Call(form, "btnCopyToSiteConfirmation_Click", null, EventArgs.Empty));
            }

            Assert.Contains("Tasks copied to Site S2", messages);
            var copies = await SqliteDataAccess.GetMonthEndTasks(db, "S2", 2024, 6);
            Assert.Equal(new[] { ("Reconcile", "Not Started", (DateTime?)new DateTime(2024, 6, 3)), ("Accrue", "Not Started", null) }, copies.Select(t => (t.Name, t.TaskProgress, t.ScheduledStartDate)));
            Assert.Equal("ANN", copies[0].Assignee);
            Assert.Equal(new[] { "Done", "In Progress" }, (await SqliteDataAccess.GetMonthEndTasks(db, "S1", 2024, 6)).Select(t => t.TaskProgress));
        }

        [Fact]
        public void EmailTasks_OpensTheGridReportThatRendersThePeriodsTasksAsPdf()
        {
            var db = Guid.NewGuid().ToString("N");
            SqliteDataAccess.SaveMonthEndTasksChanges(new List<MonthEndTask>
            {
                new MonthEndTask { Database = db, SiteId = "S1", Year = 2024, Month = 8, Sequence = 10, Name = "Reconcile bank", TaskProgress = "Done" },
                new MonthEndTask { Database = db, SiteId = "S1", Year = 2024, Month = 8, Sequence = 20, Name = "Accrue payroll", TaskProgress = "Not Started" },
            });
            using (var form = MonthEndOn(db, "S1", 2024, 8, new List<MonthEndTask>()))
            {
                var tools = Field<UltraToolbarsManager>(form, "ultraToolbarsManagerMonthEnd");
                void Click(string key) => Call(form, "ultraToolbarsManagerMonthEnd_ToolClick", null, new ToolClickEventArgs(tools.Tools[key]));
                // The form's Load ends by writing the module's grid reports to the grid reports folder.
                Assert.Empty(MessagesShownBy(() => Call(form, "SaveDefaultSsrsReportsForMonthEndFromLocalResourcesToParentAppConfigFolder")));
                Click("Refresh");
                for (var wait = DateTime.Now.AddSeconds(10); Field<BindingList<MonthEndTask>>(form, "myCurrentMonthTasks").Count < 2 && DateTime.Now < wait;) Application.DoEvents();

                Assert.Empty(MessagesShownBy(() => Click("Email Tasks")));

                using (var viewer = Application.OpenForms.OfType<FSsrsReportViewerForGrids>().Single())
                {
                    var report = viewer.Controls.Find("ReportViewer1", true).OfType<ReportViewer>().Single().LocalReport;
                    Assert.Equal(new[] { "Reconcile bank", "Accrue payroll" }, ((DataTable)report.DataSources.Single().Value).Rows.Cast<DataRow>().Select(r => r["Name"]));
                    Assert.Equal("%PDF", System.Text.Encoding.ASCII.GetString(report.Render("PDF", null, out _, out _, out _, out _, out _), 0, 4));
                }
            }
        }

        [Fact]
        public void SendEmail_LogsOnToTheMailServerOfTheSharedSettings()
        {
            var listener = new System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 0);
            listener.Start();
            (TorsatraSharedData.AutomaticEmailsSmtpServer, TorsatraSharedData.AutomaticEmailsSmtpPort, TorsatraSharedData.AutomaticEmailsEnableSsl) = ("127.0.0.1", ((System.Net.IPEndPoint)listener.LocalEndpoint).Port, false);
            (TorsatraSharedData.AutomaticEmailsSmtpUser, TorsatraSharedData.AutomaticEmailsSmtpPassword) = ("close@erp.example", "month-end");
            // A mail server that offers a plain logon, takes the message and returns the logon line.
            var logon = Task.Run(() =>
            {
                using (var client = listener.AcceptTcpClient())
                using (var reader = new System.IO.StreamReader(client.GetStream()))
                using (var writer = new System.IO.StreamWriter(client.GetStream()) { AutoFlush = true, NewLine = "\r\n" })
                {
                    string line, auth = null;
                    writer.WriteLine("220 ready");
                    while ((line = reader.ReadLine()) != null && !line.StartsWith("QUIT"))
                    {
                        if (line.StartsWith("EHLO")) writer.WriteLine("250-localhost\r\n250 AUTH PLAIN");
                        else if (line.StartsWith("AUTH")) { auth = line; writer.WriteLine("235 ok"); }
                        else if (line == "DATA") { writer.WriteLine("354 go"); while (reader.ReadLine() != ".") { } writer.WriteLine("250 ok"); }
                        else writer.WriteLine("250 ok");
                    }
                    writer.WriteLine("221 bye");
                    return auth;
                }
            });
            try
            {
                Assert.Equal(new[] { "Email sent successfully." }, MessagesShownBy(EmailUtilityService.SendEmail));
                Assert.Equal("AUTH PLAIN " + Convert.ToBase64String(System.Text.Encoding.ASCII.GetBytes("\0close@erp.example\0month-end")), logon.Result);
            }
            finally
            {
                listener.Stop();
            }
        }
    }
}
