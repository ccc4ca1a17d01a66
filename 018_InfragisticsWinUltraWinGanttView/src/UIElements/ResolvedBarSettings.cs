using System.Linq;
using Infragistics.Shared.Serialization;
using Infragistics.Win.UltraWinSchedule;
using Infragistics.Win.UltraWinSchedule.TaskUI;
using Infragistics.Win.UltraWinGanttView.UIElements;
using System.Drawing;

namespace Infragistics.Win.UltraWinGanttView.UIElements
{
	/// <summary>
	/// An internal class used to cache the resolved bar settings of a task.
	/// </summary>
	internal class ResolvedBarSettings
	{
		private int? barHeight;
		private int? percentCompleteBarHeight;
		private bool? startIndicatorVisible;
		private bool? endIndicatorVisible;
		private bool? deadlineIndicatorVisible;
		private Size? indicatorSize;
		private PercentCompleteBarAlignment? percentCompleteBarAlignment; 

		internal ResolvedBarSettings()
		{
		}

		internal ResolvedBarSettings(Task task, UltraGanttView control)
		{
			// This lookup result is unused here; Initialize repeats it.
			ResolvedTaskSettings taskSettings = control.GetResolvedTaskSettings(task);

			this.Initialize(task, control);
		}

		internal void Initialize(Task task, UltraGanttView control)
		{
			ResolvedTaskSettings taskSettings = control.GetResolvedTaskSettings(task);

			// get the task settings values
			bool isSummary = task != null ? task.IsSummary : false;
            bool isMilestone = task != null ? task.MilestoneResolved : false;

			// Clearing first means every value below comes fresh from the task settings. The
			// HasValue checks therefore always pass after this reset.
			this.InitializeFrom(null);
			if (taskSettings != null)
			{
				// apply the task settings values
				if (!this.indicatorSize.HasValue)
					this.indicatorSize = taskSettings.IndicatorSize;

				// A hidden bar resolves to height 0, which makes BarVisible false.
				if (!this.barHeight.HasValue)
					this.barHeight = taskSettings.BarVisible ? taskSettings.BarHeight : 0;             

				if (!this.startIndicatorVisible.HasValue)
					this.startIndicatorVisible = taskSettings.StartIndicatorVisible;

				if (!this.endIndicatorVisible.HasValue)
					this.endIndicatorVisible = taskSettings.EndIndicatorVisible;

				if (!this.deadlineIndicatorVisible.HasValue)
					this.deadlineIndicatorVisible = taskSettings.DeadlineIndicatorVisible;

				// The percent complete bar gets height 0 when nothing is complete or the bar is
				// hidden. When taskSettings is non-null, task must not be null here, because
				// PercentComplete is read directly.
				if (!this.percentCompleteBarHeight.HasValue)
					this.percentCompleteBarHeight = task.PercentComplete > 0 && taskSettings.PercentCompleteBarVisible ? taskSettings.PercentCompleteBarHeight : 0; 
                
				if (!this.percentCompleteBarAlignment.HasValue)
					this.percentCompleteBarAlignment = taskSettings.PercentCompleteBarAlignment;
			}
		}


		/// <summary>
		/// Gets the height of the BarMainElement
		/// </summary>
		public int BarHeight
		{
			// This throws InvalidOperationException if Initialize or InitializeFrom has not
			// supplied a value. The same holds for every getter below except
			// PercentCompleteBarVisible.
			get { return this.barHeight.Value; }
		}

		/// <summary>
		/// Gets whether the bar has a height greater than 0
		/// </summary>
		public bool BarVisible
		{
			get { return this.BarHeight > 0; }
		}


		/// <summary>
		/// Gets the height of the BarPercentCompleteElement
		/// </summary>
		public int PercentCompleteBarHeight
		{
			get { return this.percentCompleteBarHeight.Value; }
		}

		/// <summary>
		/// Gets whether the percent complete bar has a height greater than 0
		/// </summary>
		public bool PercentCompleteBarVisible
		{
			// A lifted comparison is used here, so an unset height yields false instead of
			// throwing.
			get { return this.percentCompleteBarHeight > 0; }
		}


		public Size IndicatorSize
		{
			get { return this.indicatorSize.Value; }
		}

		/// <summary>
		/// Gets whether the bar start indicator is visible
		/// </summary>
		public bool StartIndicatorVisible
		{
			get { return this.startIndicatorVisible.Value; }
		}

		/// <summary>
		/// Gets whether the bar end indicator is visible
		/// </summary>
		public bool EndIndicatorVisible
		{
			get { return this.endIndicatorVisible.Value; }
		}

		/// <summary>
		/// Gets whether the bar deadline indicator is visible
		/// </summary>
		public bool DeadlineIndicatorVisible
		{
			get { return this.deadlineIndicatorVisible.Value; }
		}

		/// <summary>
		/// Determines how the BarPercentCompleteElement interacts with the BarMainElement.  Ignored if BarPercentCompleteElement.Height is zero.
		/// </summary>
		public PercentCompleteBarAlignment PercentCompleteBarAlignment
		{
			get { return this.percentCompleteBarAlignment.Value; }
		}

		// Initializes the cached values from another instance, or clears them when the source is null.
		internal void InitializeFrom(ResolvedBarSettings source)
		{
			// Copying the nullable fields keeps the source's unset state, so a value that was
			// unset in the source stays unset here.
			this.barHeight = (source != null ? source.barHeight : default(int?));
			this.percentCompleteBarHeight = (source != null ? source.percentCompleteBarHeight : default(int?));
			this.startIndicatorVisible = (source != null ? source.startIndicatorVisible : default(bool?));
			this.endIndicatorVisible = (source != null ? source.endIndicatorVisible : default(bool?));
			this.deadlineIndicatorVisible = (source != null ? source.deadlineIndicatorVisible : default(bool?));
			this.indicatorSize = (source != null ? source.indicatorSize : default(Size?));
            this.percentCompleteBarAlignment = source != null ? source.percentCompleteBarAlignment : default(PercentCompleteBarAlignment?);
		}
	}
}
