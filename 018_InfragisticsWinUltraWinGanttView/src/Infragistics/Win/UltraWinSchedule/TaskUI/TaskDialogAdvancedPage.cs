/*
 * Lets a user view and edit a task's deadline, constraint type, constraint date and milestone flag
 * on one page of the task dialog. InitDialog must run first: it picks the constraint value list,
 * copies the current task's values into the editors, then sets localized texts, applies per-field
 * activation from the resolved task settings, and lays out the controls from measured text sizes.
 * Each editor's Validating handler writes its value straight to the dialog's CurrentTask, so
 * UpdateTask only checks that a task exists. The Paint handler draws separator lines at the
 * positions PositionChildControls computed, and AdjustFormForTouch re-runs that layout before
 * shifting rows for touch.
 */
using System;
using System.ComponentModel;
using System.Text;
using System.Windows.Forms;
using Infragistics.Shared;
using System.Drawing;
using Infragistics.Win.UltraWinSchedule.TaskUI;
using Infragistics.Win.UltraWinGanttView;
using Infragistics.Win.UltraWinSchedule;
using Infragistics.Win.UltraWinGrid;
using Infragistics.Win.UltraWinEditors;

namespace Infragistics.Win.UltraWinSchedule.TaskUI
{
    /// <summary>
    /// Task Dialog Advanced Page. This class allows for editing of advanced properties of tasks.
    /// </summary>
	[ToolboxItem(false)]
    internal class TaskDialogAdvancedPage : TaskDialogPageControl
    {

        #region Member Variables

        private System.ComponentModel.IContainer components;
        private Infragistics.Win.UltraWinEditors.UltraCheckEditor chkEditorMarkAsMilestone;
        private Infragistics.Win.UltraWinEditors.UltraComboEditor cbEditorConstraintType;
        private Infragistics.Win.Misc.UltraLabel lblConstrainTask;
        private Infragistics.Win.Misc.UltraLabel lblDeadline;
        private Infragistics.Win.Misc.UltraLabel lblConstraintType;
        private Infragistics.Win.Misc.UltraLabel lblConstraintDate;
		/// <summary>
		/// Shows the task's deadline; left empty when the task's Deadline is DateTime.MinValue.
		/// </summary>
		private UltraWinSchedule.UltraCalendarCombo calendarDeadline;
		/// <summary>
		/// Disabled for the AsSoonAsPossible and AsLateAsPossible constraints, which carry no date,
		/// and re-enabled by the ValueChanged handler when a dated constraint is picked.
		/// </summary>
		private UltraWinSchedule.UltraCalendarCombo calendarConstraintDate;

        #endregion // Member Variables

        #region Constructors

        /// <summary>
        /// Constructor.        
        /// </summary>
        public TaskDialogAdvancedPage()
            : base()
        {
			// Creates the controls and wires their Validating, ValueChanged and Paint handlers; no
			// task data is loaded until InitDialog.
			this.InitializeComponent();
		}

        #endregion // Constructors

        #region Methods

