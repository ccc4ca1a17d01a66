using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using System.IO;
using Infragistics.Win;
using Infragistics.Shared;
using Infragistics.Win.UltraWinSchedule;
using Infragistics.Win.UltraWinSchedule.Timeline;
using Infragistics.Win.UltraWinSchedule.TaskUI;
using Infragistics.Win.AppStyling;
using Infragistics.Shared.Serialization;


namespace Infragistics.Win.UltraWinGanttView
{
	/// <summary>
	/// Provides GanttView-specific appearance management capabilities.
	/// </summary>
	internal class GanttViewAppearanceManager : TimelineControlAppearanceManagerBase
	{
		private UltraGanttView control;

		private Stream durationCursorStream;
		private Cursor durationCursor;

		private Stream percentCompleteCursorStream;
		private Cursor percentCompleteCursor;

		private Stream moveCursorStream;
		private Cursor moveCursor;

		private Dictionary<Task, TaskBarTextMeasurementInfo> cachedBarTextMeasurements;

		#region Constructor

		/// <summary>
		/// Initializes a new <see cref="GanttViewAppearanceManager"/>
		/// </summary>
		/// <param name="control">The owner control.</param>
		internal GanttViewAppearanceManager(UltraGanttView control)
			:
			base(control)
		{
			this.control = control;
			this.control.Metrics.PropertyChanged += new EventHandler<PropertyChangedEventArgs>(OnControlPropertyChanged);
		}

        #endregion //Constructor

		#region ScreenTipCursors
            
		/// <summary>
		/// Gets the cursor to use during task and milestone moves.
		/// </summary>
		public Cursor DurationCursor
		{
			get
			{
				if ( this.durationCursorStream == null )
				{						
					// The cursor is created once, on first access, from an embedded resource
					// located relative to the UltraGanttView type's namespace; the stream is
					// checked rather than the cursor, so a failed Cursor construction after a
					// successful stream load is not retried.
					System.Type resourceAssemblyType = typeof( UltraGanttView );
					this.durationCursorStream = resourceAssemblyType.Module.Assembly.GetManifestResourceStream( resourceAssemblyType, "Chart.duration.cur" );

					// The stream is kept in a field rather than disposed here because Dispose
					// closes it only after the cursor built from it has been disposed.
					this.durationCursor = new Cursor( this.durationCursorStream );
				}

				return this.durationCursor;
			}
		}

		/// <summary>
		/// Gets the cursor to use during task percent complete adjustments.
		/// </summary>
		public Cursor PercentCompleteCursor
		{
			get
			{
				if ( this.percentCompleteCursorStream == null )
				{
					// Same lazy pattern as DurationCursor: both the stream and the cursor live
					// until Dispose.
					System.Type resourceAssemblyType = typeof( UltraGanttView );
					this.percentCompleteCursorStream = resourceAssemblyType.Module.Assembly.GetManifestResourceStream( resourceAssemblyType, "Chart.percentComplete.cur" );

					this.percentCompleteCursor = new Cursor( this.percentCompleteCursorStream );
				}

				return this.percentCompleteCursor;
			} 
		}

		/// <summary>
		/// Gets the cursor to use during task start and end adjustments.
		/// </summary>
		public Cursor MoveCursor
		{
			get
			{
				if ( this.moveCursorStream == null )
				{
					// Same lazy pattern as DurationCursor: both the stream and the cursor live
					// until Dispose.
					System.Type resourceAssemblyType = typeof( UltraGanttView );
					this.moveCursorStream = resourceAssemblyType.Module.Assembly.GetManifestResourceStream( resourceAssemblyType, "Chart.move.cur" );

					this.moveCursor = new Cursor( this.moveCursorStream );
				}

				return this.moveCursor;
			} 
		}
        
		#endregion //ScreenTipCursors

		#region ResolveColumnHeaderDefaultAppearance

		/// <summary>
		/// Resolves the base/default appearance for the column header of a work week, by phase. First phase starts with Default.
		/// </summary>
		/// <param name="phase">The phase to resolve the appearance for.</param>
		/// <param name="isOffice2007">True if using office2007 style.</param>
		/// <param name="colorScheme">The color scheme to use when resolving the appearance.</param>
		/// <param name="defaultAppearance">The appearance that should be modified.</param>
		protected override void ResolveColumnHeaderDefaultAppearance(AppearanceResolutionPhase phase, bool isOffice2007, Outlook2007ColorScheme colorScheme, ref AppearanceData defaultAppearance)
		{
			// Check the phase first since the default phase resolves the appearance from the scope.
			//
			switch (phase)
			{
				// Every phase other than Fallback lands here, but only ApplicationStyles is passed
				// to the base class, so the remaining phases leave the header appearance
				// untouched.
				default:
					if ( phase == AppearanceResolutionPhase.ApplicationStyles )
					{
						base.ResolveColumnHeaderDefaultAppearance(phase, isOffice2007, colorScheme, ref defaultAppearance);
					}
					break;
				// Fallback runs last, so these system colours fill only what the earlier phases
				// left unset.
				case AppearanceResolutionPhase.Fallback: // ' TFS 53873
                    // Fallback header: a vertical Control to ControlDark gradient with a
                    // transparent second border colour, and themed rendering turned off through a
                    // transparent alpha.
                    defaultAppearance.BackColor = SystemColors.Control;
					defaultAppearance.BackColor2 = SystemColors.ControlDark;
					defaultAppearance.BackGradientStyle =  GradientStyle.Vertical;
					defaultAppearance.ForeColor = SystemColors.ControlText;
					defaultAppearance.BorderColor = SystemColors.ControlDark;
					defaultAppearance.BorderColor2 = Color.Transparent;
					defaultAppearance.ThemedElementAlpha = Alpha.Transparent;
					break;
			}

            
        }

