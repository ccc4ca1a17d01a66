using System.Collections.Generic;
using System.Data;
using System.Data.SQLite;
using System.Linq;
using System.Threading.Tasks;
using BMScommon.Models.MonthEnd;
using BrariTra.Models;
using Dapper;

namespace BrariTra.Services
{
    /// <summary>
    /// The month-end tables of the config database (SQLite): the tasks of each database, site and
    /// period, the master list of task definitions and the team of each database and site.
    /// mySQLiteConnection must be set before the first call; each call works on its own copy of it.
    /// </summary>
    public static class SqliteDataAccess
    {
        public static SQLiteConnection mySQLiteConnection;

        // LastUpdated comes last: reading the edited columns stamps LastUpdated, and the stored
        // value is then set over that stamp.
        private const string TaskColumns = "[Database], SiteId, Year, Month, Sequence, Area, Category, Name, Summary, Query, UserNotes, Assignee, TaskProgress, Created, ScheduledStartDate, ScheduledFinishDate, CompletedDate, EstimatedDuration, TaskChangesTracking, LastUpdated";

        private static IDbConnection NewConnection() => new SQLiteConnection(mySQLiteConnection);

        /// <summary>
        /// Creates the month-end tables that are missing; existing tables and rows stay as they are.
        /// </summary>
        public static void RunInitialDbVerification()
        {
            using (var cnn = NewConnection())
            {
                cnn.Execute("CREATE TABLE IF NOT EXISTS MonthEndTasks (Id INTEGER PRIMARY KEY AUTOINCREMENT, [Database] TEXT, SiteId TEXT, Year INTEGER, Month INTEGER, Sequence INTEGER, Area TEXT, Category TEXT, Name TEXT, Summary TEXT, Query TEXT, UserNotes TEXT, Assignee TEXT, TaskProgress TEXT, Created DATETIME, ScheduledStartDate DATETIME, ScheduledFinishDate DATETIME, CompletedDate DATETIME, EstimatedDuration INTEGER, TaskChangesTracking TEXT, LastUpdated DATETIME)");
                cnn.Execute("CREATE TABLE IF NOT EXISTS MonthEndMasterTasks (Id INTEGER PRIMARY KEY AUTOINCREMENT, Sequence INTEGER, Area TEXT, Category TEXT, Name TEXT, Summary TEXT)");
                cnn.Execute("CREATE TABLE IF NOT EXISTS MonthEndTeam (Id INTEGER PRIMARY KEY AUTOINCREMENT, [Database] TEXT, SiteId TEXT, Name TEXT)");
            }
        }

        /// <summary>
        /// The tasks of one period, by Sequence. Loading sets every property and so marks the tasks
        /// dirty; they are returned clean.
        /// </summary>
        public static async Task<List<MonthEndTask>> GetMonthEndTasks(string database, string siteId, int year, int month)
        {
            using (var cnn = NewConnection())
            {
                var tasks = (await cnn.QueryAsync<MonthEndTask>($"SELECT Id, {TaskColumns} FROM MonthEndTasks WHERE [Database] = @database AND SiteId = @siteId AND Year = @year AND Month = @month ORDER BY Sequence",
                                                                 new { database, siteId, year, month })).ToList();
                tasks.ForEach(t => t.IsDirty = false);
                return tasks;
            }
        }

        /// <summary>
        /// Inserts the new tasks (Id 0) and updates the edited ones, in one transaction.
        /// </summary>
        public static void SaveMonthEndTasksChanges(List<MonthEndTask> tasks)
        {
            var columns = TaskColumns.Split(',').Select(c => c.Trim()).ToList();
            var values = string.Join(", ", columns.Select(c => "@" + c.Trim('[', ']')));
            var sets = string.Join(", ", columns.Select(c => c + " = @" + c.Trim('[', ']')));
            using (var cnn = NewConnection())
            {
                cnn.Open();
                using (var transaction = cnn.BeginTransaction())
                {
                    cnn.Execute($"INSERT INTO MonthEndTasks ({TaskColumns}) VALUES ({values})", tasks.Where(t => t.Id == 0), transaction);
                    cnn.Execute($"UPDATE MonthEndTasks SET {sets} WHERE Id = @Id", tasks.Where(t => t.Id != 0 && t.IsDirty), transaction);
                    transaction.Commit();
                }
            }
        }

        public static void DeleteMonthEndTasks(List<int> ids)
        {
            using (var cnn = NewConnection())
            {
                cnn.Execute("DELETE FROM MonthEndTasks WHERE Id IN @ids", new { ids });
            }
        }

        public static async Task<List<MonthEndMasterTask>> GetDefinitionFromMasterTasksAsync()
        {
            using (var cnn = NewConnection())
            {
                return (await cnn.QueryAsync<MonthEndMasterTask>("SELECT Id, Sequence, Area, Category, Name, Summary FROM MonthEndMasterTasks ORDER BY Sequence")).ToList();
            }
        }

        /// <summary>
        /// A new definition (Id 0) is inserted and takes the Id it gets; a known one is updated.
        /// </summary>
        public static void SaveMasterTask(MonthEndMasterTask masterTask)
        {
            using (var cnn = NewConnection())
            {
                if (masterTask.Id == 0)
                    masterTask.Id = cnn.ExecuteScalar<int>("INSERT INTO MonthEndMasterTasks (Sequence, Area, Category, Name, Summary) VALUES (@Sequence, @Area, @Category, @Name, @Summary); SELECT last_insert_rowid();", masterTask);
                else
                    cnn.Execute("UPDATE MonthEndMasterTasks SET Sequence = @Sequence, Area = @Area, Category = @Category, Name = @Name, Summary = @Summary WHERE Id = @Id", masterTask);
            }
        }

        public static Team GetTeam(string database, string siteId)
        {
            using (var cnn = NewConnection())
            {
                var team = new Team();
                team.AddRange(cnn.Query<TeamMember>("SELECT Id, [Database], SiteId, Name FROM MonthEndTeam WHERE [Database] = @database AND SiteId = @siteId", new { database, siteId }));
                return team;
            }
        }

        /// <summary>
        /// The team of the database and site becomes exactly the members given.
        /// </summary>
        public static void SaveTeam(string database, string siteId, Team team)
        {
            using (var cnn = NewConnection())
            {
                cnn.Open();
                using (var transaction = cnn.BeginTransaction())
                {
                    cnn.Execute("DELETE FROM MonthEndTeam WHERE [Database] = @database AND SiteId = @siteId", new { database, siteId }, transaction);
                    cnn.Execute("INSERT INTO MonthEndTeam ([Database], SiteId, Name) VALUES (@database, @siteId, @Name)", team.Select(m => new { database, siteId, m.Name }), transaction);
                    transaction.Commit();
                }
            }
        }

        /// <summary>
        /// One summary for each database, site and period that has tasks, ordered by database, site
        /// and period.
        /// </summary>
        public static List<MonthEndSummaryByPeriod> GetSummaryForDatabasesAndSites()
        {
            using (var cnn = NewConnection())
            {
                return cnn.Query<MonthEndTask>($"SELECT Id, {TaskColumns} FROM MonthEndTasks")
                          .GroupBy(t => new { t.Database, t.SiteId, t.Year, t.Month })
                          .Select(MonthEndSummaryByPeriod.FromTasks)
                          .OrderBy(s => s.Database).ThenBy(s => s.SiteId).ThenBy(s => s.Period)
                          .ToList();
            }
        }
    }
}
