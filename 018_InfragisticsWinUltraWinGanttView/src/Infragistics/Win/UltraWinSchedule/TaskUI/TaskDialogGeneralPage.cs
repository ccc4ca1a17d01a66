/*
 * Hosts a task dialog page that shows a task's percent complete, start date and finish date, and
 * writes edits back to the task. InitDialog loads the controls from the dialog's current task,
 * taking percent complete from the existing task when there is one. It then applies localized
 * label text, applies the resolved task settings and lays the controls out, in that order. The
 * Validating handlers write each edit to CurrentTask and then reload the controls from it, so the
 * controls show the values the task actually kept. The Paint handler draws its separator lines
 * from the label and combo positions that PositionChildControls and AdjustFormForTouch set.
 */
namespace Infragistics.Win.UltraWinSchedule.TaskUI
{
    using System;
    using System.ComponentModel;
    using System.Diagnostics;
    using System.Drawing;
    using System.Globalization;
    using System.Windows.Forms;
    using System.Resources;

    using Infragistics;
    using Infragistics.Shared;

    using Infragistics.Win;

    using Infragistics.Win.UltraWinSchedule;
    using UGV = Infragistics.Win.UltraWinGanttView;
    using UG = Infragistics.Win.UltraWinGrid;
    using Infragistics.Win.Misc;
    using Infragistics.Win.UltraWinEditors;
    using Infragistics.Win.UltraWinMaskedEdit;

    using T = TaskDialog;

    /// <summary>
    /// Hidden from the toolbox. The fields below are created in InitializeComponent and only get
    /// task values once InitDialog runs.
    /// </summary>
    [ToolboxItem(false)]
    internal class TaskDialogGeneralPage : TaskDialogPageControl
    {
        #region Private Members
        private System.ComponentModel.IContainer components;
        /// <summary>
        /// Set up in InitializeComponent as a Double editor limited to 0 to 100, with a percent
        /// mask and a spin step of 5.
        /// </summary>
        private UltraNumericEditor numEditorPercentageComplete;
        private UltraLabel lblPercentageComplete;
        private UltraLabel lblDates;
        private UltraLabel lblStartDate;
        private UltraLabel lblFinish;
        /// <summary>
        /// Both date combos share the ValidateInput handler, which tells them apart by comparing
        /// the sender against these fields.
        /// </summary>
        private UltraCalendarCombo calendarStartDate;
        private UltraCalendarCombo calendarEndDate;


        #endregion // Private Members

        #region Constructor

        /// <summary>
        /// Only builds the controls; values, labels, enabled state and layout are left to
        /// InitDialog.
        /// </summary>
        public TaskDialogGeneralPage()
        {
            // This call is required by the Designer.
            InitializeComponent();
        }

        #endregion // Constructor

        #region Base Class Overrides

        #region InitDialog
        /// <summary>
        /// Initializes controls that involve user interaction.
        /// </summary>
        /// <param name="dialog">The parent <see cref="Infragistics.Win.UltraWinSchedule.TaskUI.TaskDialog"/>.</param>
        internal override void InitDialog(TaskDialog dialog)
        {
            // Base initialization runs before this page reads this.TaskDialog on the next lines.
            base.InitDialog(dialog);

            // initialize our Calendar edit controls formatting
            //
            UGV.UltraGanttView ganttView = this.TaskDialog.GanttView;

			this.calendarStartDate.PreserveTimePortion = true;
			this.calendarEndDate.PreserveTimePortion = true;

            // With no GanttView, the null-conditional leaves Format null on both combos.
            this.calendarStartDate.Format = ganttView?.GetColumnFormat(TaskField.StartDateTime);
            this.calendarEndDate.Format = ganttView?.GetColumnFormat(TaskField.EndDateTime);

            // With no current task, the controls keep their designer values, but the strings,
            // settings and layout steps below still run.
            Task task = dialog.CurrentTask;
            if (task is not null)
            {
                calendarStartDate.Value = task.StartDateTime;
                calendarEndDate.Value = task.EndDateTimeResolved;

                Task existingTask = dialog?.ExistingTask;
                // Summary tasks get read-only dates here. InitializePropertiesOfChildControls only
                // ever disables controls, so it cannot re-enable them.
                if (existingTask is not null && existingTask.IsSummary)
                {
                    this.calendarStartDate.Enabled = false;
                    this.calendarEndDate.Enabled = false;
                }

                if (existingTask is not null)
                {
                    // PercentComplete is cast to double because the editor's NumericType is
                    // Double.
                    this.numEditorPercentageComplete.Value = (double)existingTask.PercentComplete;

                    // if the user comes to the general page or scrolls the page ahead, initialize the back end data.
                    // we will initialize the values if the user directly clicks the OK button
                    task.PercentComplete = existingTask.PercentComplete;
                }
                else
                {
                    this.numEditorPercentageComplete.Value = (double)task.PercentComplete;
                }
            }

            // Strings must be set before PositionChildControls, because it sizes the labels by
            // measuring their current text.
            this.InitializeLocalizableDialogStrings();
            this.InitializePropertiesOfChildControls();
            this.PositionChildControls();
        }

