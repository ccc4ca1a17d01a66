using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using BMScommon;
using BMScommon.Models.MonthEnd;
using BrariTra.Services;
using BrariTra.UI;
using Xunit;

namespace BrariTra.Tests
{
    /// <summary>The program's folders and config database, set up once per process as the programs do.</summary>
    public class ConfigDbFixture
    {
        public ConfigDbFixture()
        {
            TorsatraSharedData.InitializeFoldersAndConfigDb("BrariTraTests", Path.Combine(Path.GetTempPath(), "BrariTraTests_" + Guid.NewGuid().ToString("N")));
            SqliteDataAccess.mySQLiteConnection = TorsatraSharedData.TorsatraConfigDbConnection;
            SqliteDataAccess.RunInitialDbVerification();
        }
    }

    public class MonthEndTests : IClassFixture<ConfigDbFixture>
    {
        private static MonthEndTask NewTask(string database, int month, int sequence, string progress, DateTime? start = null, DateTime? completed = null) =>
            new MonthEndTask { Database = database, SiteId = "S1", Year = 2024, Month = month, Sequence = sequence, Name = "Task " + sequence, TaskProgress = progress, ScheduledStartDate = start, CompletedDate = completed };

        [Fact]
        public async System.Threading.Tasks.Task Tasks_AreSavedReadBackUpdatedWhenEditedAndDeleted()
        {
            var db = Guid.NewGuid().ToString("N");
            SqliteDataAccess.SaveMonthEndTasksChanges(new List<MonthEndTask> { NewTask(db, 3, 20, "Done", new DateTime(2024, 3, 4)), NewTask(db, 3, 10, "Not Started") });

            var tasks = await SqliteDataAccess.GetMonthEndTasks(db, "S1", 2024, 3);
            Assert.Equal(new[] { 10, 20 }, tasks.Select(t => t.Sequence));
            Assert.Equal(new DateTime(2024, 3, 4), tasks[1].ScheduledStartDate);
            Assert.All(tasks, t => Assert.False(t.IsDirty));

            // Only edited tasks are written back.
            tasks[0].Assignee = "ANN";
            tasks[1].Name = "not written";
            tasks[1].IsDirty = false;
            SqliteDataAccess.SaveMonthEndTasksChanges(tasks);
            tasks = await SqliteDataAccess.GetMonthEndTasks(db, "S1", 2024, 3);
            Assert.Equal("ANN", tasks[0].Assignee);
            Assert.Equal("Task 20", tasks[1].Name);

            SqliteDataAccess.DeleteMonthEndTasks(new List<int> { tasks[0].Id });
            Assert.Equal(new[] { 20 }, (await SqliteDataAccess.GetMonthEndTasks(db, "S1", 2024, 3)).Select(t => t.Sequence));
        }

        [Fact]
        public async System.Threading.Tasks.Task CopyToAnotherPeriod_MovesTheDatesByTheSameDaysOffWeekends()
        {
            var db = Guid.NewGuid().ToString("N");
            SqliteDataAccess.SaveMonthEndTasksChanges(new List<MonthEndTask> { NewTask(db, 3, 10, "Done", new DateTime(2024, 3, 4)), NewTask(db, 3, 20, "Done", new DateTime(2024, 3, 6)), NewTask(db, 3, 30, "Done") });
            var source = await SqliteDataAccess.GetMonthEndTasks(db, "S1", 2024, 3);

            using (var form = new FMonthEnd())
            {
                var copies = source.Select(t => new MonthEndTask { Database = db, SiteId = "S1", Year = 2024, Month = 4, Sequence = t.Sequence, Name = t.Name, TaskProgress = "Not Started",
                                                                   ScheduledStartDate = form.GetTargetDate(t.Year, t.Month, 2024, 4, t.ScheduledStartDate) }).ToList();
                SqliteDataAccess.SaveMonthEndTasksChanges(copies);
            }

            var april = await SqliteDataAccess.GetMonthEndTasks(db, "S1", 2024, 4);
            // Mar 4 + 3 days -> Thu Apr 4; Mar 6 + 5 days -> Sat Apr 6, moved to Mon Apr 8; no date stays none.
            Assert.Equal(new DateTime?[] { new DateTime(2024, 4, 4), new DateTime(2024, 4, 8), null }, april.Select(t => t.ScheduledStartDate));
            Assert.All(april, t => Assert.Equal("Not Started", t.TaskProgress));
            Assert.Equal(3, (await SqliteDataAccess.GetMonthEndTasks(db, "S1", 2024, 3)).Count);
        }

        [Fact]
        public void Summaries_CountTasksByProgressAndMeasureEachPeriod()
        {
            var db = Guid.NewGuid().ToString("N");
            SqliteDataAccess.SaveMonthEndTasksChanges(new List<MonthEndTask>
            {
                NewTask(db, 1, 10, "Done", new DateTime(2024, 1, 3), new DateTime(2024, 1, 5)),
                NewTask(db, 1, 20, "Done", new DateTime(2024, 1, 2), new DateTime(2024, 1, 9)),
                NewTask(db, 2, 10, "In Progress", new DateTime(2024, 2, 1)),
                NewTask(db, 2, 20, "With Issues"),
                NewTask(db, 2, 30, "Not Started"),
                NewTask(db, 3, 10, "Done", null, new DateTime(2024, 3, 8)),
            });

            var summaries = SqliteDataAccess.GetSummaryForDatabasesAndSites().Where(s => s.Database == db).ToList();

            Assert.Equal(new[] { "2024-01", "2024-02", "2024-03" }, summaries.Select(s => s.PeriodStr));
            var january = summaries[0];
            Assert.Equal((2, 2), (january.TotalTasks, january.TotalCompletedTasks));
            Assert.Equal((new DateTime(2024, 1, 2), new DateTime(2024, 1, 9), 7), (january.MonthEndStarted.Value, january.MonthEndFinished, january.MonthEndTotalDays));
            var february = summaries[1];
            Assert.Equal((3, 1, 1, 1, 0), (february.TotalTasks, february.TotalNotStartedTasks, february.TotalInProgressTasks, february.TotalWithIssuesTasks, february.TotalCompletedTasks));
            Assert.Equal(DateTime.Today, february.MonthEndFinished);
            Assert.Equal(999, summaries[2].MonthEndTotalDays);
        }
    }
}
