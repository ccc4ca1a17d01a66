using System;
using System.Drawing;
using System.Globalization;
using Infragistics.Win.UltraWinSchedule;
using Infragistics.Win.UltraWinGanttView.UIElements;
using Infragistics.Win.UltraWinGrid;
using Infragistics.Win;
using Infragistics.Win.UltraWinSchedule.TaskUI;

namespace Infragistics.Win.UltraWinGanttView
{
	/// <summary>
	/// This class contains resolved properties of task settings objects such as the setting objects of a task; the setting
	/// objects of the gantt view that contains a task; and the setting objects of an OutlookGanttView that contains a task. For
	/// example, the Enabled state of a task as determined by examining the Enabled property of the TaskSettings objects of a 
	/// Task and resolving it with the TaskSettings object of the view
	/// </summary>
	public class ResolvedTaskSettings
	{
		#region Constructors

		/// <summary>
		/// The task and view are kept as given; every property resolves its value afresh on each
		/// read except the cached default date format and the cached Enabled/ReadOnly chain.
		/// </summary>
		internal ResolvedTaskSettings(UltraGanttView ganttView, Task task)
		{
			this.ganttView = ganttView;
			this.task = task;
		}

		#endregion // Constructors

		#region Properties

		#region AllowDelete

		/// <summary>
		/// Returns a value indicating whether a task should support being deleted by a user from the Task Grid or by an attempt 
		/// to through code. If the AllowDelete property of the TaskSettings object associated with the Task is not set to "Default", 
		/// its value is used. Otherwise, if the Task is disabled, AllowDelete returns false. Otherwise, the AllowDelete property of the 
		/// TaskSettings object associated with the UltraGanttView control is used. If neither setting is set, then AllowDelete returns true.
		/// </summary>
		public bool AllowDelete
		{
			get
			{
				// An explicit task AllowDelete wins even over a disabled task; only when it is
				// Default does the task's own Enabled False forbid deletion. Parent tasks' Enabled
				// states are not consulted here.
				if (Task_TaskSettings != null)
				{
					if (Task_TaskSettings.AllowDelete != DefaultableBoolean.Default)
						return this.GetBool(Task_TaskSettings.AllowDelete);
					else if (Task_TaskSettings.Enabled == DefaultableBoolean.False)
						return false;
				}

				if (GanttView_TaskSettings != null)
				{
					if (GanttView_TaskSettings.AllowDelete != DefaultableBoolean.Default)
						return this.GetBool(GanttView_TaskSettings.AllowDelete);
				}

				return true;
			}
		}

		#endregion // AllowDelete

		#region AllowDragDeadline

		/// <summary>
		/// Returns a bool value indicating whether a task can be rescheduled by moving its deadline indicator in the timeline. 
		/// Looks at the AllowedDragActions of the timeline settings and at the TaskSettings of both the Task and the UltraGanttView.
		/// If the AllowedDragActions of the Task's timeline settings is not set to "Default", it determines the result through its "TaskEditDeadline" flag.
		/// Else, if the TaskSettings.AllowEditDeadline property of the Task is NOT set to "Default", its value is used.
		/// If the resolved "Enabled" state of the Task is False or its resolved "ReadOnly" state is True, then the Task CAN NOT be rescheduled this way.
		/// Else, the AllowedDragActions of the UltraGanttView's timeline settings and then the TaskSettings.AllowEditDeadline property of the 
		/// UltraGanttView are consulted in the same manner, followed by the "Enabled" and "ReadOnly" settings of the UltraGanttView.
		/// </summary>
		public bool AllowDragDeadline
		{
			get
			{
				BarDragActions barDragActions;

				// Resolution order: task timeline drag flags, task AllowEditDeadline, the task
				// chain's Enabled/ReadOnly, view timeline drag flags, view AllowEditDeadline, then
				// the view's Enabled/ReadOnly; with nothing set the drag is allowed.
				if (Task_TimelineSettings != null)
				{
					barDragActions = Task_TimelineSettings.AllowedDragActions;
					// Any non-Default flag set decides the answer from its TaskEditDeadline bit
					// alone, so setting only other flags here turns deadline dragging off for this
					// task.
					if (barDragActions != BarDragActions.Default)
						return (barDragActions & BarDragActions.TaskEditDeadline) != 0;
				}

				if (Task_TaskSettings != null)
				{
					DefaultableBoolean allowResizeEdits = Task_TaskSettings.AllowEditDeadline;
					if (allowResizeEdits != DefaultableBoolean.Default)
						return GetBool(allowResizeEdits);
				}

				DefaultableBoolean enabled = DefaultableBoolean.Default;
				DefaultableBoolean readOnly = DefaultableBoolean.Default;

				this.GetEnabledState(ref enabled, ref readOnly, false);

				// A disabled or read-only state inherited from the task or any parent blocks the
				// drag before the view's settings are looked at, but an explicit task-level drag
				// action or AllowEditDeadline above still takes precedence over it.
				if (enabled == DefaultableBoolean.False || readOnly == DefaultableBoolean.True)
					return false;

				if (GanttView_TimelineSettings != null)
				{
					barDragActions = GanttView_TimelineSettings.AllowedDragActions;
					if (barDragActions != BarDragActions.Default)
						return (barDragActions & BarDragActions.TaskEditDeadline) != 0;
				}

				if (GanttView_TaskSettings != null)
				{
					DefaultableBoolean allowEditDeadline = GanttView_TaskSettings.AllowEditDeadline;
					if (allowEditDeadline != DefaultableBoolean.Default)
						return this.GetBool(allowEditDeadline);

					// Reached only when the view's AllowEditDeadline is Default. Since the
					// task-chain check above already returned false for Enabled False or ReadOnly
					// True, any explicit value from the chain here means the chain allows the
					// drag, and it overrides the view's own Enabled/ReadOnly.
					if (enabled == DefaultableBoolean.True || readOnly == DefaultableBoolean.False)
						return true;

					// Only when the task chain set neither state do the view's Enabled and
					// ReadOnly decide.
					enabled = GanttView_TaskSettings.Enabled;
					readOnly = GanttView_TaskSettings.ReadOnly;

					if (enabled == DefaultableBoolean.False || readOnly == DefaultableBoolean.True)
						return false;
				}

				return true;
			}
		}