		#endregion //ResolveColumnHeaderDefaultAppearance

		#region ResolveNavigationButtonDefaultAppearance

		/// <summary>
		/// Resolves the base/default appearance for the buttons on a calendar card
		/// </summary>
		/// <param name="phase">The phase to resolve the appearance for.</param>
		/// <param name="isOffice2007">True if using office2007 style</param>
		/// <param name="enabled">True if the button is enabled</param>
		/// <param name="colorScheme">The color scheme to use when resolving the appearance.</param>
		/// <param name="defaultAppearance">The appearance that should be modified.</param>
		protected override void ResolveNavigationButtonDefaultAppearance(AppearanceResolutionPhase phase, bool isOffice2007, bool enabled, Outlook2007ColorScheme colorScheme, ref AppearanceData defaultAppearance)
		{
			// Check the phase first since the default phase resolves the appearance from the scope.
			//
			switch (phase)
			{
				// As with column headers, only ApplicationStyles reaches the base class; every
				// other phase except Fallback is a no-op.
				default:
					if (phase == AppearanceResolutionPhase.ApplicationStyles)
					{
						base.ResolveNavigationButtonDefaultAppearance(phase, isOffice2007, enabled, colorScheme, ref defaultAppearance);
					}
					break;
				// Transparent back colours and themed alpha let the navigation button show
				// whatever lies behind it in the fallback look.
				case AppearanceResolutionPhase.Fallback: // ' TFS 53873
                    defaultAppearance.ForeColor = SystemColors.ControlText;
					defaultAppearance.BorderColor = SystemColors.ControlDarkDark;
					defaultAppearance.BackColor = Color.Transparent;
					defaultAppearance.BackColor2 = Color.Transparent;
					defaultAppearance.ThemedElementAlpha = Alpha.Transparent;
					defaultAppearance.ForeColorDisabled = SystemColors.GrayText;
					break;
			}
        }

		#endregion //ResolveNavigationButtonDefaultAppearance

		#region ResolveControlDefaultAppearance

		/// <summary>
		/// Resolves the base/default appearance for the control
		/// </summary>
		/// <param name="isOffice2007">True if using office2007 style</param>
		/// <param name="colorScheme">The color scheme to use when resolving the appearance.</param>
		/// <param name="defaultAppearance">The appearance that should be modified.</param>
		protected override void ResolveControlDefaultAppearance( bool isOffice2007, Outlook2007ColorScheme colorScheme, ref AppearanceData defaultAppearance )
		{
			// In high-contrast mode the control background uses Window instead of Control so that
			// it follows the user's high-contrast palette.
			defaultAppearance.BackColor = Infragistics.Win.Utilities.IsHighContrast ? SystemColors.Window : SystemColors.Control;
            
			// Printing uses the WindowFrame border colour; on screen both branches of the
			// high-contrast test give ControlDark.
			if ( this.control.IsPrint )
				defaultAppearance.BorderColor = SystemColors.WindowFrame;
			else
				defaultAppearance.BorderColor = Infragistics.Win.Utilities.IsHighContrast ? SystemColors.ControlDark : SystemColors.ControlDark;
		}

		#endregion //ResolveControlDefaultAppearance

		#region ResolveTimeSlotDefaultAppearance

		/// <summary>
		/// Called to resolve the default appearance of certain cells where <see cref="DateTimeIntervalElements"/> appearances can be applied.
		/// </summary>
		/// <param name="phase">The <see cref="AppearanceResolutionPhase"/> for which an appearance should be returned.</param>
		/// <param name="viewStyle">The current <see cref="ViewStyle"/> in use.</param>
		/// <param name="colorScheme">The <see cref="Outlook2007ColorScheme"/> associated with the current <see cref="ViewStyle"/>.</param>
		/// <param name="isDay">True if the cell is a day cell.</param>
		/// <param name="isEvenHour">Only pertinent to day view and is true if this is a cell for an even hour.</param>
		/// <param name="isWorkingHour">True to indicate if the cell's date range is within the working hours for the week in which it occurs.</param>
		/// <param name="isWorkDay">True if this is a day cell and it is a work day.</param>
		/// <param name="defaultAppearance">Resolved appearance that should be updated to contain the desired default appearance.</param>
		protected override void ResolveTimeSlotDefaultAppearance(AppearanceResolutionPhase phase, TimeSlotAppearanceResolutionContext context, ViewStyle viewStyle, Outlook2007ColorScheme colorScheme, bool isDay, bool isEvenHour, bool isWorkingHour, bool isWorkDay, ref AppearanceData defaultAppearance)
		{
			// When the context reports that every interval counts as working time, the slot is
			// painted as a work day whatever the caller passed.
			if (DateTimeInterval.IsAlwaysInWorkingHours(context))
				isWorkDay = true;

			// Only the fallback colours are supplied here: working hours or work days get Window,
			// other time gets Control, and borders are hidden.
			if (phase == AppearanceResolutionPhase.Fallback)
			{
				defaultAppearance.BackColor = isWorkingHour | isWorkDay ? SystemColors.Window : SystemColors.Control;
				defaultAppearance.BorderColor = Color.Transparent;
				defaultAppearance.BorderColor2 = Color.Transparent;
			}
		}

