// Compile-only stand-in for the outside WPF project-schedule model (Infragistics.Controls.Schedules: Project,
// ProjectTask, durations and constraints): the members 009's FifoAsProjectViewModel sets.
using System;
using System.Collections.ObjectModel;

namespace Infragistics.Controls.Schedules
{
    public class Project
    {
        public ProjectTask RootTask { get; } = new ProjectTask();
        public ProjectSettings Settings { get; set; }
    }

    public class ProjectSettings
    {
        public bool IsRootTaskVisible { get; set; }
    }

    public class ProjectTask
    {
        public ObservableCollection<ProjectTask> Tasks { get; } = new ObservableCollection<ProjectTask>();
        public string TaskName { get; set; }
        public bool IsManual { get; set; }
        public bool IsEstimated { get; set; }
        public bool IsMilestone { get; set; }
        public DateTime Start { get; set; }
        public TimeSpan Duration { get; set; }
        public ProjectDuration ManualDuration { get; set; }
        public ManualDateTime ManualStart { get; set; }
        public ManualDateTime ManualFinish { get; set; }
        public DateTime? ConstraintDate { get; set; }
        public ProjectTaskConstraintType ConstraintType { get; set; }
        public string Notes { get; set; }
    }

    public enum ProjectTaskConstraintType { AsSoonAsPossible, AsLateAsPossible, MustStartOn, MustFinishOn, StartNoEarlierThan, StartNoLaterThan, FinishNoEarlierThan, FinishNoLaterThan }

    public enum ProjectDurationFormat { Days, EstimatedDays }

    public struct ProjectDuration
    {
        public static ProjectDuration FromFormatUnits(double units, ProjectDurationFormat format) => new ProjectDuration();
    }

    public class ManualDateTime
    {
        public ManualDateTime(string text) { Text = text; }
        public string Text { get; }
    }
}
