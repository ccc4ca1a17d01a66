using System;
using System.Collections.Generic;
using System.Linq;
using BMScommon.Models.MonthEnd;

namespace BrariTra.Models
{
    /// <summary>
    /// One row of the month-end summaries: the tasks of one database, site and period counted by
    /// progress, with the period's start, finish and length in days.
    /// </summary>
    public class MonthEndSummaryByPeriod
    {
        public string Database { get; set; }
        public string SiteId { get; set; }
        public int Year { get; set; }
        public int Month { get; set; }
        /// <summary>Year and month as one sortable number: March 2024 gives 202403.</summary>
        public int Period { get; set; }
        /// <summary>March 2024 gives "2024-03".</summary>
        public string PeriodStr { get; set; }
        public int TotalTasks { get; set; }
        public int TotalNotStartedTasks { get; set; }
        public int TotalInProgressTasks { get; set; }
        public int TotalWithIssuesTasks { get; set; }
        public int TotalCompletedTasks { get; set; }
        public DateTime? MonthEndStarted { get; set; }
        public DateTime MonthEndFinished { get; set; }
        public int MonthEndTotalDays { get; set; }

        /// <summary>
        /// Started is the earliest scheduled start among the tasks. Finished is the latest
        /// completion date, or today while any task has none. Total days runs from start to finish;
        /// a period whose tasks have no start date gets 999, the value the summaries grid marks.
        /// </summary>
        public static MonthEndSummaryByPeriod FromTasks(IEnumerable<MonthEndTask> periodTasks)
        {
            var tasks = periodTasks.ToList();
            var first = tasks[0];
            var summary = new MonthEndSummaryByPeriod
            {
                Database = first.Database,
                SiteId = first.SiteId,
                Year = first.Year,
                Month = first.Month,
                Period = first.Year * 100 + first.Month,
                PeriodStr = $"{first.Year}-{first.Month:00}",
                TotalTasks = tasks.Count,
                TotalNotStartedTasks = tasks.Count(t => t.TaskProgress == "Not Started"),
                TotalInProgressTasks = tasks.Count(t => t.TaskProgress == "In Progress"),
                TotalWithIssuesTasks = tasks.Count(t => t.TaskProgress == "With Issues"),
                TotalCompletedTasks = tasks.Count(t => t.TaskProgress == "Done"),
                MonthEndStarted = tasks.Min(t => t.ScheduledStartDate),
                MonthEndFinished = tasks.Any(t => t.CompletedDate == null) ? DateTime.Today : tasks.Max(t => t.CompletedDate).Value
            };
            summary.MonthEndTotalDays = summary.MonthEndStarted.HasValue ? (summary.MonthEndFinished.Date - summary.MonthEndStarted.Value.Date).Days : 999;
            return summary;
        }
    }
}