        #region Public
		/// <summary>
		/// Initialize the dialog.
		/// </summary>
		/// <param name="dialog">Task Dialog.</param>
		internal override void InitDialog(TaskDialog dialog)
		{
			base.InitDialog(dialog);

			UltraGanttView associatedGanttView = this.TaskDialog.GanttView;

			this.calendarConstraintDate.PreserveTimePortion = true;
			this.calendarDeadline.PreserveTimePortion = true;

			// When there is a Gantt view, the combo uses that view's column format for the same
			// field, so dates read the same here as in the view; with no view the format is null.
			this.calendarConstraintDate.Format = associatedGanttView != null ?
				associatedGanttView.GetColumnFormat(TaskField.ConstraintDateTime) :
				null;
			this.calendarDeadline.Format = associatedGanttView != null ?
				associatedGanttView.GetColumnFormat(TaskField.Deadline) :
				null;
			
			Task currentTask = dialog.CurrentTask;

			UltraCalendarInfo calendarInfo = dialog.CalendarInfo;
			
			//Populate ValueList for cbEditorConstraintType.
			if ( null != calendarInfo )
			{
				// Summary tasks get their own constraint list; new tasks (no ExistingTask) use the
				// regular list, and with no calendarInfo the combo's list is not set here.
				if (null != dialog.ExistingTask && dialog.ExistingTask.IsSummary)
				{
					cbEditorConstraintType.ValueList = calendarInfo.TaskContraintValueListSummary;
				}
				else
				{
					cbEditorConstraintType.ValueList = calendarInfo.TaskContraintValueList;
				}
			}            

			#region Sync UI to Task Properties

			if (null != currentTask)
			{
				// DateTime.MinValue marks "no deadline" and is shown as an empty combo rather than
				// as that date.
				this.calendarDeadline.Value = currentTask.Deadline == DateTime.MinValue ?
					null :
					(Object)currentTask.Deadline;

				// A new task starts with an empty constraint combo, which sends the check below to
				// its else branch and disables the date combo.
				if (dialog.ExistingTask == null)
				{
					this.cbEditorConstraintType.Value = null;
				}
				else if (dialog.ExistingTask.IsSummary == false)
				{
					this.cbEditorConstraintType.Value = currentTask.Constraint;
				}
				else
				{
					// reset constraint for summary tasks to the existing task constraint value
					this.cbEditorConstraintType.Value = dialog.ExistingTask.Constraint;
				}

				// Only constraints other than the two "as possible" ones carry a date; for example
				// an existing task with AsSoonAsPossible leaves the date combo disabled and does
				// not load ConstraintDateTime into it.
				if ( cbEditorConstraintType.Value != null &&
					 (TaskConstraint)cbEditorConstraintType.Value != TaskConstraint.AsLateAsPossible && 
					 (TaskConstraint)cbEditorConstraintType.Value != TaskConstraint.AsSoonAsPossible )
				{
					this.calendarConstraintDate.Value = currentTask.ConstraintDateTime;
				}
				else
				{
					this.calendarConstraintDate.Enabled = false;
				}

				// The checkbox shows MilestoneResolved, while its Validating handler writes
				// Milestone.
				this.chkEditorMarkAsMilestone.Checked = currentTask.MilestoneResolved;
			}
			else
			{
				this.chkEditorMarkAsMilestone.Checked = false;
			}

			#endregion // Sync UI to Task Properties

            // Order matters: texts must be set before PositionChildControls measures them, and the
            // activation settings run after the value sync so they can disable controls the sync
            // left enabled.
            InitializeLocalizableDialogStrings();
            InitializePropertiesOfChildControls();
            PositionChildControls();
        }

        /// <summary>
        /// Updates the current Task using values in form.
        /// </summary>
        /// <param name="exception">returns the exception that was raised if unable to update the task.</param>
        internal override bool UpdateTask(out Exception exception)
        {
			// Edits were already written to the task by the Validating handlers, so this returns
			// false only when there is no current task, and exception stays null in both cases.
			exception = null;
            Task currentTask = this.TaskDialog != null ? this.TaskDialog.CurrentTask : null;

            if (currentTask == null)
                return false;

			//No Explicit UPDATE required.

			return true;
		}