        #endregion //ResolveTimeSlotDefaultAppearance

		#region ResolveVerticalSplitterAppearance

		/// <summary>
		/// Used to resolve the appearance for the visual element of the vertical splitter.
		/// </summary>
		/// <param name="state"><see cref="RoleState"/> that should be taken into account when resolving the appearance</param>
		/// <param name="appearance"><see cref="AppearanceData"/> that should be updated with the resolved appearance information.</param>
		/// <param name="requestedProps">The resolved properties should be removed from the flags.</param>
		public void ResolveVerticalSplitterAppearance(RoleState state, ref AppearanceData appearance, ref AppearancePropFlags requestedProps )
        {
            // The as-cast is not null-checked, so the control's ComponentRole must be an
            // UltraGanttViewRole.
            UltraGanttViewRole role = this.control.ComponentRole as UltraGanttViewRole;
            ResolutionOrderInfo order = role.GetResolutionOrderInfo();

            bool useBefore = order.UseStyleBefore;
            bool useAfter = order.UseStyleAfter;
            bool useControl = order.UseControlInfo;

            GanttViewApplicationStylingRole roleId = GanttViewApplicationStylingRole.GanttViewVerticalSplitterBar;
            UIRole uiRole = role.GetRole(roleId);
            // The uiRole is always resolved in its Default state; the state parameter plays no
            // part here.
            RoleState uiRoleState = RoleState.Default;

			// The order flags decide whether the application style is applied before or after the
			// control's own VerticalSplitterAppearance, and each merge fills only the properties
			// still present in requestedProps.
			if (useBefore && uiRole != null)
				ApplicationStylingUtilities.ResolveAppearance(uiRole, uiRoleState, ref appearance, ref requestedProps);

			// The control's appearance is merged only when it has been set (ShouldSerialize), so
			// an untouched default appearance never overrides styling.
			if (useControl && control.ShouldSerializeVerticalSplitterAppearance())
				control.VerticalSplitterAppearance.MergeData(ref appearance, ref requestedProps);

			if (useAfter && uiRole != null)
				ApplicationStylingUtilities.ResolveAppearance(uiRole, uiRoleState, ref appearance, ref requestedProps);
		}

		#endregion //ResolveVerticalSplitterAppearance

		#region ResolveLinkElementAppearance

		/// <summary>
		/// Called to resolve the appearance of links between tasks
		/// </summary>
		public void ResolveLinkElementAppearance(Task predecessor, TaskElement element, RoleState state, ref AppearanceData appearance, ref AppearancePropFlags requestedProps)
		{
			// Only link elements are resolved; any other TaskElement leaves the appearance and
			// flags unchanged.
			switch (element)
			{
				case TaskElement.LinkArrowLeft:
				case TaskElement.LinkArrowRight:
				case TaskElement.LinkLine:
                    UltraGanttViewRole role = this.control.ComponentRole as UltraGanttViewRole;
                    ResolutionOrderInfo order = role.GetResolutionOrderInfo();

                    bool useBefore = order.UseStyleBefore;
                    bool useAfter = order.UseStyleAfter;
                    bool useControl = order.UseControlInfo;

                    // get the ui role
                    GanttViewApplicationStylingRole roleId;
                    // The outer case admits only the three link elements, so the default branch
                    // here can only be LinkArrowRight.
                    switch (element)
                    {
                        case TaskElement.LinkArrowLeft: roleId = GanttViewApplicationStylingRole.GanttViewTaskDependencyLinkArrowLeft; break;
                        case TaskElement.LinkLine: roleId = GanttViewApplicationStylingRole.GanttViewTaskDependencyLinkLine; break;
                        default: roleId = GanttViewApplicationStylingRole.GanttViewTaskDependencyLinkArrowRight; break;
                    }

                    UIRole uiRole = role.GetRole(roleId);
                    RoleState uiRoleState = RoleState.Default;

                    if (useBefore && uiRole != null)
                        ApplicationStylingUtilities.ResolveAppearance(uiRole, uiRoleState, ref appearance, ref requestedProps);

                    if (useControl)
                    {
                        // DependencyLinkColor is read only when the control's TimelineSettings
                        // have been set; Color.Empty means that no link colour is applied.
                        Color color = control.ShouldSerializeTimelineSettings() ? control.TimelineSettings.DependencyLinkColor : Color.Empty;

                        if (!color.IsEmpty)
                        {
                            // Both ForeColor and BorderColor are taken from the single
                            // dependency-link colour, each only where an earlier step has not
                            // already set it.
                            if (!appearance.HasPropertyBeenSet(AppearancePropFlags.ForeColor))
                                appearance.ForeColor = color;

                            if (!appearance.HasPropertyBeenSet(AppearancePropFlags.BorderColor))
                                appearance.BorderColor = color;

                        }
                    }

                    if (useAfter && uiRole != null)
                        ApplicationStylingUtilities.ResolveAppearance(uiRole, uiRoleState, ref appearance, ref requestedProps);

                    // now put some known values in if they weren't already resolved
                    if (!appearance.HasPropertyBeenSet(AppearancePropFlags.ForeColor))
                    {
                        // The line uses the line colour; both arrows use the arrow colour, but
                        // their border always uses the line colour.
                        appearance.ForeColor = element == TaskElement.LinkLine ? Project2010Colors.DependencyLinkLineColor : Project2010Colors.DependencyLinkArrowColor;
                        appearance.BorderColor = Project2010Colors.DependencyLinkLineColor;
                    }
                    break;
			}                 
		}