        /// <summary>
        /// Reloads all three controls from the task, overwriting whatever the user typed. Only the
        /// task argument is read.
        /// </summary>
        private void SyncControlValues(TaskDialog dialog, Task task, bool includeDuration)
        {
            this.calendarStartDate.Value = task.StartDateTime;
            this.calendarEndDate.Value = task.EndDateTimeResolved;
            this.numEditorPercentageComplete.Value = (double)task.PercentComplete;
        }
        #endregion // InitDialog

        #region OnDurationValidated
        /// <summary>
        /// Reloads this page from this.CurrentTask so its dates and percent match the task once a
        /// duration change has been validated.
        /// </summary>
        internal override void OnDurationValidated()
        {
            this.SyncControlValues(this.TaskDialog, this.CurrentTask, false);
        }
        #endregion // OnDurationValidated

        #region UpdateTask
        /// <summary>
        /// Responds to changes made by the user to bring changes back to the task object.
        /// </summary>
        /// <param name="exception">Exception that is outside of validate scope that is generated during setting up back end data.</param>
        /// <returns>True to continue, False to cancel.</returns>
        internal override bool UpdateTask(out Exception exception)
        {
            // Edits reach the task in the Validating handlers, so this only checks that a current
            // task exists. It returns false only when there is none and never sets an exception.
            exception = null;

            TaskDialog dialog = this.TaskDialog;
            Task task = dialog?.CurrentTask;
            if (task == null)
            {
                return false;
            }
            
            return true;
        }
        #endregion // UpdateTask

        #region AdjustFormForTouch
        internal override void AdjustFormForTouch(bool touchenabled)
        {
            base.AdjustFormForTouch(touchenabled);

            // Layout is suspended so the moves below are applied together when ResumeLayout(true)
            // runs.
            this.SuspendLayout();
            // Resets to the standard layout first; touch mode then widens the editor and re-stacks
            // the rows from there.
            this.PositionChildControls();

            if (!touchenabled)
            {
                // 79 matches the width the designer gives the editor.
                this.numEditorPercentageComplete.Width = 79;
            }
            else
            {
                this.numEditorPercentageComplete.Width = 134;

                // Example: with the editor at Y 7 and the designer height of 21, Dates lands at 7
                // + 21 + 6 = 34. The start row then goes 9 below the Dates label. In touch mode
                // both labels and both combos share that Y, whereas the standard layout puts the
                // combos 5 above their labels.
                this.lblDates.Location = new Point(this.lblDates.Location.X, this.numEditorPercentageComplete.Location.Y + this.numEditorPercentageComplete.Height + 6);
                this.lblStartDate.Location = new Point(this.lblStartDate.Location.X, this.lblDates.Location.Y + this.lblDates.Height + 9);
                this.calendarStartDate.Location = new Point(this.calendarStartDate.Location.X, this.lblStartDate.Location.Y);
                this.lblFinish.Location = new Point(this.lblFinish.Location.X, this.lblStartDate.Location.Y);
                this.calendarEndDate.Location = new Point(this.calendarEndDate.Location.X, this.lblFinish.Location.Y);
            }

            this.ResumeLayout(true);
        }
        #endregion AdjustFormForTouch
        
        #endregion Base Class Overrides