		#endregion // AllowDragDeadline

		#region AllowDragStartDateTime

		/// <summary>
		/// Returns a bool value indicating whether a task can be rescheduled by moving its start in the timeline. 
		/// If the task is a summary, this method returns False.
		/// Looks at the AllowedDragActions of the timeline settings and at the TaskSettings of both the Task and the UltraGanttView.
		/// If the AllowedDragActions of the Task's timeline settings is not set to "Default", it determines the result through its "TaskEditStart" flag.
		/// Else, if the TaskSettings.AllowEditStartDateTime property of the Task is NOT set to "Default", its value is used.
		/// If the resolved "Enabled" state of the Task is False or its resolved "ReadOnly" state is True, then the Task CAN NOT be rescheduled this way.
		/// Else, the AllowedDragActions of the UltraGanttView's timeline settings and then the TaskSettings.AllowEditStartDateTime property of the 
		/// UltraGanttView are consulted in the same manner, followed by the "Enabled" and "ReadOnly" settings of the UltraGanttView.
		/// </summary>
		public bool AllowDragStartDateTime
		{
			get
			{
				// Summary tasks can never have their start dragged, whatever any setting says.
				if (task.IsSummary)
					return false;

				BarDragActions barDragActions;

				if (Task_TimelineSettings != null)
				{
					barDragActions = Task_TimelineSettings.AllowedDragActions;
					if (barDragActions != BarDragActions.Default)
						return (barDragActions & BarDragActions.TaskEditStart) != 0;
				}

				if (Task_TaskSettings != null)
				{
					DefaultableBoolean allowResizeEdits = Task_TaskSettings.AllowEditStartDateTime;
					if (allowResizeEdits != DefaultableBoolean.Default)
						return GetBool(allowResizeEdits);
				}

				DefaultableBoolean enabled = DefaultableBoolean.Default;
				DefaultableBoolean readOnly = DefaultableBoolean.Default;

				this.GetEnabledState(ref enabled, ref readOnly, false);

				if (enabled == DefaultableBoolean.False || readOnly == DefaultableBoolean.True)
					return false;

				if (GanttView_TimelineSettings != null)
				{
					barDragActions = GanttView_TimelineSettings.AllowedDragActions;
					if (barDragActions != BarDragActions.Default)
						return (barDragActions & BarDragActions.TaskEditStart) != 0;
				}

				if (GanttView_TaskSettings != null)
				{
					DefaultableBoolean allowEditStartDateTime = GanttView_TaskSettings.AllowEditStartDateTime;
					if (allowEditStartDateTime != DefaultableBoolean.Default)
						return this.GetBool(allowEditStartDateTime);

					// Same precedence as AllowDragDeadline: an explicit Enabled True or ReadOnly
					// False from the task chain allows the drag before the view's own states are
					// consulted.
					if (enabled == DefaultableBoolean.True || readOnly == DefaultableBoolean.False)
						return true;

					enabled = GanttView_TaskSettings.Enabled;
					readOnly = GanttView_TaskSettings.ReadOnly;

					if (enabled == DefaultableBoolean.False || readOnly == DefaultableBoolean.True)
						return false;
				}

				return true;
			}
		}

		#endregion // AllowDragStartDateTime

		#region AllowDragEndDateTime

		/// <summary>
		/// Returns a bool value indicating whether a task can be rescheduled by moving its end in the timeline. 
		/// If the task is a summary, this method returns False.
		/// Looks at the AllowedDragActions of the timeline settings and at the TaskSettings of both the Task and the UltraGanttView.
		/// If the AllowedDragActions of the Task's timeline settings is not set to "Default", it determines the result through its "TaskEditDuration" flag.
		/// Else, if the TaskSettings.AllowEditDuration property of the Task is NOT set to "Default", its value is used.
		/// If the resolved "Enabled" state of the Task is False or its resolved "ReadOnly" state is True, then the Task CAN NOT be rescheduled this way.
		/// Else, the AllowedDragActions of the UltraGanttView's timeline settings and then the TaskSettings.AllowEditDuration property of the 
		/// UltraGanttView are consulted in the same manner, followed by the "Enabled" and "ReadOnly" settings of the UltraGanttView.
		/// </summary>
		public bool AllowDragEndDateTime
		{
			get
			{
				// Summary tasks can never have their end dragged; the TaskEditDuration flag and
				// AllowEditDuration govern end dragging.
				if (task.IsSummary)
					return false;
				
				BarDragActions barDragActions;

				if (Task_TimelineSettings != null)
				{
					barDragActions = Task_TimelineSettings.AllowedDragActions;
					if (barDragActions != BarDragActions.Default)
						return (barDragActions & BarDragActions.TaskEditDuration) != 0;
				}

				if (Task_TaskSettings != null)
				{
					DefaultableBoolean allowResizeEdits = Task_TaskSettings.AllowEditDuration;
					if (allowResizeEdits != DefaultableBoolean.Default)
						return GetBool(allowResizeEdits);
				}

				DefaultableBoolean enabled = DefaultableBoolean.Default;
				DefaultableBoolean readOnly = DefaultableBoolean.Default;

				this.GetEnabledState(ref enabled, ref readOnly, false);

				if (enabled == DefaultableBoolean.False || readOnly == DefaultableBoolean.True)
					return false;

				if (GanttView_TimelineSettings != null)
				{
					barDragActions = GanttView_TimelineSettings.AllowedDragActions;
					if (barDragActions != BarDragActions.Default)
						return (barDragActions & BarDragActions.TaskEditDuration) != 0;
				}

				if (GanttView_TaskSettings != null)
				{
					DefaultableBoolean allowEditDuration = GanttView_TaskSettings.AllowEditDuration;
					if (allowEditDuration != DefaultableBoolean.Default)
						return this.GetBool(allowEditDuration);

					if (enabled == DefaultableBoolean.True || readOnly == DefaultableBoolean.False)
						return true;

					enabled = GanttView_TaskSettings.Enabled;
					readOnly = GanttView_TaskSettings.ReadOnly;

					if (enabled == DefaultableBoolean.False || readOnly == DefaultableBoolean.True)
						return false;
				}

				return true;
			}
		}

		#endregion // AllowDragEndDateTime

		#region AllowDragPercentComplete