        #endregion //ResolveLinkElementAppearance

        #region ResolveTaskAppearance

        /// <summary>
		/// Called to resolve the appearance of a <see cref="TaskElement"/>.
		/// </summary>
		/// <param name="task">The <see cref="Task"/> whose appearance is being resolved or null if no task is associated with this host instance.<br/>
		/// Please note that it can be null during runtime if a task was not provided.</param>
		/// <param name="element">An <see cref="TaskElement"/> instance for which an appearance is requested</param>
		/// <param name="state"><see cref="RoleState"/> that should be taken into account when resolving the appearance</param>
		/// <param name="appearance"><see cref="AppearanceData"/> that should be updated with the resolved appearance information.</param>
		/// <param name="requestedProps">The resolved properties should be removed from the flags.</param>
		/// <param name="isMeasurement">True if the appearnace is being resolved for a measurement</param>
		public void ResolveTaskAppearance( Task task, TaskElement element, RoleState state, ref AppearanceData appearance, ref AppearancePropFlags requestedProps, bool isMeasurement )
        {
            UltraGanttViewRole role = this.control.ComponentRole as UltraGanttViewRole;
            ResolutionOrderInfo order = role.GetResolutionOrderInfo();
            // Phases are visited in the enum's declared order, so that order sets which source
            // wins: each merge only fills properties that no earlier phase has set.
            Array phases = Enum.GetValues(typeof(AppearanceResolutionPhase));

            // A null task resolves as a plain, non-summary, non-milestone task.
            bool isSummary = task != null ? task.IsSummary : false;
            bool isMilestone = task != null ? task.MilestoneResolved : false;

            GanttViewApplicationStylingRole? roleId = RoleIdFromElement(element, isSummary, isMilestone);
            UIRole uiRole = roleId.HasValue ? role.GetRole(roleId.Value) : null;

			// For measurement, bold, italic and underline are all forced on and requested, so the
			// measured size is an upper bound wide enough for any font style the text might later
			// be drawn with.
			if (isMeasurement)
			{
				appearance.FontData.Bold = DefaultableBoolean.True;
				requestedProps |= AppearancePropFlags.FontBold;
				appearance.FontData.Italic = DefaultableBoolean.True;
				requestedProps |= AppearancePropFlags.FontItalic;
				appearance.FontData.Underline = DefaultableBoolean.True;
				requestedProps |= AppearancePropFlags.FontUnderline;
			}

            foreach (object value in phases)
            {
                AppearanceResolutionPhase phase = (AppearanceResolutionPhase)value;

				// not sure if we need to do anything for the initialize/restore phases
				if ( phase == AppearanceResolutionPhase.InitializeResolution || phase == AppearanceResolutionPhase.RestoreOriginalAppearance )
					continue;

                ResolveTaskAppearanceByPhase(task, element, state, role, order, uiRole, ref appearance, ref requestedProps, phase, isMeasurement);
            }
        }

        private void ResolveTaskAppearanceByPhase(Task task, TaskElement element, RoleState state, UltraGanttViewRole componentRole, ResolutionOrderInfo resolutionOrder, UIRole taskRole, ref AppearanceData appearance, ref AppearancePropFlags requestedProps, AppearanceResolutionPhase phase, bool isMeasurement)
        {
            RoleState uiRoleState = RoleState.Default;
            bool isSummary = task != null ? task.IsSummary : false;
            bool isMilestone = task != null ? task.MilestoneResolved : false;
            // Without a task there are no resolved settings, and the element is treated as
            // enabled.
            ResolvedTaskSettings resolved = task != null ? control.GetResolvedTaskSettings(task) : null;
            bool enabled = resolved != null ? resolved.Enabled : true;

            bool useBefore = resolutionOrder.UseStyleBefore;
            bool useAfter = resolutionOrder.UseStyleAfter;
            bool useControl = resolutionOrder.UseControlInfo;

            AppearanceBase appearanceBase = null;

            switch (phase)
            {
                case AppearanceResolutionPhase.CustomPropertiesBeforeApplicationStyles:

                    // In this phase the style's DisabledAppearance state is applied only when the
                    // incoming state includes that flag and styling is in use in either position,
                    // so disabled styling takes precedence over everything resolved later.
                    uiRoleState = RoleState.DisabledAppearance;
                    if ((state & uiRoleState) == uiRoleState && (useBefore || useAfter) && taskRole != null)
                        ApplicationStylingUtilities.ResolveAppearance(taskRole, uiRoleState, ref appearance, ref requestedProps);

                    break;
                case AppearanceResolutionPhase.ApplicationStyles:
                    uiRoleState = RoleState.Default;
                    if (useBefore && taskRole != null)
                        ApplicationStylingUtilities.ResolveAppearance(taskRole, uiRoleState, ref appearance, ref requestedProps);

                    // The task's own TimelineSettings are merged before the control's, so per-task
                    // settings override control-wide ones for the same property.
                    if (useControl && task != null)
                    {
                        appearanceBase = GetAppearance(task, element, isSummary, isMilestone);
                        if (appearanceBase != null)
							appearanceBase.MergeData(ref appearance, ref requestedProps);

                        appearanceBase = GetAppearance(control, element, isSummary, isMilestone);
                        if (appearanceBase != null)
							appearanceBase.MergeData(ref appearance, ref requestedProps);

                    }
                    if (useAfter && taskRole != null)
                        ApplicationStylingUtilities.ResolveAppearance(taskRole, uiRoleState, ref appearance, ref requestedProps);
                    break;
                case AppearanceResolutionPhase.Control:
                    // The Control phase resolves only the inheritable control properties that are
                    // still requested; they are taken out of requestedProps for the helper and
                    // whatever the helper leaves unresolved is added back.
                    AppearancePropFlags controlFlags;
                    controlFlags = InheritableControlProperties;
                    controlFlags &= requestedProps;
                    requestedProps &= ~controlFlags;
                    ResolveControlAppearanceHelper(ref appearance, ref controlFlags, componentRole);
                    requestedProps |= controlFlags;
                    break;
                case AppearanceResolutionPhase.Fallback:
                    {
                        // Fallback values are built in a separate AppearanceData and merged, so
                        // they fill only the properties still requested and never overwrite
                        // earlier phases.
                        AppearanceData backupAppearance = new AppearanceData();
                        switch (element)
                        {
                            case TaskElement.StartIndicator:
                            case TaskElement.EndIndicator:
                                ResolveTaskAppearanceFinal_StartEndIndicator(task, state, enabled, ref backupAppearance);
                                break;
                            case TaskElement.MilestoneIndicator:
                                ResolveTaskAppearanceFinal_MilestoneIndicator(task, state, enabled, ref backupAppearance);
                                break;
                            case TaskElement.DeadlineIndicator:
                                ResolveTaskAppearanceFinal_DeadlineIndicator(task, state, enabled, ref backupAppearance);
                                break;
                            case TaskElement.PercentCompleteBar:
                                ResolveTaskAppearanceFinal_PercentCompleteBar(task, state, enabled, ref backupAppearance);
                                break;
                            case TaskElement.TaskBar:
                                ResolveTaskAppearanceFinal_TaskBar(task, state, enabled, ref backupAppearance);
                                break;
                            case TaskElement.BarTextInside:
                            case TaskElement.BarTextLeft:
                            case TaskElement.BarTextRight:
                                ResolveTaskAppearanceFinal_BarText(task, element, state, enabled, ref backupAppearance);
                                break;

                        }

                        // These fore colours are set after the per-element helpers, so they apply
                        // to every element, including links and unlisted elements.
                        backupAppearance.ForeColor = SystemColors.ControlText;
                        backupAppearance.ForeColorDisabled = SystemColors.GrayText;
                        AppearanceData.Merge(ref appearance, ref backupAppearance, ref requestedProps);
                        break;
                    }
            }
        }