        #region Private Methods
        #region InitializeLocalizableDialogStrings
        private void InitializeLocalizableDialogStrings()
        {
            this.lblDates.Text = Infragistics.Shared.SR.GetString("TaskDialog_lblDates");
            this.lblPercentageComplete.Text = Infragistics.Shared.SR.GetString("TaskDialog_lblPrecentageComplete");
            this.lblStartDate.Text = Infragistics.Shared.SR.GetString("TaskDialog_lblStartDate");
            this.lblFinish.Text = Infragistics.Shared.SR.GetString("TaskDialog_lblEndDate");
        }
        #endregion InitializeLocalizableDialogStrings

        #region ValidateInput
        /// <summary>
        /// Validation is never cancelled. If the task throws, ShowError reports it and the combo
        /// keeps the user's text, because the resync after the try block is skipped.
        /// </summary>
        private void ValidateInput(object sender, System.ComponentModel.CancelEventArgs e)
        {
            UltraCalendarCombo calendar = sender as UltraCalendarCombo;
            // The assert only fires in debug builds. A sender that is not a combo makes
            // calendar.Equals throw, and the catch below reports that error.
            Debug.Assert(calendar != null);

            try
            {
                if (calendar.Equals(this.calendarStartDate))
                {
                    // The task may store a different value than the one assigned; reading it back
                    // and comparing detects this, and the combo is reset to what the task kept.
                    CurrentTask.StartDateTime = TaskDialog.GetValue(this.calendarStartDate);
                    // If we were unable to parse the start date, reset the value
                    if (this.CurrentTask.StartDateTime != TaskDialog.GetValue(this.calendarStartDate))
                    {
                        this.calendarStartDate.Value = this.CurrentTask.StartDateTime;
                    }
                }
                else if (calendar.Equals(this.calendarEndDate))
                {
                    DateTime endDateTime = TaskDialog.GetValue(this.calendarEndDate);

                    // The end check compares EndDateTimeResolved but resets the combo to
                    // EndDateTime. SyncControlValues below then reloads the combo with
                    // EndDateTimeResolved anyway.
                    this.CurrentTask.SetEndDateTime(endDateTime, true);
                    // If we were unable to parse the end date, reset the value
                    if (this.CurrentTask.EndDateTimeResolved != TaskDialog.GetValue(this.calendarEndDate))
                    {
                        this.calendarEndDate.Value = this.CurrentTask.EndDateTime;
                    }
                }
                
                // Refreshes all three controls, because changing one date on the task can change
                // the other date or the percent.
                this.SyncControlValues(this.TaskDialog, this.CurrentTask, true);
            }
            catch (Exception exp)
            {
                this.ShowError(exp.Message);
            }
        }
        #endregion // ValidateInput


        #region numEditorPercentageComplete_Validating
        /// <summary>
        /// Runs when the percent editor loses focus and copies its value to CurrentTask. Validation
        /// is never cancelled; on failure focus is pushed back to the editor.
        /// </summary>
        private void numEditorPercentageComplete_Validating(object sender, CancelEventArgs e)
        {
            UltraNumericEditor editor = sender as UltraNumericEditor;
            if (editor != null)
            {
                Task existingTask = this.TaskDialog != null ? this.TaskDialog.ExistingTask : null;
                // For a summary task, the editor is reset to the existing value before the
                // assignment below. CurrentTask therefore gets that original value back, for
                // example 40 after the user typed 75.
                if (existingTask is not null && existingTask.IsSummary)
                {
                    this.ShowError(Infragistics.Shared.SR.GetString("SummaryTaskException_CannotSetPercentComplete"));
                    this.numEditorPercentageComplete.Value = (double)existingTask.PercentComplete;
                }                

                try
                {
                    // Try to set the value for current task's percent complete
                    this.CurrentTask.PercentComplete = (float)((double)this.numEditorPercentageComplete.Value);
                }
                catch (Exception exp)
                {
                    this.ShowError(exp.Message);
                    this.numEditorPercentageComplete.Focus();
                }
            }
        }
        #endregion numEditorPercentageComplete