        /// <summary>
        /// Arranges the child controls.
        /// </summary>
        private void PositionChildControls()
        {
            // Supports fonts of varying height instead of assuming a given height for a font

            int horizontalMarginLeft = 17;
            // Worked example: if "Constrain Task" measures 80×15, the label is 86 wide at (17,11);
            // the deadline row sits at y = 11 + 15 + 15 = 41, x = 23; the constraint row sits 40
            // below at y = 81.
            int verticalMargin = 11;
            int linePadding = 3;
            int verticalSpacingFactor = 5;

            #region Constrain Task Label
            this.lblConstrainTask.Location = new Point(horizontalMarginLeft, verticalMargin);

            // Measure with a TextRenderer as a worst-case size, since the label's padding must be accounted for
            Size constrainTaskSizeToFit = TextRenderer.MeasureText(this.lblConstrainTask.Text, this.lblConstrainTask.Font);
            // Adds 6 pixels to the measured width so the label's own padding does not clip the
            // text.
            this.lblConstrainTask.Width = constrainTaskSizeToFit.Width + 2 * linePadding;
            this.lblConstrainTask.Height = constrainTaskSizeToFit.Height;
            #endregion // Constrain Task Label

            #region Deadline
            // The deadline row is indented 6 pixels from the header and placed 15 pixels below its
            // bottom.
            this.lblDeadline.Location = new Point(horizontalMarginLeft + 2 * linePadding, this.lblConstrainTask.Location.Y + this.lblConstrainTask.Height + 3 * verticalSpacingFactor );

            Size deadlineSizeToFit = TextRenderer.MeasureText(this.lblDeadline.Text, this.lblDeadline.Font);
            this.lblDeadline.Size = new Size(deadlineSizeToFit.Width + linePadding, deadlineSizeToFit.Height);

			// The calendar sits 3 pixels right of its label and 5 pixels higher than it.
			this.calendarDeadline.Location = new System.Drawing.Point(this.lblDeadline.Location.X + this.lblDeadline.Width + linePadding, this.lblDeadline.Location.Y - verticalSpacingFactor);
			#endregion // Deadline

			#region lblConstraintType
			this.lblConstraintType.Location = new Point(horizontalMarginLeft + 2 * linePadding, this.lblDeadline.Location.Y + 8 * verticalSpacingFactor);

            Size constraintTypeSizeToFit = TextRenderer.MeasureText(this.lblConstraintType.Text, this.lblConstraintType.Font);
            this.lblConstraintType.Size = new Size(constraintTypeSizeToFit.Width + 2 * linePadding, constraintTypeSizeToFit.Height);

            this.cbEditorConstraintType.Location = new Point(this.lblConstraintType.Location.X + this.lblConstraintType.Width + linePadding, this.lblConstraintType.Location.Y - verticalSpacingFactor);
			#endregion // lblConstraintType

			#region Constraint Date
			// Shares the constraint-type row's y and starts 6 pixels right of the combo's right
			// edge, so the combo must be placed first and its width drives this x.
			this.lblConstraintDate.Location = new Point(this.cbEditorConstraintType.Location.X + this.cbEditorConstraintType.Width + 2 * linePadding, this.lblDeadline.Location.Y + 8 * verticalSpacingFactor);

            Size constraintDateSizeToFit = TextRenderer.MeasureText(this.lblConstraintDate.Text, this.lblConstraintDate.Font);
            // Unlike the other labels, only the width is measured here; the height stays as the
            // label's current height.
            this.lblConstraintDate.Size = new Size(constraintDateSizeToFit.Width + 2 * linePadding, this.lblConstraintDate.Height);

			// Placed 3 pixels right of the constraint-date label and 5 pixels above it, matching
			// the other editor offsets.
			this.calendarConstraintDate.Location = new System.Drawing.Point(this.lblConstraintDate.Location.X + this.lblConstraintDate.Width + linePadding, this.lblConstraintDate.Location.Y - verticalSpacingFactor);
			#endregion // Constraint Date

			#region chkEditorMarkAsMilestone
			// The checkbox goes back to the unindented left margin, 20 pixels below the bottom of
			// the constraint-type label.
			this.chkEditorMarkAsMilestone.Location = new System.Drawing.Point(horizontalMarginLeft, this.lblConstraintType.Location.Y + this.lblConstraintType.Height + 4 * verticalSpacingFactor);

            Size markAsMilestoneSizeToFit = TextRenderer.MeasureText(this.chkEditorMarkAsMilestone.Text, this.chkEditorMarkAsMilestone.Font);
            this.chkEditorMarkAsMilestone.Size = new Size(
                markAsMilestoneSizeToFit.Width + 12 * linePadding, // The check adds some additional padding, so we need to compensate for greater width
                markAsMilestoneSizeToFit.Height + 2 * verticalSpacingFactor); // Some margin for border
			#endregion // chkEditorMarkAsMilestone
		}