		private static void ResolveTaskAppearanceFinal_BarText(Task task, TaskElement element, RoleState state, bool enabled, ref AppearanceData defaultAppearance)
		{
			switch (element)
			{
				// The alignment points toward the bar: right-side text aligns left, left-side text
				// aligns right, and text inside is centred.
				case TaskElement.BarTextRight: defaultAppearance.TextHAlign = HAlign.Left; break;
				case TaskElement.BarTextLeft: defaultAppearance.TextHAlign = HAlign.Right; break;
				case TaskElement.BarTextInside: defaultAppearance.TextHAlign = HAlign.Center; break;
			}

			bool isSummary = task != null ? task.IsSummary : false;
			bool isMilestone = task != null ? task.MilestoneResolved : false;
			// Milestone and summary text is centred vertically; ordinary task text is aligned to
			// the top.
			defaultAppearance.TextVAlign = isMilestone || isSummary ? VAlign.Middle : VAlign.Top;
			defaultAppearance.ForeColor = SystemColors.ControlText;
			defaultAppearance.ForeColorDisabled = SystemColors.GrayText;
		}

		private static void ResolveTaskAppearanceFinal_StartEndIndicator(Task task, RoleState state, bool enabled, ref AppearanceData defaultAppearance)
		{
			defaultAppearance.BackColor = Project2010Colors.EndpointIndicatorBackColorDark;
			defaultAppearance.BackColor2 = Project2010Colors.EndpointIndicatorBackColorLight;
			defaultAppearance.BorderColor = Project2010Colors.EndpointIndicatorBorderColor;
			defaultAppearance.BackGradientStyle = GradientStyle.VerticalFromCenter;

			// When disabled, only the border changes; the disabled back colours are always
			// supplied so the renderer can use them for disabled states.
			if (!enabled)
				defaultAppearance.BorderColor = Project2010Colors.DisabledBorderColor;

			defaultAppearance.BackColorDisabled = Project2010Colors.DisabledBackColor;
			defaultAppearance.BackColorDisabled2 = Project2010Colors.DisabledBackColor2;
		}

		private static void ResolveTaskAppearanceFinal_MilestoneIndicator(Task task, RoleState state, bool enabled, ref AppearanceData defaultAppearance)
		{
			defaultAppearance.BackColor = Project2010Colors.MilestoneIndicatorBackColorDark;
			defaultAppearance.BackColor2 = Project2010Colors.MilestoneIndicatorBackColorLight;
			defaultAppearance.BorderColor = Project2010Colors.MilestoneIndicatorBorderColor;
			defaultAppearance.BackGradientStyle = GradientStyle.VerticalFromCenter;

			if (!enabled)
				defaultAppearance.BorderColor = Project2010Colors.DisabledBorderColor;

			defaultAppearance.BackColorDisabled = Project2010Colors.DisabledBackColor;
			defaultAppearance.BackColorDisabled2 = Project2010Colors.DisabledBackColor2;
		}