		/// <summary>
		/// Returns a bool value indicating whether the percentage complete of a task can be modified by dragging the end point
		/// of the percent complete bar. If the task is a summary, this method returns False.
		/// Looks at the AllowedDragActions of the timeline settings and at the TaskSettings of both the Task and the UltraGanttView.
		/// If the AllowedDragActions of the Task's timeline settings is not set to "Default", it determines the result through its "TaskEditPercentComplete" flag.
		/// Else, if the TaskSettings.AllowEditPercentComplete property of the Task is NOT set to "Default", its value is used.
		/// If the resolved "Enabled" state of the Task is False or its resolved "ReadOnly" state is True, then the percentage complete CAN NOT be modified this way.
		/// Else, the AllowedDragActions of the UltraGanttView's timeline settings and then the TaskSettings.AllowEditPercentComplete property of the 
		/// UltraGanttView are consulted in the same manner, followed by the "Enabled" and "ReadOnly" settings of the UltraGanttView.
		/// </summary>
		public bool AllowDragPercentComplete
		{
			get
			{
				// Summary tasks never allow percent-complete dragging.
				if (task.IsSummary)
					return false;

				BarDragActions barDragActions;

				if (Task_TimelineSettings != null)
				{
					barDragActions = Task_TimelineSettings.AllowedDragActions;
					if (barDragActions != BarDragActions.Default)
						return (barDragActions & BarDragActions.TaskEditPercentComplete) != 0;
				}

				if (Task_TaskSettings != null)
				{
					DefaultableBoolean allowResizeEdits = Task_TaskSettings.AllowEditPercentComplete;
					if (allowResizeEdits != DefaultableBoolean.Default)
						return GetBool(allowResizeEdits);
				}

				DefaultableBoolean enabled = DefaultableBoolean.Default;
				DefaultableBoolean readOnly = DefaultableBoolean.Default;

				this.GetEnabledState(ref enabled, ref readOnly, false);

				if (enabled == DefaultableBoolean.False || readOnly == DefaultableBoolean.True)
					return false;

				if (GanttView_TimelineSettings != null)
				{
					barDragActions = GanttView_TimelineSettings.AllowedDragActions;
					if (barDragActions != BarDragActions.Default)
						return (barDragActions & BarDragActions.TaskEditPercentComplete) != 0;
				}

				if (GanttView_TaskSettings != null)
				{
					DefaultableBoolean allowEditPercentComplete = GanttView_TaskSettings.AllowEditPercentComplete;
					if (allowEditPercentComplete != DefaultableBoolean.Default)
						return this.GetBool(allowEditPercentComplete);

					if (enabled == DefaultableBoolean.True || readOnly == DefaultableBoolean.False)
						return true;

					enabled = GanttView_TaskSettings.Enabled;
					readOnly = GanttView_TaskSettings.ReadOnly;

					if (enabled == DefaultableBoolean.False || readOnly == DefaultableBoolean.True)
						return false;
				}

				return true;
			}
		}

		#endregion // AllowDragPercentComplete

		#region BarHeight

		/// <summary>
		/// Gets the height of the task bar for the associated Task in pixels
		/// </summary>
		public int BarHeight
		{
			get
			{
				bool isSummary = task.IsSummary;
				bool isMilestone = task.MilestoneResolved;

				// The cast yields null for milestone settings, which are not BarSettings, so
				// milestones skip both levels and get the fallback height.
				Infragistics.Win.UltraWinSchedule.TaskUI.BarSettings barSettings = 
					GetBarSettings(task, null, isSummary, isMilestone) as Infragistics.Win.UltraWinSchedule.TaskUI.BarSettings;

				if (barSettings != null && barSettings.ShouldSerializeBarHeight())
					return ganttView.AdjustForTouchMode(barSettings.BarHeight);

				barSettings =
					GetBarSettings(null, ganttView, isSummary, isMilestone) as Infragistics.Win.UltraWinSchedule.TaskUI.BarSettings;

				if (barSettings != null && barSettings.ShouldSerializeBarHeight())
					return ganttView.AdjustForTouchMode(barSettings.BarHeight);

				// Fallback heights before touch-mode scaling: 6 pixels for summaries, 9 for
				// others.
				return ganttView.AdjustForTouchMode(isSummary ? 6 : 9);
			}
		}

		#endregion // BarHeight

		#region BarTextInside

		/// <summary>
		/// Gets the value that identifies the field to show inside a task bar
		/// </summary>
		public Infragistics.Win.UltraWinSchedule.TaskUI.BarTextField BarTextInside
		{
			get
			{
				bool isSummary = task.IsSummary;
				bool isMilestone = task.MilestoneResolved;

				Infragistics.Win.UltraWinSchedule.TaskUI.BarSettings barSettings =
					GetBarSettings(task, null, isSummary, isMilestone) as Infragistics.Win.UltraWinSchedule.TaskUI.BarSettings;

				if (barSettings != null && barSettings.ShouldSerializeBarTextInside())
					return barSettings.BarTextInside;

				barSettings =
					GetBarSettings(null, ganttView, isSummary, isMilestone) as Infragistics.Win.UltraWinSchedule.TaskUI.BarSettings;

				if (barSettings != null && barSettings.ShouldSerializeBarTextInside())
					return barSettings.BarTextInside;

				return BarTextField.None;
			}
		}

		#endregion // BarTextInside

		#region BarTextLeft

		/// <summary>
		/// Gets a value indicating what field and displayed outside the task bar near the left side
		/// </summary>
		public Infragistics.Win.UltraWinSchedule.TaskUI.BarTextField BarTextLeft
		{
			get
			{
				bool isSummary = task.IsSummary;
				bool isMilestone = task.MilestoneResolved;

				Infragistics.Win.UltraWinSchedule.TaskUI.BarSettingsMilestone barSettingsMilestone =
					GetBarSettings(task, null, isSummary, isMilestone);

				if (barSettingsMilestone != null && barSettingsMilestone.ShouldSerializeBarTextLeft())
					return barSettingsMilestone.BarTextLeft;

				barSettingsMilestone =
					GetBarSettings(null, ganttView, isSummary, isMilestone);

				if (barSettingsMilestone != null && barSettingsMilestone.ShouldSerializeBarTextLeft())
					return barSettingsMilestone.BarTextLeft;

				return BarTextField.None;
			}
		}