        #region InitializePropertiesOfChildControls
        /// <summary>
        /// Maps each field's grid Activation onto its control. ActivateOnly and NoEdit make it
        /// read-only, Disabled disables it, and any other value leaves the control as it is. When
        /// task settings are not enabled, all three controls are disabled.
        /// </summary>
        private void InitializePropertiesOfChildControls()
        {
            // resolved task settings.
            //
            if (!this.IsTaskSettingsEnabled)
            {
                numEditorPercentageComplete.Enabled = false;
                this.calendarStartDate.Enabled = false;
                this.calendarEndDate.Enabled = false;
            }
            else
            {
                UGV.ResolvedTaskSettings tSettings = this.CurrentTaskResolvedTaskSettings;
                
                UG.Activation percentCompleteActivation = tSettings.GetCellActivation(TaskField.PercentComplete);
                UG.Activation startDateActivation = tSettings.GetCellActivation(TaskField.StartDateTime);
                UG.Activation endDateActivation = tSettings.GetCellActivation(TaskField.EndDateTime);

                switch (percentCompleteActivation)
                {
                    case UG.Activation.ActivateOnly:
						this.numEditorPercentageComplete.ReadOnly = true;
                        break;
                    case UG.Activation.Disabled:
                        this.numEditorPercentageComplete.Enabled = false;
                        break;
                    case UG.Activation.NoEdit:
                        this.numEditorPercentageComplete.ReadOnly = true;
                        break;
                }

                switch (startDateActivation)
                {
                    case UG.Activation.ActivateOnly:
                        this.calendarStartDate.ReadOnly = true;
                        break;
                    case UG.Activation.Disabled:
                        this.calendarStartDate.Enabled = false;
                        break;
                    case UG.Activation.NoEdit:
                        this.calendarStartDate.ReadOnly = true;
                        break;
                }

                switch (endDateActivation)
                {
                    case UG.Activation.ActivateOnly:
                        this.calendarEndDate.ReadOnly = true;
                        break;
                    case UG.Activation.Disabled:
                        this.calendarEndDate.Enabled = false;
                        break;
                    case UG.Activation.NoEdit:
                        this.calendarEndDate.ReadOnly = true;
                        break;
                }
            }
        }
        #endregion // InitializePropertiesOfChildControls

        #region PositionChildControls
        /// <summary>
        /// Lays out the page from measured label text, overriding the designer positions. Each
        /// label is its text width plus 6, and the gaps are 3 or 6.
        /// </summary>
        private void PositionChildControls()
        {
            int leftPadding = 17;
            int topPadding = 11;
            int leftMargin = 7;
            int topMargin = 5;
            int ctrlMargin = 3;
                        
            // set percent complete label
            this.lblPercentageComplete.Location = new Point(leftPadding, topPadding);
            System.Drawing.Size tCPctSize = System.Windows.Forms.TextRenderer.MeasureText(this.lblPercentageComplete.Text, this.lblPercentageComplete.Font);
            this.lblPercentageComplete.Width = tCPctSize.Width + 2 * ctrlMargin;
            this.lblPercentageComplete.Height = tCPctSize.Height;
            
            // set percent complete editor
            this.numEditorPercentageComplete.Location = new Point(this.lblPercentageComplete.Location.X + this.lblPercentageComplete.Width + ctrlMargin, leftMargin);

            // set dates frame
            this.lblDates.Location = new Point(leftPadding, this.lblPercentageComplete.Location.Y + this.lblPercentageComplete.Height + 2 * topMargin);
            this.lblDates.Size = System.Windows.Forms.TextRenderer.MeasureText(this.lblDates.Text, this.lblDates.Font);

            // set start date & it's label
            this.lblStartDate.Location = new Point(leftPadding + 2 * ctrlMargin, this.lblDates.Location.Y + this.lblDates.Height + 3 * topMargin);
            System.Drawing.Size tStartDateSize = System.Windows.Forms.TextRenderer.MeasureText(this.lblStartDate.Text, this.lblStartDate.Font);
            // Only the width is measured; the start label keeps its existing height, while the
            // finish label below takes its measured height.
            this.lblStartDate.Size = new Size(tStartDateSize.Width + 2 * ctrlMargin, this.lblStartDate.Height);
            this.calendarStartDate.Location = new Point(this.lblStartDate.Location.X + this.lblStartDate.Width + 2 * ctrlMargin, this.lblStartDate.Location.Y - topMargin);
            
            // The end combo is right-aligned 18 in from the page edge. With the designer's 630
            // width and 187-wide combo, X = 630 − 18 − 187 = 425.
            this.calendarEndDate.Location = new Point(this.Width - 6 * ctrlMargin - this.calendarEndDate.Width, this.lblStartDate.Location.Y - topMargin);
            
            // set finish & it's label
            System.Drawing.Size lblFinishSize = System.Windows.Forms.TextRenderer.MeasureText(this.lblFinish.Text, this.lblFinish.Font);
            this.lblFinish.Size = new Size(lblFinishSize.Width + 2 * ctrlMargin, lblFinishSize.Height);
            // The finish label ends 6 left of the end combo, so its X depends on the end combo
            // already being placed.
            this.lblFinish.Location = new Point(this.calendarEndDate.Location.X - 2 * ctrlMargin - this.lblFinish.Width, this.lblDates.Location.Y + this.lblDates.Height + 3 * topMargin);
        }
        #endregion // PositionChildControls