        /// <summary>
        /// Adjust the form for smaller screen resolutions.
        /// </summary>
        /// <param name="touchenabled">whether touch-enabled or not</param>
        internal override void AdjustFormForTouch(bool touchenabled)
        {
            base.AdjustFormForTouch(touchenabled);

            // Suspends layout so the many location changes below do not each trigger a relayout.
            this.SuspendLayout();

            // Starts from the standard layout each time, so touch offsets are applied to a fresh
            // base and repeated calls do not pile up.
            this.PositionChildControls();

            // The early return resumes layout before leaving, as the touch path does at its end.
            if (!touchenabled)
            {
                this.ResumeLayout(true);
                return;
            }

            // Rows are restacked from each preceding control's actual bottom edge, so a taller
            // calendar combo pushes the rows below it down; for example a header at y 11 with
            // height 15 puts the deadline label at y 35 and its calendar at y 31.
            this.lblDeadline.Location = new Point(this.lblDeadline.Location.X, this.lblConstrainTask.Location.Y + this.lblConstrainTask.Height + 9);
            this.calendarDeadline.Location = new System.Drawing.Point(this.calendarDeadline.Location.X, this.lblConstrainTask.Location.Y + this.lblConstrainTask.Height + 5);

            this.lblConstraintType.Location = new System.Drawing.Point(this.lblConstraintType.Location.X, this.calendarDeadline.Location.Y + this.calendarDeadline.Height + 19);
            this.cbEditorConstraintType.Location = new System.Drawing.Point(this.cbEditorConstraintType.Location.X, this.calendarDeadline.Location.Y + this.calendarDeadline.Height + 15);

            // The constraint-date label stays on the constraint-type row, 1 pixel lower, with its
            // calendar 4 pixels above the label.
            this.lblConstraintDate.Location = new System.Drawing.Point(this.lblConstraintDate.Location.X, this.lblConstraintType.Location.Y + 1);
            this.calendarConstraintDate.Location = new System.Drawing.Point(this.calendarConstraintDate.Location.X, this.lblConstraintDate.Location.Y - 4);

            // The checkbox goes 25 pixels below the bottom of the constraint-date calendar.
            this.chkEditorMarkAsMilestone.Location = new System.Drawing.Point(this.chkEditorMarkAsMilestone.Location.X, this.calendarConstraintDate.Location.Y + this.calendarConstraintDate.Height + 25);

            this.ResumeLayout(true);
        }

        #endregion Public

        #region Private
        /// <summary>
        /// Method to initialize all string resources.
        /// </summary>
        private void InitializeLocalizableDialogStrings()
        {
            // These texts replace the designer defaults and must be set before layout, since
            // PositionChildControls sizes each label from its text.
            this.lblConstrainTask.Text = SR.GetString("TaskDialog_lblConstraintTask");
            this.lblDeadline.Text = SR.GetString("TaskDialog_lblDeadline");
            this.lblConstraintType.Text = SR.GetString("TaskDialog_lblConstraintType");
            this.lblConstraintDate.Text = SR.GetString("TaskDialog_lblConstraintDate");
            this.chkEditorMarkAsMilestone.Text = SR.GetString("TaskDialog_lblMilestone");
        }