		private static void ResolveTaskAppearanceFinal_DeadlineIndicator(Task task, RoleState state, bool enabled, ref AppearanceData defaultAppearance)
        {
			defaultAppearance.BackColor = Project2010Colors.DeadlineIndicatorBackColor;

			// The deadline border turns red only when a deadline has been set and it falls before
			// the task's end; a disabled task always uses the disabled border, and a null task
			// never alerts.
			bool needsAlert = task != null && task.ShouldSerializeDeadline() && task.Deadline < task.EndDateTime;
			defaultAppearance.BorderColor = enabled ? needsAlert ? System.Drawing.Color.Red :  Project2010Colors.DeadlineIndicatorBorderColor : Project2010Colors.DisabledBorderColor;
		}

		private static void ResolveTaskAppearanceFinal_PercentCompleteBar(Task task, RoleState state, bool enabled, ref AppearanceData defaultAppearance)
		{
			defaultAppearance.BackColor = Project2010Colors.PercentCompleteBarGradientDark;
			defaultAppearance.BackColor2 = Project2010Colors.PercentCompleteBarGradientLight;
			defaultAppearance.BorderColor = Project2010Colors.PercentCompleteBarBorderColor;
			defaultAppearance.BackGradientStyle = GradientStyle.VerticalFromCenter;

			if (!enabled)
				defaultAppearance.BorderColor = Project2010Colors.DisabledBorderColor;

			defaultAppearance.BackColorDisabled = Project2010Colors.DisabledBackColor;
			defaultAppearance.BackColorDisabled2 = Project2010Colors.DisabledBackColor2;
		}

		private static void ResolveTaskAppearanceFinal_TaskBar(Task task, RoleState state, bool enabled, ref AppearanceData defaultAppearance)
		{
			// As in the other helpers, a null task resolves as a plain, non-summary task.
			bool isSummary = task != null ? task.IsSummary : false;
			Color backColor = isSummary ? Project2010Colors.SummaryBarBackColorGradientDark : Project2010Colors.TaskBarBackColorGradientDark;
			Color backColor2 = isSummary ? Project2010Colors.SummaryBarBackColorGradientLight : Project2010Colors.TaskBarBackColorGradientLight;
			Color borderColor = isSummary ? System.Drawing.Color.Black : Project2010Colors.TaskBarBorderColor;
			defaultAppearance.BackColor = backColor;
			defaultAppearance.BackColor2 = backColor2;
			defaultAppearance.BorderColor = borderColor;
			// Disabled task bars switch from a centre-out gradient to a plain vertical one in
			// addition to the disabled border.
			defaultAppearance.BackGradientStyle = enabled ? GradientStyle.VerticalFromCenter : GradientStyle.Vertical;

			if (!enabled)
				defaultAppearance.BorderColor = Project2010Colors.DisabledBorderColor;

			defaultAppearance.BackColorDisabled = Project2010Colors.DisabledBackColor;
			defaultAppearance.BackColorDisabled2 = Project2010Colors.DisabledBackColor2;
		}

        /// <summary>
        /// Returns the <see cref="TaskElement"/> for the specified ui role
        /// </summary>
        /// <param name="roleId">The ui role indicator</param>
        /// <returns>An instance of the element or null if the ui role does not have a corresponding value in <see cref="TaskElement"/></returns>
        internal TaskElement? ElementFromUIRole(GanttViewApplicationStylingRole roleId)
        {
            switch (roleId)
            {
                case GanttViewApplicationStylingRole.GanttViewTaskBarElement:
                case GanttViewApplicationStylingRole.GanttViewSummaryTaskBarElement:
                    return TaskElement.TaskBar;

                case GanttViewApplicationStylingRole.GanttViewTaskDeadlineIndicator:
                case GanttViewApplicationStylingRole.GanttViewSummaryTaskDeadlineIndicator:
                case GanttViewApplicationStylingRole.GanttViewMilestoneTaskDeadlineIndicator:
                    return TaskElement.DeadlineIndicator;

                case GanttViewApplicationStylingRole.GanttViewTaskDependencyLinkArrowLeft:
                    return TaskElement.LinkArrowLeft;

                case GanttViewApplicationStylingRole.GanttViewTaskDependencyLinkArrowRight:
                    return TaskElement.LinkArrowRight;

                case GanttViewApplicationStylingRole.GanttViewTaskDependencyLinkLine:
                    return TaskElement.LinkLine;

                case GanttViewApplicationStylingRole.GanttViewTaskEndIndicator:
                case GanttViewApplicationStylingRole.GanttViewSummaryTaskEndIndicator:
                    return TaskElement.EndIndicator;

                case GanttViewApplicationStylingRole.GanttViewTaskMilestoneIndicator:
                    return TaskElement.MilestoneIndicator;

                case GanttViewApplicationStylingRole.GanttViewTaskStartIndicator:
                case GanttViewApplicationStylingRole.GanttViewSummaryTaskStartIndicator:
                    return TaskElement.StartIndicator;

                case GanttViewApplicationStylingRole.GanttViewTaskPercentCompleteBar:
                case GanttViewApplicationStylingRole.GanttViewSummaryTaskPercentCompleteBar:
                    return TaskElement.PercentCompleteBar;

                default:
                    return null;
            }
        }

        /// <summary>
        /// Resolves with the plain task roles, neither summary nor milestone.
        /// </summary>
        internal static GanttViewApplicationStylingRole? RoleIdFromElement(TaskElement element)
        {
            return RoleIdFromElement(element, false, false);
        }