        #region TaskDialogGeneralPage_Paint
        /// <summary>
        /// Draws two light grey lines, ending 6 short of the right edge. The first starts 6 past
        /// the Dates label, at the label's vertical middle. The second starts at X 17, 15 below the
        /// lower of the start label and the start combo.
        /// </summary>
        private void TaskDialogGeneralPage_Paint(object sender, PaintEventArgs e)
        {
            int dialogXMargin = 17;
            int dialogYMargin = 3;
            int topPadding = 5;

            // Create grey line for "Dates" group box
            Pen lightGreyPen = new Pen(Color.LightGray);

            Graphics g = e.Graphics;

            // Despite its name, dialogYMargin (3) is used horizontally here.
            int width = this.Width - 2 * dialogYMargin;
            int endPointOfLabel = this.lblDates.Location.X + this.lblDates.Width + 2 * dialogYMargin;

            Point p1 = new Point(endPointOfLabel, this.lblDates.Location.Y + this.lblDates.Height / 2);
            Point p2 = new Point(width, this.lblDates.Location.Y + this.lblDates.Height / 2);

            g.DrawLine(lightGreyPen, p1, p2);

            // Create another line at the left bottom of Label "Start"
            Point startLineP1 = new Point(dialogXMargin, Math.Max(this.lblStartDate.Location.Y + this.lblStartDate.Height, this.calendarStartDate.Location.Y + this.calendarStartDate.Height) + 3 * topPadding);
            Point startLineP2 = new Point(width, Math.Max(this.lblStartDate.Location.Y + this.lblStartDate.Height, this.calendarStartDate.Location.Y + this.calendarStartDate.Height) + 3 * topPadding);
            g.DrawLine(lightGreyPen, startLineP1, startLineP2);

            lightGreyPen.Dispose();
        }
        #endregion // TaskDialogGeneralPage_Paint
        #endregion // Private Methods