        /// <summary>
        /// Method to Initialize the properties of all child controls.
        /// </summary>
        private void InitializePropertiesOfChildControls()
        {
			// on existing tasks do not update the contraint date to its
			// current value if no constraint is already applied
			// re-setting the date asssumes that the constraint is being applied
            if ( null != this.TaskDialog.ExistingTask )
            {
                if ( this.TaskDialog.ExistingTask.Constraint == TaskConstraint.AsLateAsPossible ||
                    this.TaskDialog.ExistingTask.Constraint == TaskConstraint.AsSoonAsPossible )
                {
                    this.calendarConstraintDate.Enabled = false;
                }
            }

            // With task settings off, all four editors are disabled and no per-field activation is
            // checked.
            if (!IsTaskSettingsEnabled)
            {
                this.calendarDeadline.Enabled = false;
                this.calendarConstraintDate.Enabled = false;
                this.cbEditorConstraintType.Enabled = false;
                this.chkEditorMarkAsMilestone.Enabled = false;
                return;
            }

            ResolvedTaskSettings settings = CurrentTaskResolvedTaskSettings;

            Activation deadlineActivation = settings.GetCellActivation(TaskField.Deadline);
            Activation constraintTypeActivation = settings.GetCellActivation(TaskField.Constraint);
            Activation constraintDateActivation = settings.GetCellActivation(TaskField.ConstraintDateTime);
            Activation isMilestoneActivation = settings.GetCellActivation(TaskField.Milestone);

            // Disabled and ActivateOnly make the calendar read-only, NoEdit disables it, and any
            // other value leaves it as it is; these switches only restrict a control and never
            // re-enable it.
            switch (deadlineActivation)
            {
                case Activation.Disabled:
                case Activation.ActivateOnly:
                    this.calendarDeadline.ReadOnly = true;
                    break;
                case Activation.NoEdit:
                    this.calendarDeadline.Enabled = false;
                    break;
            }

            switch (constraintTypeActivation)
            {
                case Activation.Disabled:
                case Activation.ActivateOnly:
                    this.cbEditorConstraintType.ReadOnly = true;
                    break;
                case Activation.NoEdit:
                    this.cbEditorConstraintType.Enabled = false;
                    break;
            }

            switch (constraintDateActivation)
            {
                case Activation.Disabled:
                case Activation.ActivateOnly:
                    this.calendarConstraintDate.ReadOnly = true;
                    break;
                case Activation.NoEdit:
                    this.calendarConstraintDate.Enabled = false;
                    break;
            }
            // The checkbox is disabled for all three restrictive activation values, rather than
            // made read-only as the other editors are.
            switch (isMilestoneActivation)
            {
                case Activation.Disabled:
                case Activation.ActivateOnly:
                case Activation.NoEdit:
                    this.chkEditorMarkAsMilestone.Enabled = false;
                    break;
                default:
                    break;
            }
		} 
        #endregion Private

        #endregion Methods
        #region EventHandlers

        /// <summary>
        /// Writes the deadline to the task as soon as the calendar validates; the sender check
        /// limits this to calendarDeadline. A failure is shown to the user, but e.Cancel is not
        /// set, so focus still moves on.
        /// </summary>
        private void calendarDeadline_Validating(object sender, System.ComponentModel.CancelEventArgs e)
        {
			UltraCalendarCombo calendarCombo = sender as UltraCalendarCombo;
            if (null != calendarCombo &&
				calendarCombo.Equals(this.calendarDeadline))
			{
				try
				{                   
					// The combo's value is converted by TaskDialog.GetValue; a conversion or
					// setter failure lands in the catch below.
					this.CurrentTask.Deadline = TaskDialog.GetValue( this.calendarDeadline);							
				}
				catch (Exception ex)
				{
					this.ShowError(ex.Message);
				}
			}
		}

        /// <summary>
        /// Same pattern as the deadline handler: it writes ConstraintDateTime on validation and
        /// shows any failure without cancelling focus change.
        /// </summary>
        private void calendarConstraintDate_Validating(object sender, System.ComponentModel.CancelEventArgs e)
        {
			UltraCalendarCombo calendarCombo = sender as UltraCalendarCombo;
            if (null != calendarCombo &&
				calendarCombo.Equals(this.calendarConstraintDate))
			{
				try
				{                   
					this.CurrentTask.ConstraintDateTime = TaskDialog.GetValue( this.calendarConstraintDate);
				}
				catch (Exception ex)
				{
					this.ShowError(ex.Message);
				}
			}
		}
        
        /// <summary>
        /// Event handler for cbEditorConstraintType's Validating event.
        /// </summary>
        /// <param name="sender">Sender</param>
        /// <param name="e">Event Arguments</param>
		private void cbEditorConstraintType_Validating(object sender, System.ComponentModel.CancelEventArgs e)
		{
			UltraComboEditor comboEditor = sender as UltraComboEditor;
			if (null != comboEditor && comboEditor.Equals(this.cbEditorConstraintType))
			{
				try
				{
					object value = this.cbEditorConstraintType.Value;

					// A value that is not a TaskConstraint, such as text typed into the combo or
					// an empty combo, leaves the task's constraint as it was, and the combo is then
					// reset to show it so the display matches the task.
					if (value is TaskConstraint)
						this.CurrentTask.Constraint = (TaskConstraint)value;

					if (!(value is TaskConstraint))
					{
						// This message is followed by resetting the combo, so an invalid entry
						// never stays on screen.
						this.ShowError(SR.GetString("TaskDialog_InvalidTaskContraint"));

						// reset the displayed value.
						this.cbEditorConstraintType.Value = this.CurrentTask.Constraint;
					}
				}
				catch (Exception ex)
				{
					this.ShowError(ex.Message);
				}
			}
		}