		#endregion // BarTextLeft

		#region BarTextRight

		/// <summary>
		/// Returns a value indicating what field and displayed outside the task bar near the right side
		/// </summary>
		public Infragistics.Win.UltraWinSchedule.TaskUI.BarTextField BarTextRight
		{
			get
			{
				bool isSummary = task.IsSummary;
				bool isMilestone = task.MilestoneResolved;

				Infragistics.Win.UltraWinSchedule.TaskUI.BarSettingsMilestone barSettingsMilestone =
					GetBarSettings(task, null, isSummary, isMilestone);

				if (barSettingsMilestone != null && barSettingsMilestone.ShouldSerializeBarTextRight())
					return barSettingsMilestone.BarTextRight;

				barSettingsMilestone =
					GetBarSettings(null, ganttView, isSummary, isMilestone);

				if (barSettingsMilestone != null && barSettingsMilestone.ShouldSerializeBarTextRight())
					return barSettingsMilestone.BarTextRight;

				// Milestones default to showing their end date on the right; other tasks show
				// resources only if they have any.
				if (isMilestone)
					return BarTextField.EndDateTime;

				return task.ShouldSerializeResources() ? BarTextField.Resources : BarTextField.None;
			}
		}

		#endregion // BarTextRight

		#region BarTextDateTimeFormat

		/// <summary>
		/// Returns a value indicating the format string used by the BarTextLeft, BarTextRight and BarTextInside properties when 
		/// they are set to a BarTextField value that is date time oriented
		/// </summary>
		public string BarTextDateTimeFormat
		{
			get
			{
				bool isSummary = task.IsSummary;
				bool isMilestone = task.MilestoneResolved;

				Infragistics.Win.UltraWinSchedule.TaskUI.BarSettingsMilestone barSettingsMilestone =
					GetBarSettings(task, null, isSummary, isMilestone);

				if (barSettingsMilestone != null && barSettingsMilestone.ShouldSerializeBarTextDateTimeFormat())
					return barSettingsMilestone.BarTextDateTimeFormat;

				barSettingsMilestone =
					GetBarSettings(null, ganttView, isSummary, isMilestone);

				if (barSettingsMilestone != null && barSettingsMilestone.ShouldSerializeBarTextDateTimeFormat())
					return barSettingsMilestone.BarTextDateTimeFormat;

				// The culture-based default is computed once per instance and reused, so a later
				// change of the current culture is not reflected.
				if (null == this.cachedDefaultBarTextDateTimeFormat)
				{
					string format = CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern;
					string yearMonthPattern = CultureInfo.CurrentCulture.DateTimeFormat.YearMonthPattern;

					// Drop the trailing year part unless the culture puts the year first.
					if (!yearMonthPattern.StartsWith("y", StringComparison.InvariantCultureIgnoreCase))
					{
						// For example a short date pattern "M/d/yyyy" becomes "M/d" when the
						// year-month pattern does not start with y; the longer "/yyyy" must be
						// removed before "/yy", or "yy" would be left behind.
						format = format.Replace(@"/yyyy", string.Empty);
						format = format.Replace(@"/yy", string.Empty);
					}

					cachedDefaultBarTextDateTimeFormat = format;
				}
				return cachedDefaultBarTextDateTimeFormat;
			}
		}

		internal string GetBarTextFieldText(TaskBarTextUIElement.BarTextFieldAlignment alignment)
		{
			// Figure out what's the text fields to show.
			BarTextField barTextFieldToShow = BarTextField.None;

			// Read formatting.
			string dateTimeFormat = this.BarTextDateTimeFormat;

			switch (alignment)
			{
				case TaskBarTextUIElement.BarTextFieldAlignment.Right:
					barTextFieldToShow = this.BarTextRight;
					if (barTextFieldToShow != BarTextField.None)
						return task.GetBarTextFieldText(barTextFieldToShow, dateTimeFormat);
					break;

				case TaskBarTextUIElement.BarTextFieldAlignment.Left:
					barTextFieldToShow = this.BarTextLeft;
					if (barTextFieldToShow != BarTextField.None)
						return task.GetBarTextFieldText(barTextFieldToShow, dateTimeFormat);
					break;

				case TaskBarTextUIElement.BarTextFieldAlignment.Inside:
					barTextFieldToShow = this.BarTextInside;
					if (barTextFieldToShow != BarTextField.None)
						return task.GetBarTextFieldText(barTextFieldToShow, dateTimeFormat);
					break;
			}
			return string.Empty;
		}

		#endregion // BarTextDateTimeFormat

		#region BarVisible

		/// <summary>
		/// Returns a bool value indicating whether the bar for a task will be shown
		/// </summary>
		public bool BarVisible
		{
			get
			{
				bool isSummary = task.IsSummary;
				bool isMilestone = task.MilestoneResolved;

				// A non-summary milestone never shows a bar; a summary that is also a milestone
				// still can.
				if (!isSummary && isMilestone)
					return false;

				Infragistics.Win.UltraWinSchedule.TaskUI.BarSettings barSettings =
					GetBarSettings(task, null, isSummary, isMilestone) as Infragistics.Win.UltraWinSchedule.TaskUI.BarSettings;

				if (barSettings != null && barSettings.ShouldSerializeBarVisible())
					return barSettings.BarVisible == DefaultableBoolean.True;

				barSettings = GetBarSettings(null, ganttView, isSummary, isMilestone) as Infragistics.Win.UltraWinSchedule.TaskUI.BarSettings;

				if (barSettings != null && barSettings.ShouldSerializeBarVisible())
					return barSettings.BarVisible == DefaultableBoolean.True;

				return true;
			}
		}

		#endregion // BarVisible

		#region DeadlineIndicatorVisible

