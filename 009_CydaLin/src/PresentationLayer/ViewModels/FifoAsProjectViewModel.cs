/*
 * Builds a fixed sample schedule and exposes it as a bindable project for a schedule control. The
 * constructor calls the static generator and then turns on display of the root task. The generator
 * names the project's root task and adds one auto-scheduled summary task under it, so the
 * hierarchy has three levels. It then adds nine child tasks to that summary task: auto-scheduled
 * ones with durations and date constraints, manual ones with free-text dates, and a milestone. No
 * links between tasks are created, and each call returns a new project.
 */
using BravoBex.FancyCharts.Common;
using Infragistics.Controls.Schedules;
using System;

namespace CydaLin.PresentationLayer.ViewModels
{
    public class FifoAsProjectViewModel : ObservableModel
    {
        private Infragistics.Controls.Schedules.Project fifoLayersProject;

        /// <summary>
        /// The setter raises the change notification on every assignment, even when the same
        /// project is assigned again.
        /// </summary>
        public Infragistics.Controls.Schedules.Project FifoLayersProject
        {
            get { return fifoLayersProject; }
            set 
            { 
                fifoLayersProject = value;
                OnPropertyChanged("FifoLayersProject");
            }
        }

        public FifoAsProjectViewModel()
        {
            FifoLayersProject = GenerateProjectData();
            // The settings are applied here and not in the static generator, so other callers of
            // GenerateProjectData get a project without this setting.
            FifoLayersProject.Settings = new ProjectSettings { IsRootTaskVisible = true };
        }

        public static Infragistics.Controls.Schedules.Project GenerateProjectData()
        {
            Infragistics.Controls.Schedules.Project fifoProject = new Infragistics.Controls.Schedules.Project();
            // The braced block below is an ordinary statement block, not an object initializer; it
            // sets the two properties on the task just created.
            ProjectTask summaryTask = new ProjectTask();
            {
                summaryTask.TaskName = "MainSummaryTask";
                summaryTask.IsManual = false;
            };
            // The new project already has a root task, and it is renamed rather than created. Only
            // the summary task hangs directly from it.
            fifoProject.RootTask.TaskName = "ProjectSummaryTask";
            fifoProject.RootTask.Tasks.Add(summaryTask);

            // Today is local midnight, and converting it shifts the clock. For example, at UTC+2
            // it becomes 22:00 UTC on the previous day, and every task built with it shares that
            // instant.
            DateTime TODAY = DateTime.Today.ToUniversalTime();
            // This is the only task given a plain TimeSpan Duration (8 hours) instead of a
            // ManualDuration in estimated days.
            summaryTask.Tasks.Add(
                new ProjectTask()
                {
                    TaskName = "PlanningTask",
                    IsManual = false,
                    Start = TODAY,

                    Duration = TimeSpan.FromHours(8),
                    Notes = "PlanningNote"
                });
            // The constraint date is derived like TODAY plus three days, so the two estimated days
            // starting today end before the finish-no-later-than limit.
            summaryTask.Tasks.Add(
                new ProjectTask()
                {
                    TaskName = "DocumentTask",
                    IsManual = false,
                    Start = TODAY,
                    ManualDuration =
                        ProjectDuration.FromFormatUnits(2, ProjectDurationFormat.EstimatedDays),
                    ConstraintDate = DateTime.Today.AddDays(3).ToUniversalTime(),
                    ConstraintType = ProjectTaskConstraintType.FinishNoLaterThan,
                    Notes = "DocumentingNote",
                });

            // Start is today, but a must-start-on constraint is set two days later (again local
            // midnight in UTC), and the task is marked estimated.
            summaryTask.Tasks.Add(
                new ProjectTask()
                {
                    TaskName = "CreateApplicationTask",
                    IsManual = false,
                    Start = TODAY,
                    ManualDuration =
                        ProjectDuration.FromFormatUnits(3, ProjectDurationFormat.EstimatedDays),
                    ConstraintType = ProjectTaskConstraintType.MustStartOn,
                    ConstraintDate = DateTime.Today.AddDays(2).ToUniversalTime(),
                    IsEstimated = true,
                    Notes = "DemoNotes"
                });
            summaryTask.Tasks.Add(
                new ProjectTask()
                {
                    TaskName = "CollectFeedbackTask",
                    IsManual = false,
                    Start = TODAY,
                    ManualDuration =
                        ProjectDuration.FromFormatUnits(1, ProjectDurationFormat.EstimatedDays),
                    IsEstimated = true,
                    Notes = "CollectFeedbackNote",
                });
            summaryTask.Tasks.Add(
                new ProjectTask()
                {
                    TaskName = "DesignTask",
                    IsManual = false,
                    Start = TODAY,
                    ManualDuration =
                        ProjectDuration.FromFormatUnits(5, ProjectDurationFormat.EstimatedDays),
                    Notes = "DesignNote"
                });
            // This manual task has no real dates: text values stand in for its start and finish,
            // and only its ten-day duration is numeric.
            summaryTask.Tasks.Add(
                new ProjectTask()
                {
                    TaskName = "DevelopmentTask",
                    IsManual = true,
                    ManualStart = new ManualDateTime("FreeText_StillInDiscussion"),
                    ManualDuration = ProjectDuration.FromFormatUnits(10, ProjectDurationFormat.EstimatedDays),
                    ManualFinish = new ManualDateTime("FreeText_NotDefinedYet"),
                    Notes = "DevelopmentNote"
                });
            // These two manual tasks start today, with fixed estimated durations of seven and four
            // days.
            summaryTask.Tasks.Add(
                new ProjectTask()
                {
                    TaskName = "TestingTask",
                    IsManual = true,
                    Start = TODAY,
                    ManualDuration = ProjectDuration.FromFormatUnits(7, ProjectDurationFormat.EstimatedDays),
                    Notes = "TestingNote",              
                });
            summaryTask.Tasks.Add(
                new ProjectTask()
                {
                    TaskName = "BugFixingTask",
                    IsManual = true,
                    Start = TODAY,
                    ManualDuration = ProjectDuration.FromFormatUnits(4, ProjectDurationFormat.EstimatedDays),
                    Notes = "FixingNote",
                });
            // The milestone gets no duration, only a start of today.
            summaryTask.Tasks.Add(
                new ProjectTask()
                {
                    TaskName = "ProjectComplete",
                    IsManual = false,
                    Start = TODAY,
                    IsMilestone = true,
                });
            // The caller receives the only reference to the newly built project.
            return fifoProject;
        }
    }    
}