        /// <summary>
        /// Event handler for chkEditorMarkAsMilestone's Validating event.
        /// </summary>
        /// <param name="sender">Sender</param>
        /// <param name="e">Event Arguments</param>
		private void chkEditorMarkAsMilestone_Validating(object sender, System.ComponentModel.CancelEventArgs e)
		{
			UltraCheckEditor checkEditor = sender as UltraCheckEditor;
			if (null != checkEditor && checkEditor.Equals(this.chkEditorMarkAsMilestone))
			{
				try
				{
					// Only a fully Checked state marks a milestone; Unchecked and Indeterminate
					// both write false.
					this.CurrentTask.Milestone = this.chkEditorMarkAsMilestone.CheckState == CheckState.Checked;
				}
				catch (Exception ex)
				{
					this.ShowError(ex.Message);
				}
			}
		}

        /// <summary>
        /// Event handler for ValueChanged event of cbEditorConstraintType.
        /// </summary>
        /// <param name="sender">Sender</param>
        /// <param name="e">Event Arguments</param>
        private void cbEditorConstraintType_ValueChanged(object sender, EventArgs e)
        {
            // A dated constraint enables the date combo and reloads the task's current
            // ConstraintDateTime; an "as possible" constraint disables and clears it. Unboxing an
            // empty combo value throws, which the catch swallows, so the date combo is left
            // unchanged in that case.
            try
            {
                if ((TaskConstraint)this.cbEditorConstraintType.Value != TaskConstraint.AsLateAsPossible &&
                    (TaskConstraint)this.cbEditorConstraintType.Value != TaskConstraint.AsSoonAsPossible)
                {
                    this.calendarConstraintDate.Enabled = true;
                    // This reloads the date from the task; the new constraint itself reaches the
                    // task only when the combo validates.
                    this.calendarConstraintDate.Value = this.CurrentTask.ConstraintDateTime;
                }
                else
                {
                    this.calendarConstraintDate.Enabled = false;
                    this.calendarConstraintDate.Value = null;
                }
            }
            catch (Exception )
            {
                // Can't think of a scenario where this would happen, since we already parse the combo, but just in case
            }
        }