		/// <summary>
		/// Determines if an indicator is visible for the deadline on the timeline
		/// </summary>
		public bool DeadlineIndicatorVisible
		{
			get
			{
				// No indicator unless the task has a deadline value of its own.
				if (!task.ShouldSerializeDeadline())
					return false;

				bool isSummary = task.IsSummary;
				bool isMilestone = task.MilestoneResolved;

				Infragistics.Win.UltraWinSchedule.TaskUI.BarSettingsMilestone barSettingsMilestone =
					GetBarSettings(task, null, isSummary, isMilestone);

				if (barSettingsMilestone != null && barSettingsMilestone.ShouldSerializeDeadlineIndicatorVisible())
					return barSettingsMilestone.DeadlineIndicatorVisible == DefaultableBoolean.True;

				barSettingsMilestone =
					GetBarSettings(null, ganttView, isSummary, isMilestone);

				if (barSettingsMilestone != null && barSettingsMilestone.ShouldSerializeDeadlineIndicatorVisible())
					return barSettingsMilestone.DeadlineIndicatorVisible == DefaultableBoolean.True;

				return true;
			}
		}

		#endregion // DeadlineIndicatorVisible

		#region Enabled

		/// <summary>
		/// Returns a bool value indicating whether the user will be to select a new task. 
		/// If the "Enabled" property of the TaskSettings object of the task object is not "Default" then its value used;
		/// Else, the closest "Enabled" setting of the parent tasks is used; where the closest setting is defined as the setting
		/// of the parent task that is not "Default" and is closest to the task. For this to work, the parent task must have set
		/// its TaskSettings "Enabled" property to a non-default value. If the task and all the parent tasks do not specify
		/// "Enabled" setting in their TaskSettings object then the "Enabled" setting of the owning UltraGanttView control is used.
		/// If that setting is set to "Default" then Enabled will return true. 
		/// This property only looks at the "Enabled" state and not the "ReadOnly" state, both states will be considered by the AllowXXXXX methods.
		/// </summary>
		public bool Enabled
		{
			get
			{
				// The task's own explicit Enabled wins; otherwise the nearest ancestor's, then the
				// view's, then true.
				DefaultableBoolean enabled = 
					Task_TaskSettings != null 
					? this.Task_TaskSettings.Enabled
					: DefaultableBoolean.Default;

				if (enabled != DefaultableBoolean.Default)
					return enabled == DefaultableBoolean.True;

				// The chain walk starts at the task itself, so it also sees the task's own Default
				// value before moving to parents.
				this.GetEnabledState(ref enabled);

				if (enabled != DefaultableBoolean.Default)
					return enabled == DefaultableBoolean.True;

				if (this.GanttView_TaskSettings != null)
					enabled = this.GanttView_TaskSettings.Enabled;

				if (enabled == DefaultableBoolean.Default)
					return true;

				return enabled == DefaultableBoolean.True;
			}
		}

		#endregion // Enabled

		#region EndIndicatorVisible

		/// <summary>
		/// Determines if an indicator is visible for the end position of the bar.
		/// </summary>
		public bool EndIndicatorVisible
		{
			get
			{
				bool isSummary = task.IsSummary;
				bool isMilestone = task.MilestoneResolved;

				Infragistics.Win.UltraWinSchedule.TaskUI.BarSettingsMilestone barSettingsMilestone =
					GetBarSettings(task, null, isSummary, isMilestone);

				if (barSettingsMilestone != null && barSettingsMilestone.ShouldSerializeEndIndicatorVisible())
					return barSettingsMilestone.EndIndicatorVisible == DefaultableBoolean.True;

				barSettingsMilestone =
					GetBarSettings(null, ganttView, isSummary, isMilestone);

				if (barSettingsMilestone != null && barSettingsMilestone.ShouldSerializeEndIndicatorVisible())
					return barSettingsMilestone.EndIndicatorVisible == DefaultableBoolean.True;

				// Without a setting, end indicators show only for summaries and milestones.
				return isSummary || isMilestone;
			}
		}

		#endregion // EndIndicatorVisible

		#region IndicatorSize

		/// <summary>
		/// Returns a value indicating the size of indicators that appear at the start, end or deadline point of a task.
		/// </summary>
		public Size IndicatorSize
		{
			get
			{
				bool isSummary = task.IsSummary;
				bool isMilestone = task.MilestoneResolved;

				Infragistics.Win.UltraWinSchedule.TaskUI.BarSettingsMilestone barSettingsMilestone =
					GetBarSettings(task, null, isSummary, isMilestone);

				if (barSettingsMilestone != null && barSettingsMilestone.ShouldSerializeIndicatorSize())
					return ganttView.AdjustForTouchMode(barSettingsMilestone.IndicatorSize);

				barSettingsMilestone =
					GetBarSettings(null, ganttView, isSummary, isMilestone);

				if (barSettingsMilestone != null && barSettingsMilestone.ShouldSerializeIndicatorSize())
					return ganttView.AdjustForTouchMode(barSettingsMilestone.IndicatorSize);

				return ganttView.AdjustForTouchMode(TaskMetrics.DefaultIndicatorSize);
			}
		}

		#endregion // IndicatorSize

		#region PercentCompleteBarHeight

		/// <summary>
		/// Specifies the height, in pixels, for the percent complete bar representation of a task.
		/// </summary>
		public int PercentCompleteBarHeight
		{
			get
			{
				float percentComplete = task.PercentComplete;

				// A task with no progress gets a zero-height percent bar regardless of any
				// setting.
				if (percentComplete == 0.0)
					return 0;

				bool isSummary = task.IsSummary;
				bool isMilestone = task.MilestoneResolved;

				Infragistics.Win.UltraWinSchedule.TaskUI.BarSettings barSettings =
					GetBarSettings(task, null, isSummary, isMilestone) as Infragistics.Win.UltraWinSchedule.TaskUI.BarSettings;

				if (barSettings != null && barSettings.ShouldSerializePercentCompleteBarHeight())
					return barSettings.PercentCompleteBarHeight;

				barSettings =
					GetBarSettings(null, ganttView, isSummary, isMilestone) as Infragistics.Win.UltraWinSchedule.TaskUI.BarSettings;

				if (barSettings != null && barSettings.ShouldSerializePercentCompleteBarHeight())
					return barSettings.PercentCompleteBarHeight;

				// Fallback is eight pixels less than the resolved bar height, but never below 5;
				// for example a bar height of 9 gives 5 and 20 gives 12.
				return Math.Max(BarHeight - 8, 5);
			}
		}

		#endregion // PercentCompleteBarHeight

		#region PercentCompleteBarAlignment