        /// <summary>
        /// Returns the <see cref="GanttViewApplicationStylingRole"/> that should be used for the specified <see cref="TaskElement"/>
        /// </summary>
        /// <param name="element">The task element</param>
        /// <param name="isSummary">Indicates if the current task is a summary</param>
        /// <param name="isMilestone">Indicates if the current task is represented as a milestone</param>
        /// <returns>An instance of role id or null if there is no corresponding role</returns>
        internal static GanttViewApplicationStylingRole? RoleIdFromElement(TaskElement element, bool isSummary, bool isMilestone)
        {
            switch (element)
            {
                case TaskElement.TaskBar:
                    if (isSummary) return GanttViewApplicationStylingRole.GanttViewSummaryTaskBarElement;
                    else return GanttViewApplicationStylingRole.GanttViewTaskBarElement;

                // Summary takes precedence over milestone when a task is both.
                case TaskElement.DeadlineIndicator:
                    if (isSummary) return GanttViewApplicationStylingRole.GanttViewSummaryTaskDeadlineIndicator;
                    else if (isMilestone) return GanttViewApplicationStylingRole.GanttViewMilestoneTaskDeadlineIndicator;
                    else return GanttViewApplicationStylingRole.GanttViewTaskDeadlineIndicator;

                case TaskElement.LinkArrowLeft:
                    return GanttViewApplicationStylingRole.GanttViewTaskDependencyLinkArrowLeft;

                case TaskElement.LinkArrowRight:
                    return GanttViewApplicationStylingRole.GanttViewTaskDependencyLinkArrowRight;

                case TaskElement.LinkLine:
                    return GanttViewApplicationStylingRole.GanttViewTaskDependencyLinkLine;

                case TaskElement.EndIndicator:
                    if (isSummary) return GanttViewApplicationStylingRole.GanttViewSummaryTaskEndIndicator;
                    else return GanttViewApplicationStylingRole.GanttViewTaskEndIndicator;

                case TaskElement.MilestoneIndicator:
                    return GanttViewApplicationStylingRole.GanttViewTaskMilestoneIndicator;

                case TaskElement.StartIndicator:
                    if (isSummary) return GanttViewApplicationStylingRole.GanttViewSummaryTaskStartIndicator;
                    else return GanttViewApplicationStylingRole.GanttViewTaskStartIndicator;

                case TaskElement.PercentCompleteBar:
                    if (isSummary) return GanttViewApplicationStylingRole.GanttViewSummaryTaskPercentCompleteBar;
                    else return GanttViewApplicationStylingRole.GanttViewTaskPercentCompleteBar;

                // Bar text shares one role across inside, left and right placement; summary takes
                // precedence over milestone.
                case TaskElement.BarTextInside:
                case TaskElement.BarTextLeft:
                case TaskElement.BarTextRight:
                    if (isSummary) return GanttViewApplicationStylingRole.GanttViewSummaryTaskBarText;
                    else if (isMilestone) return GanttViewApplicationStylingRole.GanttViewMilestoneTaskBarText;
                    else return GanttViewApplicationStylingRole.GanttViewTaskBarText;

                default:
                    return null;
            }
        }

        /// <summary>
        /// Returns the appearance for the specified element
        /// </summary>
        /// <param name="task">The task whose appearance is being returned</param>
        /// <param name="element">The task element</param>
        /// <param name="isSummary">Indicates whether or not the current task is being displayed as a summary.</param>
        /// <param name="isMilestone">Indicates whether or not the current task is being displayed as a milestone.</param>
        /// <returns>An appearance or a null reference if none has been initialized.</returns>
        public static AppearanceBase GetAppearance(Task task, TaskElement element, bool isSummary, bool isMilestone)
        {
            // get the func if it is available
            TimelineSettings ts = task.ShouldSerializeTimelineSettings() ? task.TimelineSettings : null;

            return GetAppearance(ts, element, isSummary, isMilestone);
        }

        /// <summary>
        /// Returns the appearance for the specified element.
        /// </summary>
        /// <param name="control">The gantt view control</param>
        /// <param name="element">The task element</param>
        /// <param name="isSummary">Indicates whether or not the current task is being displayed as a summary.</param>
        /// <param name="isMilestone">Indicates whether or not the current task is being displayed as a milestone.</param>
        /// <returns>An appearance or a null reference if none has been initialized.</returns>
        public static AppearanceBase GetAppearance(UltraGanttView control, TaskElement element, bool isSummary, bool isMilestone)
        {
            // The control's TimelineSettings are read directly, with no ShouldSerialize check,
            // unlike the task overload.
            TimelineSettings ts = control.TimelineSettings;

            return GetAppearance(ts, element, isSummary, isMilestone);
        }
/// <summary>
        /// Returns the appearance for the specified element.
        /// </summary>
        /// <param name="ts">The timeline settings</param>
        /// <param name="element">The task element</param>
        /// <param name="isSummary">Indicates whether or not the current task is being displayed as a summary.</param>
        /// <param name="isMilestone">Indicates whether or not the current task is being displayed as a milestone.</param>
        /// <returns>An appearance or a null reference if none has been initialized.</returns>
        public static AppearanceBase GetAppearance(TimelineSettings ts, TaskElement element, bool isSummary, bool isMilestone)
        {

            // get the bar settings
            BarSettingsMilestone bs = ts != null ? isSummary ? ts.ShouldSerializeBarSettingsSummary() ? ts.BarSettingsSummary : null :
                                                                isMilestone ? ts.ShouldSerializeBarSettingsMilestone() ? ts.BarSettingsMilestone : null :
                                                                ts.ShouldSerializeBarSettings() ? ts.BarSettings : null :
                                                                null;
            return GetAppearance(bs, element, isSummary, isMilestone);
        }