        /// <summary>
        /// Draws three light gray separator lines from the controls' current positions, so they
        /// follow both the font-based layout and the touch layout.
        /// </summary>
        private void TaskDialogAdvancedPage_Paint(object sender, System.Windows.Forms.PaintEventArgs e)
        {
            // Uses the Y property of the label locations so that the lines follow
            // the positions calculated for the current fonts

            int horizontalMarginLeft = 17;
            int linePadding = 3;
            int verticalSpacingFactor = 5;

            Pen dashedPen = new Pen(Color.LightGray);

            Graphics graphics = e.Graphics;

            // Lines stop 6 pixels short of the page's right edge.
            int rightEdge = this.Width - 2 * linePadding;

            #region Static Label Lines
            // The first line runs from 3 pixels right of the header label, at the label's vertical
            // middle.
            int constrainTaskRightEdgePlusPadding = this.lblConstrainTask.Location.X + this.lblConstrainTask.Width + linePadding;

            Point lineLeftPoint = new Point(constrainTaskRightEdgePlusPadding, this.lblConstrainTask.Location.Y + this.lblConstrainTask.Height / 2);
            Point lineRightPoint = new Point(rightEdge, this.lblConstrainTask.Location.Y + this.lblConstrainTask.Height / 2 );
            graphics.DrawLine(dashedPen, lineLeftPoint, lineRightPoint);

            // The second line runs 5 pixels below whichever is lower, the deadline label or its
            // calendar; for example bottoms at 56 and 57 put the line at y 62.
            lineLeftPoint = new Point(this.lblDeadline.Location.X, Math.Max( this.lblDeadline.Location.Y + this.lblDeadline.Height, this.calendarDeadline.Location.Y + this.calendarDeadline.Height) + 5);
            lineRightPoint = new Point(rightEdge - 2 * linePadding, Math.Max( this.lblDeadline.Location.Y + this.lblDeadline.Height, this.calendarDeadline.Location.Y + this.calendarDeadline.Height ) + 5 );
            graphics.DrawLine(dashedPen, lineLeftPoint, lineRightPoint);

            // The third line runs 10 pixels below the lower of the constraint-type label and
            // combo, starting at x 14.
            lineLeftPoint = new Point(horizontalMarginLeft - linePadding, Math.Max(this.lblConstraintType.Location.Y + this.lblConstraintType.Height, this.cbEditorConstraintType.Location.Y + this.cbEditorConstraintType.Height) + 2 * verticalSpacingFactor);
            lineRightPoint = new Point(rightEdge, Math.Max(this.lblConstraintType.Location.Y + this.lblConstraintType.Height, this.cbEditorConstraintType.Location.Y + this.cbEditorConstraintType.Height) + 2 * verticalSpacingFactor );
            graphics.DrawLine(dashedPen, lineLeftPoint, lineRightPoint);
            #endregion // Static Label Lines

            // The pen is created on each paint, so it is disposed here on each paint as well.
            dashedPen.Dispose();
        } 
        #endregion // EventHandlers

        #region Dispose

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #endregion // Dispose

        #region Component Designer generated code