		/// <summary>
		/// Returns a value indicating the placement of the percent complete bar relative to the task bar.
		/// </summary>
		public Infragistics.Win.UltraWinSchedule.TaskUI.PercentCompleteBarAlignment PercentCompleteBarAlignment
		{
			get
			{
				bool isSummary = task.IsSummary;
				bool isMilestone = task.MilestoneResolved;

				Infragistics.Win.UltraWinSchedule.TaskUI.BarSettings barSettings =
					GetBarSettings(task, null, isSummary, isMilestone) as Infragistics.Win.UltraWinSchedule.TaskUI.BarSettings;

				if (barSettings != null && barSettings.ShouldSerializePercentCompleteBarAlignment())
					return barSettings.PercentCompleteBarAlignment;

				barSettings =
					GetBarSettings(null, ganttView, isSummary, isMilestone) as Infragistics.Win.UltraWinSchedule.TaskUI.BarSettings;

				if (barSettings != null && barSettings.ShouldSerializePercentCompleteBarAlignment())
					return barSettings.PercentCompleteBarAlignment;

				return task.IsSummary ? PercentCompleteBarAlignment.BelowTaskBar : PercentCompleteBarAlignment.TopOfTaskBar;
			}
		}

		#endregion // PercentCompleteBarAlignment

		#region PercentCompleteBarVisible

		/// <summary>
		/// Returns a bool value indicating whether or not the percentage complete bar is visible.
		/// </summary>
		public bool PercentCompleteBarVisible
		{
			get
			{
				bool isSummary = task.IsSummary;
				bool isMilestone = task.MilestoneResolved;
				if (isMilestone)
					return false;

				Infragistics.Win.UltraWinSchedule.TaskUI.BarSettings barSettings =
					GetBarSettings(task, null, isSummary, isMilestone) as Infragistics.Win.UltraWinSchedule.TaskUI.BarSettings;

				if (barSettings != null && barSettings.ShouldSerializePercentCompleteBarVisible())
					return barSettings.PercentCompleteBarVisible == DefaultableBoolean.True;

				barSettings =
					GetBarSettings(null, ganttView, isSummary, isMilestone) as Infragistics.Win.UltraWinSchedule.TaskUI.BarSettings;

				if (barSettings != null && barSettings.ShouldSerializePercentCompleteBarVisible())
					return barSettings.PercentCompleteBarVisible == DefaultableBoolean.True;

				// Without an explicit setting, the percent bar follows the task bar's visibility
				// and is shown only for non-summary tasks.
				if (!BarVisible)
					return false;

				return !isSummary;
			}
		}

		#endregion // PercentCompleteBarVisible

		#region StartIndicatorVisible

		/// <summary>
		/// Returns a bool value indicating whether or not the start indicator is visible on the bar
		/// </summary>
		public bool StartIndicatorVisible
		{
			get
			{
				bool isSummary = task.IsSummary;
				bool isMilestone = task.MilestoneResolved;

				Infragistics.Win.UltraWinSchedule.TaskUI.BarSettings barSettings =
					GetBarSettings(task, null, isSummary, isMilestone) as Infragistics.Win.UltraWinSchedule.TaskUI.BarSettings;

				if (barSettings != null && barSettings.ShouldSerializeStartIndicatorVisible())
					return barSettings.StartIndicatorVisible == DefaultableBoolean.True;

				barSettings =
					GetBarSettings(null, ganttView, isSummary, isMilestone) as Infragistics.Win.UltraWinSchedule.TaskUI.BarSettings;

				if (barSettings != null && barSettings.ShouldSerializeStartIndicatorVisible())
					return barSettings.StartIndicatorVisible == DefaultableBoolean.True;

				// Without a setting, only summaries show a start indicator; milestone settings are
				// not BarSettings, so milestones always fall through to this.
				return isSummary;
			}
		}

		#endregion // StartIndicatorVisible

		#region ReadOnly

		/// <summary>
		/// Returns a bool value indicating whether the task will be read only. Since the associated control does not allow editing 
		/// of this value there is no need for the AllowEdit property of elements and columns
		/// associated with this value to be consulted. 
		/// This property only looks at the "Read only" state and not the "Enabled" state, both states will be considered by the AllowXXXXX methods
		/// </summary>
		public bool ReadOnly
		{
			get
			{
				// Only the task's own ReadOnly and the view's are consulted, not parent tasks;
				// when neither is set the task is not read-only.
				if (Task_TaskSettings != null)
				{
					DefaultableBoolean readOnly = Task_TaskSettings.ReadOnly;
					if (readOnly != DefaultableBoolean.Default)
						return GetBool(readOnly);
				}

				if (GanttView_TaskSettings != null)
				{
					DefaultableBoolean readOnly = GanttView_TaskSettings.ReadOnly;
					if (readOnly != DefaultableBoolean.Default)
						return GetBool(readOnly);
				}

				// not read only by default
				return false;
			}
		}

		#endregion // ReadOnly

		#endregion // Properties

		#region Methods

		#region Private/Internal

		private Infragistics.Win.UltraWinSchedule.TaskSettings Task_TaskSettings
		{
			get
			{
				// Each of these accessors yields null when the object holds no non-default values,
				// so every caller treats "not set" and "all defaults" alike.
				return task.ShouldSerializeTaskSettings() ? task.TaskSettings : null;
			}
		}

		private TimelineSettings Task_TimelineSettings
		{
			get
			{
				return task.ShouldSerializeTimelineSettings() ? task.TimelineSettings : null;
			}
		}

		private TaskGridSettings Task_GridSettings
		{
			get
			{
				return task.ShouldSerializeGridSettings() ? task.GridSettings : null;
			}
		}

		private Timeline GanttView_TimelineSettings
		{
			get
			{
				return ganttView.ShouldSerializeTimelineSettings() ? ganttView.TimelineSettings : null;
			}
		}

		private Infragistics.Win.UltraWinSchedule.TaskSettings GanttView_TaskSettings
		{
			get
			{
				return ganttView.ShouldSerializeTaskSettings() ? ganttView.TaskSettings : null;
			}
		}

		private GridSettings GanttView_GridSettings
		{
			get
			{
				return ganttView.ShouldSerializeGridSettings() ? ganttView.GridSettings : null;
			}
		}

		#region GetEnabledState

