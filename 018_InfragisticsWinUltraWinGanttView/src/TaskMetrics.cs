using Infragistics.Shared;
using System.Drawing;

namespace Infragistics.Win.UltraWinGanttView
{
    /// <summary>
    /// Centralized class for Task and child Task object metrics
    /// </summary>
    internal static class TaskMetrics
    {
        #region Constants

        /// <summary>
        /// The amount of vertical padding above and below the bar or above an indicator.
        /// </summary>
        public const int VerticalPadding = 4;

        /// <summary>
        /// The default height of the Gantt bar or task.
        /// </summary>
        public const int DefaultBarHeight = 9;

        /// <summary>
        /// Height of the bar that displays percent complete only (if there is one).
        /// </summary>
        public const int DefaultPercentCompleteBarHeight = 5;

        /// <summary>
        /// Default height of the Gantt bar or task of Summary type
        /// </summary>
        public const int DefaultBarHeightSummary = 6;

        /// <summary>
        /// Default size of the indicator.
        /// </summary>
        public static readonly Size DefaultIndicatorSize = new Size(11,11);

        #endregion // Constants
    }
}