        /// <summary>
        /// The sizes, positions and texts set here are overwritten by PositionChildControls and
        /// InitializeLocalizableDialogStrings once InitDialog runs; both calendars start with an
        /// empty value.
        /// </summary>
        private void InitializeComponent()
        {
            Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton dateButton1 = new Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton();
            Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton dateButton2 = new Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton();
            this.lblConstrainTask = new Infragistics.Win.Misc.UltraLabel();
            this.lblDeadline = new Infragistics.Win.Misc.UltraLabel();
            this.lblConstraintType = new Infragistics.Win.Misc.UltraLabel();
            this.lblConstraintDate = new Infragistics.Win.Misc.UltraLabel();
            this.chkEditorMarkAsMilestone = new Infragistics.Win.UltraWinEditors.UltraCheckEditor();
            this.cbEditorConstraintType = new Infragistics.Win.UltraWinEditors.UltraComboEditor();
            this.calendarDeadline = new Infragistics.Win.UltraWinSchedule.UltraCalendarCombo();
            this.calendarConstraintDate = new Infragistics.Win.UltraWinSchedule.UltraCalendarCombo();
            ((System.ComponentModel.ISupportInitialize)(this.chkEditorMarkAsMilestone)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbEditorConstraintType)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.calendarDeadline)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.calendarConstraintDate)).BeginInit();
            this.SuspendLayout();
            // 
            // lblConstrainTask
            // 
            this.lblConstrainTask.Location = new System.Drawing.Point(17, 11);
            this.lblConstrainTask.Name = "lblConstrainTask";
            this.lblConstrainTask.Size = new System.Drawing.Size(89, 17);
            this.lblConstrainTask.TabIndex = 21;
            this.lblConstrainTask.Text = "Constrain Task";
            // 
            // lblDeadline
            // 
            this.lblDeadline.Location = new System.Drawing.Point(30, 37);
            this.lblDeadline.Name = "lblDeadline";
            this.lblDeadline.Size = new System.Drawing.Size(57, 17);
            this.lblDeadline.TabIndex = 22;
            this.lblDeadline.Text = "Deadline:";
            // 
            // lblConstraintType
            // 
            this.lblConstraintType.Location = new System.Drawing.Point(30, 73);
            this.lblConstraintType.Name = "lblConstraintType";
            this.lblConstraintType.Size = new System.Drawing.Size(86, 17);
            this.lblConstraintType.TabIndex = 24;
            this.lblConstraintType.Text = "Constraint type:";
            // 
            // lblConstraintDate
            // 
            this.lblConstraintDate.Location = new System.Drawing.Point(316, 74);
            this.lblConstraintDate.Name = "lblConstraintDate";
            this.lblConstraintDate.Size = new System.Drawing.Size(86, 17);
            this.lblConstraintDate.TabIndex = 27;
            this.lblConstraintDate.Text = "Constraint date:";
            // 
            // chkEditorMarkAsMilestone
            // 
            this.chkEditorMarkAsMilestone.Location = new System.Drawing.Point(30, 115);
            this.chkEditorMarkAsMilestone.Name = "chkEditorMarkAsMilestone";
            this.chkEditorMarkAsMilestone.Size = new System.Drawing.Size(250, 20);
            this.chkEditorMarkAsMilestone.TabIndex = 3;
            this.chkEditorMarkAsMilestone.Text = "Mark task as milestone";
            this.chkEditorMarkAsMilestone.Validating += new System.ComponentModel.CancelEventHandler(this.chkEditorMarkAsMilestone_Validating);
            // 
            // cbEditorConstraintType
            // 
            this.cbEditorConstraintType.Location = new System.Drawing.Point(116, 69);
            this.cbEditorConstraintType.Name = "cbEditorConstraintType";
            this.cbEditorConstraintType.Size = new System.Drawing.Size(173, 21);
            this.cbEditorConstraintType.TabIndex = 1;
            this.cbEditorConstraintType.Validating += new System.ComponentModel.CancelEventHandler(this.cbEditorConstraintType_Validating);
            this.cbEditorConstraintType.ValueChanged += new System.EventHandler(this.cbEditorConstraintType_ValueChanged);
            // 
            // calendarDeadline
            // 
            this.calendarDeadline.DateButtons.Add(dateButton1);
            this.calendarDeadline.Location = new System.Drawing.Point(116, 33);
            this.calendarDeadline.Name = "calendarDeadline";
            this.calendarDeadline.NonAutoSizeHeight = 21;
            this.calendarDeadline.Size = new System.Drawing.Size(286, 21);
            this.calendarDeadline.TabIndex = 0;
            this.calendarDeadline.Value = "";
            this.calendarDeadline.Validating += new System.ComponentModel.CancelEventHandler(this.calendarDeadline_Validating);
            // 
            // calendarConstraintDate
            // 
            this.calendarConstraintDate.DateButtons.Add(dateButton2);
            this.calendarConstraintDate.Location = new System.Drawing.Point(407, 70);
            this.calendarConstraintDate.Name = "calendarConstraintDate";
            this.calendarConstraintDate.NonAutoSizeHeight = 21;
            this.calendarConstraintDate.Size = new System.Drawing.Size(192, 21);
            this.calendarConstraintDate.TabIndex = 2;
            this.calendarConstraintDate.Value = "";
            this.calendarConstraintDate.Validating += new System.ComponentModel.CancelEventHandler(this.calendarConstraintDate_Validating);
            // 
            // TaskDialogAdvancedPage
            // 
            this.Controls.Add(this.calendarConstraintDate);
            this.Controls.Add(this.calendarDeadline);
            this.Controls.Add(this.cbEditorConstraintType);
            this.Controls.Add(this.chkEditorMarkAsMilestone);
            this.Controls.Add(this.lblConstraintDate);
            this.Controls.Add(this.lblConstraintType);
            this.Controls.Add(this.lblDeadline);
            this.Controls.Add(this.lblConstrainTask);
            this.Name = "TaskDialogAdvancedPage";
            this.Size = new System.Drawing.Size(630, 260);
            this.Paint += new System.Windows.Forms.PaintEventHandler(this.TaskDialogAdvancedPage_Paint);
            ((System.ComponentModel.ISupportInitialize)(this.chkEditorMarkAsMilestone)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbEditorConstraintType)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.calendarDeadline)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.calendarConstraintDate)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion // Component Designer generated code
    }
}