		/// <summary>
		/// Overload for callers that need only the Enabled state; the ReadOnly result is computed
		/// and dropped.
		/// </summary>
		private void GetEnabledState(ref DefaultableBoolean enabled)
		{
			DefaultableBoolean readOnly = DefaultableBoolean.Default;

			this.GetEnabledState(ref enabled, ref readOnly, true);
		}

		/// <summary>
		/// Returns without touching the ref arguments when the task or view is missing, so callers
		/// see whatever values they initialised, which is always Default in this class.
		/// </summary>
		private void GetEnabledState(ref DefaultableBoolean enabled, ref DefaultableBoolean readOnly, bool enabledOnly)
		{
			// this is needed for when the version has gone dirty but we don't have access to a task for whatever reason 
			if (this.task == null || this.ganttView == null)
				return;

			GanttViewMetrics metrics = this.ganttView.Metrics;

			// The cache is refreshed only when the view's property-change version has moved on
			// since the last call; otherwise the previously walked Enabled/ReadOnly values are
			// returned without visiting the parent chain again.
			if (metrics.IsPropertyChangeVersionDirty(ref this.propertyChangeVersion))
			{
				this.cachedEnabled = DefaultableBoolean.Default;
				this.cachedReadOnly = DefaultableBoolean.Default;

				Infragistics.Win.UltraWinSchedule.Task aTask = this.task;

				// Walks from the task up through its parents and keeps the first non-Default
				// Enabled and the first non-Default ReadOnly found, so the nearest ancestor that
				// sets a value wins for each state independently.
				while (aTask != null)
				{
					enabled = aTask.ShouldSerializeTaskSettings() ? aTask.TaskSettings.Enabled : DefaultableBoolean.Default;

					if (enabled != DefaultableBoolean.Default && this.cachedEnabled == DefaultableBoolean.Default)
						this.cachedEnabled = enabled;

					readOnly = aTask.ShouldSerializeTaskSettings() ? aTask.TaskSettings.ReadOnly : DefaultableBoolean.Default;

					if (readOnly != DefaultableBoolean.Default && this.cachedReadOnly == DefaultableBoolean.Default)
						this.cachedReadOnly = readOnly;

					// Stops early once both states are known; if neither is ever set, both stay
					// Default and the callers fall back to the view's settings.
					if (this.cachedEnabled != DefaultableBoolean.Default && this.cachedReadOnly != DefaultableBoolean.Default)
						break;

					aTask = aTask.Parent;
				}
			}

			// The ref arguments are overwritten even on a cache hit, so whatever the caller passed
			// in is discarded; the enabledOnly flag does not change what is returned.
			enabled = this.cachedEnabled;
			readOnly = this.cachedReadOnly;
		}

		#endregion // GetEnabledState

		#endregion // Private/Internal

		#region Public

		/// <summary>
		/// Returns the resolved Activation for the specified TaskField
		/// </summary>
		public Activation GetCellActivation(TaskField taskField)
		{
			return this.GetCellActivation(taskField.ToString());
		}