		private static AppearanceBase GetAppearance(BarSettingsMilestone ms, TaskElement element, bool isSummary, bool isMilestone)
		{
			// Start indicator, percent-complete bar and task bar exist only on BarSettings, so
			// milestone-only settings return null for those elements.
			BarSettings bs = ms as BarSettings;
			switch (element)
			{
				case TaskElement.DeadlineIndicator:
					return ms != null && ms.ShouldSerializeDeadlineIndicatorAppearance() ? ms.DeadlineIndicatorAppearance : null;
				case TaskElement.StartIndicator:
					return bs != null && bs.ShouldSerializeStartIndicatorAppearance() ? bs.StartIndicatorAppearance : null;
				case TaskElement.PercentCompleteBar:
					return bs != null && bs.ShouldSerializePercentCompleteBarAppearance() ? bs.PercentCompleteBarAppearance : null;

				// A milestone indicator shares the end indicator's appearance.
				case TaskElement.EndIndicator:
				case TaskElement.MilestoneIndicator:
					return ms != null && ms.ShouldSerializeEndIndicatorAppearance() ? ms.EndIndicatorAppearance : null;

				case TaskElement.BarTextLeft:
				case TaskElement.BarTextRight:
				case TaskElement.BarTextInside:
					return ms != null && ms.ShouldSerializeBarTextAppearance() ? ms.BarTextAppearance : null;

				case TaskElement.TaskBar:
					return bs != null && bs.ShouldSerializeBarAppearance() ? bs.BarAppearance : null;

				default:
					return null;
			}
		}

		#endregion //ResolveTaskAppearance

		#region Dispose

		/// <summary>
		/// Cleans up unmanaged resources held by an instance of this class.
		/// </summary>
		public override void Dispose()
		{
			// The handler is detached first so that a metrics change during teardown cannot touch
			// the cache.
			this.control.Metrics.PropertyChanged -= new EventHandler<PropertyChangedEventArgs>(OnControlPropertyChanged);
			// need to dispose of our cursors
			//
			if ( this.percentCompleteCursor != null )
			{
				this.percentCompleteCursor.Dispose();
				this.percentCompleteCursor = null;
			}

			if ( this.durationCursor != null )
			{
				this.durationCursor.Dispose();
				this.durationCursor = null;
			}

			if ( this.moveCursor != null )
			{
				this.moveCursor.Dispose();
				this.moveCursor = null;
			}

			if ( this.durationCursorStream != null )
			{
				this.durationCursorStream.Close();
				this.durationCursorStream.Dispose();
				this.durationCursorStream = null;
			}

			if ( this.percentCompleteCursorStream != null )
			{
				this.percentCompleteCursorStream.Close();
				this.percentCompleteCursorStream.Dispose();
				this.percentCompleteCursorStream = null;
			}

			if ( this.moveCursorStream != null )
			{
				this.moveCursorStream.Close();
				this.moveCursorStream.Dispose();
				this.moveCursorStream = null;
			}

			base.Dispose();
		}

		#endregion //Dispose

        #region MeasureCenterLabel

        internal Size MeasureBarText( Task task, TaskElement element, string text )
        {
            if ( this.cachedBarTextMeasurements == null )
                this.cachedBarTextMeasurements = new Dictionary<Task, TaskBarTextMeasurementInfo>();

            // if it is cached...
            TaskBarTextMeasurementInfo cachedInfo = null;
            // The cache holds one entry per task; a change of text evicts the old entry and
            // re-measures, so a string equal to the cached one under invariant comparison returns
            // the stored size.
            if ( this.cachedBarTextMeasurements.TryGetValue( task, out cachedInfo ) )
            {
                if ( string.Equals( cachedInfo.Text, text, StringComparison.InvariantCulture ))
                {
                    return cachedInfo.Size;
                }
                else
                    this.cachedBarTextMeasurements.Remove( task );
            } 

            AppearanceData appearance = new AppearanceData();
            AppearancePropFlags flags = AppearancePropFlags.FontData |
                    AppearancePropFlags.FontBold |
                    AppearancePropFlags.FontItalic |
                    AppearancePropFlags.FontUnderline;

            // resolve the appearance
            this.ResolveTaskAppearance(task, element, RoleState.Default, ref appearance, ref flags, true);

            // now get the measurement
            Size size = TimelineMetricsBase.MeasureString( this.control, text, appearance, true );

            // The entry was removed above when the text differed, so this Add cannot hit a
            // duplicate key; a null task would fail at TryGetValue, because Dictionary keys cannot
            // be null.
            this.cachedBarTextMeasurements.Add( task, new TaskBarTextMeasurementInfo( text, size ));

            // return the measurement
            return size;
        }

        /// <summary>
        /// Any metrics property change may affect text size, so the whole measurement cache is
        /// cleared rather than adjusted.
        /// </summary>
        private void OnControlPropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            if (this.cachedBarTextMeasurements != null)
                this.cachedBarTextMeasurements.Clear();
        }

        /// <summary>
        /// The text stored with a measured size, so that the cache can detect when a task's bar
        /// text has changed.
        /// </summary>
        internal class TaskBarTextMeasurementInfo
        {
            public string Text = string.Empty;
            public Size Size = Size.Empty;

            public TaskBarTextMeasurementInfo(string text, Size size)
            {
                this.Text = text;
                this.Size = size;
            }
        }


        #endregion //MeasureCenterLabel
    }
}