        #region Dispose
        /// <summary>
        /// Disposes the designer's component container, if one was created, before the base
        /// disposal.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                if (this.components != null)
                {
                    this.components.Dispose();
                }
            }
            base.Dispose(disposing);
        }
        #endregion // Dispose

        #region Component Designer generated code
        /// <summary>
        /// Designer-built controls. Most sizes and positions set here are replaced when InitDialog
        /// calls PositionChildControls. The handlers wired here connect the percent editor, both
        /// date combos and the page's Paint event to the methods above.
        /// </summary>
        private void InitializeComponent()
        {
			Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton dateButton3 = new Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton();
			Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton dateButton4 = new Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton();
			this.numEditorPercentageComplete = new Infragistics.Win.UltraWinEditors.UltraNumericEditor();
			this.lblPercentageComplete = new Infragistics.Win.Misc.UltraLabel();
			this.lblDates = new Infragistics.Win.Misc.UltraLabel();
			this.lblStartDate = new Infragistics.Win.Misc.UltraLabel();
			this.lblFinish = new Infragistics.Win.Misc.UltraLabel();
			this.calendarStartDate = new Infragistics.Win.UltraWinSchedule.UltraCalendarCombo();
			this.calendarEndDate = new Infragistics.Win.UltraWinSchedule.UltraCalendarCombo();
			((System.ComponentModel.ISupportInitialize)(this.numEditorPercentageComplete)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.calendarStartDate)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.calendarEndDate)).BeginInit();
			this.SuspendLayout();
			// 
			// numEditorPercentageComplete
			// 
			this.numEditorPercentageComplete.FormatString = "";
			this.numEditorPercentageComplete.Location = new System.Drawing.Point(141, 7);
			this.numEditorPercentageComplete.MaskInput = "nnn.n\\%";
			this.numEditorPercentageComplete.MaxValue = ((object)(100));
			this.numEditorPercentageComplete.MinValue = ((object)(0));
			this.numEditorPercentageComplete.Name = "numEditorPercentageComplete";
			this.numEditorPercentageComplete.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double;
			this.numEditorPercentageComplete.PromptChar = ' ';
			this.numEditorPercentageComplete.Size = new System.Drawing.Size(79, 21);
			this.numEditorPercentageComplete.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always;
			this.numEditorPercentageComplete.SpinIncrement = ((object)(5));
			this.numEditorPercentageComplete.TabIndex = 0;
			this.numEditorPercentageComplete.Validating += new System.ComponentModel.CancelEventHandler(this.numEditorPercentageComplete_Validating);
			// 
			// lblPercentageComplete
			// 
			this.lblPercentageComplete.Location = new System.Drawing.Point(17, 11);
			this.lblPercentageComplete.Name = "lblPercentageComplete";
			this.lblPercentageComplete.Size = new System.Drawing.Size(124, 23);
			this.lblPercentageComplete.TabIndex = 1;
			this.lblPercentageComplete.Text = "Percentage Complete:";
			// 
			// lblDates
			// 
			this.lblDates.Location = new System.Drawing.Point(17, 34);
			this.lblDates.Name = "lblDates";
			this.lblDates.Size = new System.Drawing.Size(40, 17);
			this.lblDates.TabIndex = 8;
			this.lblDates.Text = "Dates";
			// 
			// lblStartDate
			// 
			this.lblStartDate.Location = new System.Drawing.Point(30, 60);
			this.lblStartDate.Name = "lblStartDate";
			this.lblStartDate.Size = new System.Drawing.Size(34, 17);
			this.lblStartDate.TabIndex = 9;
			this.lblStartDate.Text = "Start:";
			// 
			// lblFinish
			// 
			this.lblFinish.Location = new System.Drawing.Point(324, 60);
			this.lblFinish.Name = "lblFinish";
			this.lblFinish.Size = new System.Drawing.Size(40, 17);
			this.lblFinish.TabIndex = 11;
			this.lblFinish.Text = "Finish:";
			// 
			// calendarStartDate
			// 
			this.calendarStartDate.DateButtons.Add(dateButton3);
			this.calendarStartDate.Location = new System.Drawing.Point(70, 57);
			this.calendarStartDate.Name = "calendarStartDate";
			this.calendarStartDate.NonAutoSizeHeight = 21;
			this.calendarStartDate.Size = new System.Drawing.Size(187, 21);
			this.calendarStartDate.TabIndex = 44;
			this.calendarStartDate.Value = "";
			this.calendarStartDate.Validating += new System.ComponentModel.CancelEventHandler(this.ValidateInput);
			// 
			// calendarEndDate
			// 
			this.calendarEndDate.DateButtons.Add(dateButton4);
			this.calendarEndDate.Location = new System.Drawing.Point(370, 57);
			this.calendarEndDate.Name = "calendarEndDate";
			this.calendarEndDate.NonAutoSizeHeight = 21;
			this.calendarEndDate.Size = new System.Drawing.Size(187, 21);
			this.calendarEndDate.TabIndex = 45;
			this.calendarEndDate.Value = "";
			this.calendarEndDate.Validating += new System.ComponentModel.CancelEventHandler(this.ValidateInput);
			// 
			// TaskDialogGeneralPage
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.Controls.Add(this.calendarEndDate);
			this.Controls.Add(this.calendarStartDate);
			this.Controls.Add(this.lblFinish);
			this.Controls.Add(this.lblStartDate);
			this.Controls.Add(this.lblDates);
			this.Controls.Add(this.lblPercentageComplete);
			this.Controls.Add(this.numEditorPercentageComplete);
			this.Name = "TaskDialogGeneralPage";
			this.Size = new System.Drawing.Size(630, 260);
			this.Paint += new System.Windows.Forms.PaintEventHandler(this.TaskDialogGeneralPage_Paint);
			((System.ComponentModel.ISupportInitialize)(this.numEditorPercentageComplete)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.calendarStartDate)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.calendarEndDate)).EndInit();
			this.ResumeLayout(false);
			this.PerformLayout();

        }
        #endregion
    }
}