		/// <summary>
		/// Returns the resolved cell Activation taking into account the UltraGanttViewControl's TaskSettings and GridSettings AND the
		/// TaskSettings and GridSettings of the Task and its parent Tasks.  If the cell is not set to "Disabled" or "ReadOnly", 
		/// "Edit" will be returned.
		/// </summary>
		public Activation GetCellActivation(string key)
		{
			bool isSummary = task.IsSummary;

			// Summary tasks never allow editing of start, duration or end cells.
			if (isSummary)
			{
				if (key == TaskField.StartDateTime.ToString() ||
					key == TaskField.Duration.ToString() ||
					key == TaskField.EndDateTime.ToString())
				{
					return Activation.Disabled;
				}
			}

			if (!isSummary && key == TaskField.Milestone.ToString())
			{
				// The milestone cell is disabled for a non-summary task whose duration from its
				// start is zero.
				if (this.task.GetDurationHelper(this.task.StartDateTime, false) == TimeSpan.Zero)
					return Activation.Disabled;
			}

			TaskCellSettings cellSettings;

			DefaultableBoolean enabled = DefaultableBoolean.Default;

			// Holds the activation determined so far, if any.
			Nullable<Activation> returnActivation = null;

			// Task-level cell settings come first: Disabled or ReadOnly returns at once, while an
			// explicit permissive value ends resolution after both checks and yields AllowEdit.
			if (this.Task_GridSettings != null && this.Task_GridSettings.CellSettings.TryGetValue(key, out cellSettings))
			{
				enabled = cellSettings.Enabled;
				if (enabled != DefaultableBoolean.Default)
				{
					if (!this.GetBool(enabled))
						return Activation.Disabled;

					// If Enabled calculation is done, but we have to go on to determine the Enabled state only.
					returnActivation = Activation.AllowEdit;
				}

				enabled = cellSettings.ReadOnly;
				if (enabled != DefaultableBoolean.Default)
				{
					if (this.GetBool(enabled))
						return Activation.ReadOnly;

					// If Enabled calculation is done, but we have to go on to determine the Enabled state only.
					returnActivation = Activation.AllowEdit;
				}
			}

			if (returnActivation != null)
				return returnActivation.Value;

			// Task AllowEdit values map onto cells by key; Duration and EndDateTime share
			// AllowEditDuration, and other keys have no such setting.
			if (this.Task_TaskSettings != null)
			{
				switch (key)
				{
					case "Deadline":
						enabled = this.Task_TaskSettings.AllowEditDeadline;
						break;
					case "Duration":
					case "EndDateTime":
						enabled = this.Task_TaskSettings.AllowEditDuration;
						break;
					case "PercentComplete":
						enabled = this.Task_TaskSettings.AllowEditPercentComplete;
						break;
					case "StartDateTime":
						enabled = this.Task_TaskSettings.AllowEditStartDateTime;
						break;
					default:
						enabled = DefaultableBoolean.Default;
						break;
				}
			}

			// An explicit task AllowEdit value decides the cell outright, before any Enabled or
			// ReadOnly state.
			if (enabled != DefaultableBoolean.Default)
			{
				if (this.GetBool(enabled))
					return Activation.AllowEdit;

				return Activation.Disabled;
			}

			DefaultableBoolean readOnly = DefaultableBoolean.Default;

			// The inherited Enabled state from the task chain can disable the cell; True only
			// records AllowEdit and lets later read-only checks still apply.
			this.GetEnabledState(ref enabled, ref readOnly, true);

			if (enabled != DefaultableBoolean.Default)
			{
				if (enabled == DefaultableBoolean.False)
					return Activation.Disabled;

				// If Enabled calculation is done, but we have to go on to determine the Enabled state only.
				returnActivation = Activation.AllowEdit;
			}

			TaskColumnSettings columnSettings;

			// View column Enabled is checked before any read-only setting so that Disabled wins
			// over ReadOnly.
			if (this.GanttView_GridSettings != null && 
				this.GanttView_GridSettings.ColumnSettings.TryGetValue(key, out columnSettings))
			{
				enabled = columnSettings.Enabled;

				if (enabled != DefaultableBoolean.Default)
				{
					if (!this.GetBool(enabled))
						return Activation.Disabled;

					// If Enabled calculation is done, but we have to go on to determine the Enabled state only.
					returnActivation = Activation.AllowEdit;
				}
			}

			readOnly = this.task.TaskSettings.ReadOnly;
			if (readOnly != DefaultableBoolean.Default)
			{
				if (this.GetBool(readOnly))
					return Activation.ReadOnly;

				// If Read-Only calculation is done, but we have to go on to determine the Enabled state only.
				returnActivation = Activation.AllowEdit;
			}

			if (this.GanttView_GridSettings != null && 
				this.GanttView_GridSettings.ColumnSettings.TryGetValue(key, out columnSettings))
			{
				readOnly = columnSettings.ReadOnly;

				if (readOnly != DefaultableBoolean.Default)
				{
					if (this.GetBool(readOnly))
						return Activation.ReadOnly;

					// If Read-Only calculation is done, but we have to go on to determine the Enabled state only.
					returnActivation = Activation.AllowEdit;
				}
			}

			// Any permissive explicit setting found so far ends resolution here, before the view's
			// AllowEdit values are consulted.
			if (returnActivation != null)
				return returnActivation.Value;

			if (this.GanttView_TaskSettings != null)
			{
				switch (key)
				{
					case "Deadline":
						enabled = this.GanttView_TaskSettings.AllowEditDeadline;
						break;
					case "Duration":
					case "EndDateTime":
						enabled = this.GanttView_TaskSettings.AllowEditDuration;
						break;
					case "PercentComplete":
						enabled = this.GanttView_TaskSettings.AllowEditPercentComplete;
						break;
					case "StartDateTime":
						enabled = this.GanttView_TaskSettings.AllowEditStartDateTime;
						break;
					default:
						enabled = DefaultableBoolean.Default;
						break;
				}
			}

			if (enabled != DefaultableBoolean.Default)
			{
				if (this.GetBool(enabled))
					return Activation.AllowEdit;

				return Activation.Disabled;
			}

			if (this.GanttView_GridSettings != null)
			{
				readOnly = this.GanttView_GridSettings.ReadOnly;
				if (readOnly != DefaultableBoolean.Default)
				{
					if (this.GetBool(readOnly))
						return Activation.ReadOnly;

					returnActivation = Activation.AllowEdit;
				}
			}

			if (returnActivation != null)
				return returnActivation.Value;

			if (this.GanttView_TaskSettings != null)
			{
				enabled = this.GanttView_TaskSettings.Enabled;

				if (enabled != DefaultableBoolean.Default)
				{
					if (!this.GetBool(enabled))
						return Activation.Disabled;

					returnActivation = Activation.AllowEdit;
				}
			}

			if (this.GanttView_TaskSettings != null)
			{
				readOnly = this.GanttView_TaskSettings.ReadOnly;

				if (readOnly != DefaultableBoolean.Default)
				{
					if (this.GetBool(readOnly))
						return Activation.ReadOnly;

					returnActivation = Activation.AllowEdit;
				}
			}

			// With nothing set at any level, the cell is editable.
			return Activation.AllowEdit;
		}

		#endregion // Public

		#region Common

		/// <summary>
		/// Only True and False are accepted; callers must check for Default first, since Default
		/// throws.
		/// </summary>
		private bool GetBool(DefaultableBoolean defaultableBoolean)
		{
			switch (defaultableBoolean)
			{
				case DefaultableBoolean.True:
					return true;

				case DefaultableBoolean.False:
					return false;

				default:
					throw new ArgumentException("defaultableBoolean");
			}
		}

		/// <summary>
		/// Returns the summary, milestone or plain bar settings from exactly one source: pass
		/// either a task or a control, not both and not neither, otherwise null is returned.
		/// </summary>
		private static Infragistics.Win.UltraWinSchedule.TaskUI.BarSettingsMilestone GetBarSettings(
			Infragistics.Win.UltraWinSchedule.Task task, 
			UltraGanttView control,
			bool isSummary, 
			bool isMilestone)
		{
			if (task != null && control != null || task == null && control == null)
				return null;

			TimelineSettings timelineSettings = null;
			Infragistics.Win.UltraWinSchedule.TaskUI.BarSettingsMilestone barSettings = null;

			if (task != null)
				timelineSettings =
					task.ShouldSerializeTimelineSettings()
					? task.TimelineSettings
					: null;
			else
				timelineSettings =
					control.ShouldSerializeTimelineSettings()
					? control.TimelineSettings
					: null;

			if (timelineSettings != null)
			{
				// Summary takes priority over milestone, so a task that is both uses the summary
				// bar settings.
				if (isSummary)
					barSettings =
						timelineSettings.ShouldSerializeBarSettingsSummary()
						? timelineSettings.BarSettingsSummary
						: null;
				else if (isMilestone)
					barSettings =
						timelineSettings.ShouldSerializeBarSettingsMilestone()
						? timelineSettings.BarSettingsMilestone
						: null;
				else
					barSettings =
						timelineSettings.ShouldSerializeBarSettings()
						? timelineSettings.BarSettings
						: null;
			}

			return barSettings;
		}

		#endregion // Common

		#endregion // Methods

		#region Fields

		private UltraGanttView ganttView;
		private Infragistics.Win.UltraWinSchedule.Task task;
		private string cachedDefaultBarTextDateTimeFormat;
		private int propertyChangeVersion;
		private DefaultableBoolean cachedEnabled;
		private DefaultableBoolean cachedReadOnly;

		#endregion // Fields
	}
}
