/*
 * Modal form that edits a working copy of a gantt task, either cloned from an existing task or
 * created by the gantt view, and hands that copy back through Task only after OK. The constructor
 * builds the copy, fills the shared Name and Duration editors, and lets each of the five page
 * controls initialize against the dialog. Edits reach the copy in two ways: the duration is
 * written when its editor validates, and the name and every page's values are committed in
 * btnOK_Click. A failed commit shows a message and keeps the dialog open. Only ShowDialog is
 * usable, and turning on touch mode re-lays out the form, the pages and the buttons.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Win.UltraWinEditors;
using Infragistics.Win.UltraWinGanttView;
using Infragistics.Win.UltraWinGanttView.Grid;
using Infragistics.Win.UltraWinSchedule;
using Infragistics.Win.UltraWinTabControl;
using Infragistics.Win.UltraWinGrid;
using Infragistics.Win.UltraWinGanttView.Internal;
using Infragistics.Shared;
using Infragistics.Win.UltraWinMaskedEdit;
using Infragistics.Win.UltraMessageBox;
using Infragistics.Win;
using Infragistics.Win.Misc;
using Infragistics.Win.Touch;

namespace Infragistics.Win.UltraWinSchedule.TaskUI
{
	/// <summary>
	/// Access to the user interface used for editing tasks.
	/// </summary>
	public class TaskDialog : System.Windows.Forms.Form, ISupportTouchMetrics
	{
		#region Private Members

		/// <summary>
		/// Working copy that the shared editors and all pages write into. Task returns it after OK,
		/// and Cancel sets it to null.
		/// </summary>
		private Task currentTask;
		/// <summary>
		/// Task passed to the constructor, which may be null when a new task is being created. Its
		/// IsSummary flag and its resolved task settings decide which shared editors are locked.
		/// </summary>
		private Task existingTask;
		private UltraGanttView ganttViewControl;
		/// <summary>
		/// Set while txtEditorDuration_Validated runs, so that a nested Validated raised during
		/// that work returns at once instead of re-entering.
		/// </summary>
		private bool isValidatingDuration = false;

		#endregion Private Members

		#region Constructor

		/// <summary>
        /// Initializes a new instance of the <see cref="TaskDialog"/> class.
		/// </summary>
		/// <param name="task"></param>
		/// <param name="parentTasksCollection"></param>
		/// <param name="ganttView"></param>
		public TaskDialog(Task task, TasksCollection parentTasksCollection, UltraGanttView ganttView)
			: this(task, parentTasksCollection, ganttView, false)
		{ }


		/// <summary>
		/// Initializes a new instance of the <see cref="TaskDialog"/> class.
		/// </summary>
		/// <param name="task"></param>
		/// <param name="parentTasksCollection"></param>
		/// <param name="ganttView"></param>
        /// <param name="touchEnabled"></param>
        public TaskDialog(Task task, TasksCollection parentTasksCollection, UltraGanttView ganttView, bool touchEnabled)
		{
			// Checked first because the constructor goes on to read CalendarInfo, Project, Grid
			// and the duration defaults from the gantt view.
			if (null == ganttView)
			{
				throw new ArgumentNullException("ganttView");
			}

			// Stored before InitializeSharedControls runs, because that method resolves task
			// settings and format info through this field.
			this.ganttViewControl = ganttView;

			// Required designer variable.
			InitializeComponent();

			// Store away the passed in existing task which could be null
			existingTask = task;

			// Calendar info passed to Task.InitializeFrom when merging the existing task's
			// settings into the copy.
			UltraCalendarInfo calendarInfo = ganttView.CalendarInfo;
            // The copy is created in the existing task's project. When there is no existing
            // task, the gantt view's project is used.
            Project testProject = null != this.existingTask ? this.existingTask.Project : this.ganttViewControl.Project;

			// Create a 'copy' task within the passed in project using the calendar info of the gantt view 
            currentTask = null != this.existingTask ? new Task(existingTask, parentTasksCollection, testProject, TimeSpan.Zero) : ganttViewControl.CreateNewTask(parentTasksCollection, -1, ganttViewControl.DefaultTaskDuration, false);

			// Merge the core settings of the existing task into the new task
			Task.InitializeFrom(existingTask, ref currentTask, calendarInfo);

			// Localized texts must be in place before PositionSharedControls, which sizes the
			// labels by measuring their text.
			this.InitializeLocalizableDialogStrings();

			// Init the controls that will be shared
			this.InitializeSharedControls(currentTask);
			// Editor positions chain off the measured label widths, so this call must come after
			// the strings are set.
			PositionSharedControls();

			// Allow each tab to init itself
			taskInfoDialogGeneralPage.InitDialog(this);
			// Pages initialize after the shared controls hold the copy's name and duration, and
			// each receives this dialog to reach CurrentTask, ExistingTask and GanttView.
			taskInfoDialogPredecessorsPage.InitDialog(this);
			taskInfoDialogResourcesPage.InitDialog(this);
			taskInfoDialogAdvancedPage.InitDialog(this);
			taskInfoDialogNotesPage.InitDialog(this);

			// If the General tab is hidden or disabled, SelectPage returns false and leaves the
			// current selection unchanged.
			this.SelectPage(TaskDialogPage.General);

			// Validated writes the edited duration into the copy. ValidationError supplies the
			// text shown when the typed duration cannot be parsed.
			this.txtEditorDuration.Validated += new EventHandler(txtEditorDuration_Validated);
			this.txtEditorDuration.ValidationError += new TimeSpanEditorValidationErrorHandler(txtEditorDuration_ValidationError);
			// The duration editor should format like the grid's Duration column. It uses that
			// column's editor when the column exists and its editor is a TimeSpanEditor, and
			// otherwise falls back to the grid's shared TimeSpanEditor.
			UltraGridColumn column = GanttViewUtilities.ColumnFromTaskField(
				ganttViewControl.Grid, TaskField.Duration);

			TimeSpanEditor timeSpanEditor = null != column
				&&
				column.Editor is TimeSpanEditor
				? column.Editor as TimeSpanEditor
				: ganttViewControl.Grid.TimeSpanEditor;

			// Without an editor there is no owner to resolve against, so the gantt view's default
			// format info is used unchanged.
			EmbeddableEditorOwnerBase owner = null != timeSpanEditor ?
				timeSpanEditor.DefaultOwner : null;

			TimeSpanFormatInfo gvFormatInfo = ganttViewControl.DefaultTimeSpanFormatInfo;

			TimeSpanFormatInfo resolvedFormatInfo = null != owner
				? GanttViewGrid.TimeSpanEditorDefaultOwner.GetResolvedTimeSpanFormatInfo(owner, gvFormatInfo)
				: gvFormatInfo;

			// This replaces the default format info that InitializeSharedControls applied, so the
			// final format is the one resolved for the grid.
			this.txtEditorDuration.FormatInfo.InitializeFrom(resolvedFormatInfo);

            // The designer leaves the touch provider disabled, so passing false changes nothing,
            // while passing true triggers AdjustFormForTouch through the setter.
            this.TouchEnabled = touchEnabled;
		}

		/// <summary>
		/// Builds the warning from the grid's generic error text, filled with the rejected input
		/// and the resolved Duration column header, so the dialog reports the error the same way
		/// the grid does.
		/// </summary>
		private void txtEditorDuration_ValidationError(object sender, TimeSpanEditorValidationErrorEventArgs e)
		{
			UltraGridColumn durationColumn = GanttViewUtilities.ColumnFromTaskField(ganttViewControl.Grid, TaskField.Duration);
			string columnLabel = ganttViewControl.GetResolvedColumnHeaderText(TaskField.Duration);
			e.Message = SR.GetString("Grid_Error_MessageBoxText_Generic", e.InvalidText, columnLabel);
			e.MessageBoxIcon = MessageBoxIcon.Warning;
		}

		/// <summary>
		/// Commits the edited duration to the copy and then gives every page, in GetPages order, a
		/// chance to refresh values that depend on it.
		/// </summary>
		private void txtEditorDuration_Validated(object sender, EventArgs e)
		{
			if (this.isValidatingDuration)
			{
				return;
			}

			try
			{
				this.isValidatingDuration = true;

				// The handler is attached only to txtEditorDuration, so sender is that editor.
				UltraTimeSpanEditor sourceEditor = sender as UltraTimeSpanEditor;

				// This will also fire the Duration Property Changed
				// Which will enable/disable pages and labels, if needed
				this.CurrentTask.SetDuration(sourceEditor.TimeSpan, sourceEditor.Format);

				// The user cannot edit the Duration, but their may be properties
				// that are dependent upon the duration in some way.  
				// Give each tab, a chance to refresh itself
				List<TaskDialogPageControl> pages = GetPages();

				foreach (TaskDialogPageControl current in pages)
				{
					current.OnDurationValidated();
				}
			}
			finally
			{
				// The finally block clears the guard even when SetDuration or a page throws, so
				// later validations are not ignored.
				this.isValidatingDuration = false;
			}
		}

		#endregion Constructor

		#region Internal Properites

		/// <summary>
        /// Gets reference to the previous task.
		/// </summary>
        internal Task ExistingTask
		{
			get
			{
				return this.existingTask;
			}
		}

		/// <summary>
        /// Gets reference to the current task.
		/// </summary>
        internal Task CurrentTask
		{
			get
			{
				return this.currentTask;
			}
		}

		/// <summary>
        /// Gets reference to the project.
		/// </summary>
        internal Project Project
		{
			get
			{
				// Read through currentTask, so this property can only be used while the copy
				// exists, which is no longer the case after Cancel.
				return this.currentTask.Project;
			}
		}

		/// <summary>
        /// Gets reference to the calendar info.
		/// </summary>
        internal UltraCalendarInfo CalendarInfo
		{
			get
			{
				// Like Project, this depends on currentTask being non-null.
				return this.currentTask.CalendarInfo;
			}
		}

		/// <summary>
		/// Gets the task if the dialog result is 'OK'
		/// </summary>
		public Task Task
		{
			get
			{
				// Callers get null for any result other than OK. After Cancel the copy has also
				// been discarded.
				if (this.DialogResult != DialogResult.OK)
				{
					return null;
				}

				return this.currentTask;
			}
		}

		/// <summary>
        /// Gets a reference to the GanttView.
		/// </summary>
        internal UltraGanttView GanttView
		{
			get
			{
				return this.ganttViewControl;
			}
		}

		#endregion Internal Properites

		#region TouchEnabled

		internal bool TouchEnabled
		{
			// The touch state is held entirely by the touch provider; the dialog keeps no separate
			// flag.
			get { return this.ultraTouchProvider1.Enabled; }
			set
			{
				// Layout runs only on an actual change, so assigning the current value again costs
				// nothing.
				if (this.ultraTouchProvider1.Enabled != value)
				{
					this.ultraTouchProvider1.Enabled = value;			

					this.AdjustFormForTouch();
				}	
			}				
		}

		#endregion // TouchEnabled

		#region Internal Methods

		/// <summary>
		/// Builds a new list on every call, in the order Advanced, General, Notes, Predecessors,
		/// Resources. This is the order used for duration refreshes and for commits in btnOK_Click,
		/// and it differs from the tab order.
		/// </summary>
		internal List<TaskDialogPageControl> GetPages()
		{
			List<TaskDialogPageControl> pages = new List<TaskDialogPageControl>();

			pages.Add(this.taskInfoDialogAdvancedPage);
			pages.Add(this.taskInfoDialogGeneralPage);
			pages.Add(this.taskInfoDialogNotesPage);
			pages.Add(this.taskInfoDialogPredecessorsPage);
			pages.Add(this.taskInfoDialogResourcesPage);

			return pages;
		}

		/// <summary>
		/// Gets the value of the CalendarCombo as a <see cref="T:System.DateTime"/> value.
		/// </summary>
		/// <param name="calendarCombo">The calendarCombo for which to get the value.</param>
		/// <returns>A <see cref="T:System.DateTime"/> value that represents the value of the <see cref="T:Infragistics.Win.UltraWinSchedule.UltraCalendarCombo">UltraCalendarCombo</see>, or <see cref="T:System.DateTime.MinValue"/> if the value is not set or can not be determined.</returns>
		internal static DateTime GetValue(UltraCalendarCombo calendarCombo)
		{
			// A null combo is treated like a combo with no value. Either way the result is
			// DateTime.MinValue.
			object value = null != calendarCombo ? calendarCombo.Value : null;

			// A boxed DateTime is returned unchanged, without any parsing.
			if (value is DateTime)
			{
				return (DateTime)value;
			}

			DateTime dateTimeValue = DateTime.MinValue;
			// A value that is neither a DateTime nor a string, such as a boxed int, becomes an
			// empty string and so yields MinValue.
			string stringValue = value is string ? value as string : string.Empty;
			if (string.IsNullOrEmpty(stringValue))
			{
				return DateTime.MinValue;
			}

			// The string is parsed with the current culture. Text that cannot be parsed also
			// yields MinValue rather than throwing.
			if (DateTime.TryParse(stringValue, out dateTimeValue))
			{
				return dateTimeValue;
			}

			return DateTime.MinValue;
		}

		#endregion Internal Methods

		#region Initialization helper methods

		/// <summary>
		/// Replaces the designer's English defaults for the tab captions, labels, title and buttons
		/// with resource strings.
		/// </summary>
		private void InitializeLocalizableDialogStrings()
		{
			// Tab Hdr ColorCaptions
			this.tabGeneralPageControl.Tab.Text = SR.GetString("TaskDialog_GeneralTab");
			this.tabPredecessorsPageControl.Tab.Text = SR.GetString("TaskDialog_PredecessorsTab");
			this.tabResourcesPageControl.Tab.Text = SR.GetString("TaskDialog_ResourcesTab");
			this.tabAdvancedPageControl.Tab.Text = SR.GetString("TaskDialog_AdvancedTab");
			this.tabNotesPageControl.Tab.Text = SR.GetString("TaskDialog_NotesTab");

			// Shared ColorCaptions
			this.lblName.Text = SR.GetString("TasKDialog_lblName");
			this.lblDuration.Text = SR.GetString("TaskDialog_lblDuration");

			// Dialog Title Bar String
			this.Text = SR.GetString("TaskDialog_Title");

			// Buttons
			this.btnCancel.Text = SR.GetString("TaskDialog_BtnCancel");
			this.btnOK.Text = SR.GetString("TaskDialog_BtnOK");
		}

		private void PositionSharedControls()
		{
			// Fixed offsets for the shared row. The labels sit at y 11 and the editors at y 7, and
			// a 3 pixel gap separates each label from its editor.
			int lblNameTop = 11;
			int txtEditorNameTop = 7;
			int horizontalSpacing = 3;

			// Min distances from outside edges
			int minNameLeft = 17;

			//
			// Layout the shared controls that will help to make the tabs look somewhat cohesive
			//
			// lbl Name
			this.lblName.Location = new Point(minNameLeft, lblNameTop);
			// Sizing each label to its measured text makes longer translations push the editors to
			// the right. For example, with lblName at x 17 and 40 wide, txtEditorName lands at
			// 17+40+3=60. With an editor width of 329, lblDuration lands at 60+329+6=395, and if
			// that label measures 55 wide, txtEditorDuration lands at 395+55+3=453.
			this.lblName.Size = TextRenderer.MeasureText(this.lblName.Text, this.lblName.Font);
			// txtName
			this.txtEditorName.Location = new Point(
				this.lblName.Location.X + this.lblName.Width + horizontalSpacing,
				txtEditorNameTop);

			this.lblDuration.Location = new Point(
				this.txtEditorName.Location.X + this.txtEditorName.Width + (horizontalSpacing * 2),
				lblNameTop);
			this.lblDuration.Size = TextRenderer.MeasureText(this.lblDuration.Text, this.lblDuration.Font);
			// txtDuration
			this.txtEditorDuration.Location = new Point(
				this.lblDuration.Location.X + this.lblDuration.Width + horizontalSpacing,
				txtEditorNameTop);
		}

		#endregion Initialization Helper Methods

		#region Initialize Shared Controls

		/// <summary>
		/// Loads the copy's name and duration into the shared editors, then locks them according to
		/// the existing task's summary state and its resolved settings.
		/// </summary>
		private void InitializeSharedControls(Task task)
		{
			// Init the controls that will be shared
			this.txtEditorName.Value = task.Name;

			// The gantt view default is applied before Value is assigned. The constructor later
			// replaces it with the format resolved for the grid.
			this.txtEditorDuration.FormatInfo.InitializeFrom(
				this.ganttViewControl.DefaultTimeSpanFormatInfo);
			this.txtEditorDuration.Value = new FormattedTimeSpan(task.Duration, task.DurationFormat);
			// With Nullable off, the duration editor cannot be cleared to an empty value.
			this.txtEditorDuration.Nullable = false;

			// Duration can't be set on summary tasks - disable the control.
			bool disableDuration = null != this.existingTask && this.existingTask.IsSummary;
			// Summary tasks get a disabled duration editor no matter what the settings say.
			if (disableDuration)
			{
				this.txtEditorDuration.Enabled = false;
			}

			// First need to check task settings to see if task values are maintained
			// If they aren't disable the rows
			if (null != this.existingTask)
			{
				// First check to see if the task is entirely disabled
				ResolvedTaskSettings resolvedSettings = ganttViewControl.GetResolvedTaskSettings(this.ExistingTask);
				// When the task as a whole is disabled, both editors are disabled and the
				// per-field activations are not consulted.
				if (!resolvedSettings.Enabled)
				{
					this.txtEditorName.Enabled = false;
					this.txtEditorDuration.Enabled = false;

					return; // Task is disabled.  No need to go any further.
				}

				// Get the cell activations
				Activation editNameActivation = resolvedSettings.GetCellActivation(TaskField.Name);
				Activation editDurationActivation = resolvedSettings.GetCellActivation(TaskField.Duration);


				// Based on activation settings
				// Disable the appropriate controls
				switch (editNameActivation)
				{
					case Activation.NoEdit:
					case Activation.Disabled:
                        // Disable allows to scroll and skip the cell with the keyboard. The editor
                        // is not going to get focus. If the intention is to only keep the cell non 
                        // editable, then we should set it to ReadOnly instead.
                        //
						this.txtEditorName.ReadOnly = true;
						break;
					case Activation.ActivateOnly:
						this.txtEditorName.Enabled = false;
						break;
				}
				switch (editDurationActivation)
				{
					case Activation.NoEdit:
					case Activation.Disabled:
                        // Disable allows to scroll and skip the cell with the keyboard. The editor
                        // is not going to get focus. If the intention is to only keep the cell non 
                        // editable, then we should set it to ReadOnly instead.
                        //
                        this.txtEditorDuration.ReadOnly = true;
						break;
					case Activation.ActivateOnly:
						this.txtEditorDuration.Enabled = false;
						break;
				}
			}
		}

		#endregion // Initialize Shared Controls

		#region Update Task

		/// <summary>
		/// Commits only the name here, because the duration was already written on validation. A
		/// TaskException is returned through exception together with false, while other exception
		/// types propagate to the caller.
		/// </summary>
		internal bool UpdateTask(out Exception exception)
		{
			exception = null;

			try
			{
				currentTask.Name = this.txtEditorName.Text;
			}
			catch (TaskException e)
			{
				exception = e;
				return false;
			}

			return true;
		}

		#endregion Update Task

		#region Show

		/// <summary>
		/// Not supported"/>
		/// </summary>
		public new void Show()
		{
			// Because this is a new method rather than an override, this path and a Show call made
			// through a Form reference both end up failing. This one throws directly, and the
			// other is caught by the Modal check in OnLoad.
			this.Show(null);
		}

		/// <summary>
		/// Not supported"/>
		/// </summary>
		/// <param name="owner"></param>
		public new void Show(IWin32Window owner)
		{
			throw new NotSupportedException(SR.GetString("TaskDialog_ShowNotSupported"));
		}

		#endregion Show

		#region Public Methods

		/// <summary>
		/// Method to set the enabled state of a DialogPage
		/// </summary>
		/// <param name="dialogPage"></param>
		/// <param name="enabled"></param>
		public void SetPageEnabledState(TaskDialogPage dialogPage, bool enabled)
		{
			// Looks up the tab by the page's name. When no tab is found, the call does nothing.
			UltraTab tab = this.FromTabDialogPage(dialogPage);

			if (null != tab)
			{
				tab.Enabled = enabled;
			}
		}

		/// <summary>
		/// Method to set the visibility set of a DialogPage
		/// </summary>
		/// <param name="dialogPage"></param>
		/// <param name="visible"></param>
		public void SetPageVisibleState(TaskDialogPage dialogPage, bool visible)
		{
			UltraTab tab = this.FromTabDialogPage(dialogPage);

			if (null != tab)
			{
				tab.Visible = visible;
			}
		}

		/// <summary>
		/// Method to SetPage
		/// </summary>
		/// <param name="dialogPage"></param>
		public bool SelectPage(TaskDialogPage dialogPage)
		{
			// Sets both ActiveTab and SelectedTab, then reports whether the tab really became both
			// active and selected. Hidden or disabled tabs are refused up front with false.
			UltraTab tab = FromTabDialogPage(dialogPage);

			// The tab might not have been found
			// Should only happen if things were modified in the file
			if (null == tab)
			{
				return false;
			}

			if (!tab.Visible)
			{
				return false;
			}

			// Make sure to check for Enabled
			if (!tab.Enabled)
			{
				return false;
			}

			this.TaskInformationTabControl.ActiveTab = tab;
			this.TaskInformationTabControl.SelectedTab = tab;

			return tab.Active && tab.Selected;
		}

		/// <summary>
		/// The enum member's name is used as the tab key, so TaskDialogPage.General maps to the key
		/// "General" set in InitializeComponent. Keys and enum names must stay in step.
		/// </summary>
		private UltraTab FromTabDialogPage(TaskDialogPage dialogPage)
		{
			//allow access to the standard dialog pages
			int tabPos = this.TaskInformationTabControl.Tabs.IndexOf(dialogPage.ToString());

			return this.TaskInformationTabControl.Tabs[tabPos];
		}

		#endregion Public Methods

		#region OnClicked Events

		/// <summary>
		/// Commits the name first and then each page in GetPages order. The first page that returns
		/// false stops the loop, so the error message is shown once.
		/// </summary>
		private void btnOK_Click(object sender, EventArgs e)
		{
			bool validatedTask = true;
			Exception exception = null;

			// Update the Task
			validatedTask = this.UpdateTask(out exception);

			if (validatedTask)
			{
				List<TaskDialogPageControl> pages = GetPages();
				foreach (TaskDialogPageControl current in pages)
				{
					validatedTask = current.UpdateTask(out exception);

					if (!validatedTask)
					{
						//something went wrong
						//exit here so we don't show the message multiple times
						break;
					}

					if (null != exception)
					{
						break;
					}
				}
			}

			if (validatedTask)
			{
				this.DialogResult = DialogResult.OK;
			}
			else
			{
				// Shows the exception's message when there is one. Otherwise the update-failed
				// title text is used as the message too.
				string exceptionMessage = null != exception
					?
					exception.Message
					:
					SR.GetString("TaskDialog_UpdateFailedTitle");

				// After the message box, DialogResult is set to None so the modal dialog stays
				// open and the user can correct the input.
				Infragistics.Win.UltraMessageBox.UltraMessageBoxManager.Show(
					exceptionMessage,
					SR.GetString("TaskDialog_UpdateFailedTitle"));
				// Need to ensure that we don't close this dialog if there was a critical failure
				this.DialogResult = DialogResult.None;
			}
		}

		/// <summary>
		/// Discarding the copy makes Task return null, and it also means Project and CalendarInfo
		/// must not be read afterward.
		/// </summary>
		private void btnCancel_Click(object sender, EventArgs e)
		{
			this.DialogResult = DialogResult.Cancel;

			this.currentTask = null;
		}

		#endregion OnClicked Events

		#region Show Method Wrapper for Messing

		/// <summary>
		/// Raises the Load event.
		/// </summary>
		/// <param name="e">An EventArgs that contains the event data.</param>
		protected override void OnLoad(EventArgs e)
		{
			// A form shown without ShowDialog is closed and then rejected here. This covers
			// callers that reach Form.Show through a base-class reference.
			base.OnLoad(e);

			if (!this.Modal)
			{
				// Close the dialog
				this.Close();
				// Throw the exception
				throw new NotSupportedException(SR.GetString("TaskDialog_ShowNotSupported"));
			}
		}

		/// <summary>
		/// Adjust size and layouts for touch.
		/// </summary>
		private void AdjustFormForTouch()
		{
			// Setting MinimumSize and MaximumSize to the same value fixes the form's size. Touch
			// mode uses 650x450, and normal mode uses 650x400, which matches the designer.
			this.SuspendLayout();
            
			bool touchEnabled = this.TouchEnabled;

            Size normalSize = new Size(650, 400);

			Size formSize = touchEnabled ? new Size(650, 450) : normalSize;
			this.MinimumSize = this.MaximumSize = formSize;
			this.ClientSize = formSize;

			this.txtEditorDuration.Width = touchEnabled ? 150 : 100;

			// Adjust the page controls based on touch setting.
			Point adjustedLocation = new Point(0, txtEditorName.Location.Y + txtEditorName.Height + 2);

			this.taskInfoDialogGeneralPage.Location = adjustedLocation;
			this.taskInfoDialogPredecessorsPage.Location = adjustedLocation;
			this.taskInfoDialogResourcesPage.Location = adjustedLocation;
			this.taskInfoDialogAdvancedPage.Location = adjustedLocation;
			this.taskInfoDialogNotesPage.Location = adjustedLocation;

			this.taskInfoDialogGeneralPage.AdjustFormForTouch(touchEnabled);
			this.taskInfoDialogPredecessorsPage.AdjustFormForTouch(touchEnabled);
			this.taskInfoDialogResourcesPage.AdjustFormForTouch(touchEnabled);
			this.taskInfoDialogAdvancedPage.AdjustFormForTouch(touchEnabled);
			this.taskInfoDialogNotesPage.AdjustFormForTouch(touchEnabled);

			Size defaultButtonSize = new Size(75, 23);
			this.btnOK.Size = Infragistics.Win.Touch.TouchUtilities
					.AdjustForTouchMode(this, touchEnabled, defaultButtonSize);

            Point okButtonLocation = new Point(465, 304);
			// In touch mode, OK sits 14 pixels below the General page. With that page at y 30 and
			// 260 tall, that gives 304, the normal y. Cancel then takes OK's y.
			this.btnOK.Location = touchEnabled ?
				new Point(465, this.taskInfoDialogGeneralPage.Location.Y + this.taskInfoDialogGeneralPage.Height + 14)
				: okButtonLocation;

            Size cancelButtonSize = new Size(75, 23);
			this.btnCancel.Size = Infragistics.Win.Touch.TouchUtilities
					.AdjustForTouchMode(this, touchEnabled, cancelButtonSize);

            Point cancelButtonLocation = new Point(546, 304);
			this.btnCancel.Location = touchEnabled ?
				new Point(546, this.btnOK.Location.Y)
				: cancelButtonLocation;

			// Passing true lets the layout run at once with the new sizes.
			this.ResumeLayout(true);
		}

		#region ISupportTouchMetrics Members

		/// <summary>
		/// A change in touch provider registration triggers the full touch re-layout.
		/// </summary>
		void ISupportTouchMetrics.OnTouchProviderRegistrationChanged(Infragistics.Win.Touch.ITouchProvider touchProvider, int touchProviderListVersion)
		{
			this.AdjustFormForTouch();
		}

		/// <summary>
		/// A change in touch state also triggers the full touch re-layout, whatever the value of
		/// invalidate.
		/// </summary>
		void ISupportTouchMetrics.OnTouchProviderStateChange(bool invalidate)
		{
			this.AdjustFormForTouch();
		}

		#endregion // ISupportTouchMetrics Members

		#endregion // Show Method Wrapper for Messing


		#region Designer Generated Code

		private System.ComponentModel.IContainer components;
		/// <summary>
		/// Tab control whose tab keys are looked up by FromTabDialogPage, with the name, duration
		/// and button controls shared across every tab.
		/// </summary>
		private Infragistics.Win.UltraWinTabControl.UltraTabControl TaskInformationTabControl;
		private Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage ultraTabSharedControlsPage1;
		private Infragistics.Win.UltraWinTabControl.UltraTabPageControl tabGeneralPageControl;
		private Infragistics.Win.UltraWinTabControl.UltraTabPageControl tabPredecessorsPageControl;
		private Infragistics.Win.UltraWinTabControl.UltraTabPageControl tabNotesPageControl;
		private Infragistics.Win.UltraWinTabControl.UltraTabPageControl tabResourcesPageControl;
		private Infragistics.Win.UltraWinTabControl.UltraTabPageControl tabAdvancedPageControl;
		private TaskDialogGeneralPage taskInfoDialogGeneralPage;
		private TaskDialogAdvancedPage taskInfoDialogAdvancedPage;
		private TaskDialogPredecessorsPage taskInfoDialogPredecessorsPage;
		private TaskDialogResourcesPage taskInfoDialogResourcesPage;
		private TaskDialogNotesPage taskInfoDialogNotesPage;
		private Infragistics.Win.Misc.UltraButton btnCancel;
		private Infragistics.Win.Misc.UltraButton btnOK;
		private Infragistics.Win.Misc.UltraLabel lblDuration;
		private Infragistics.Win.UltraWinEditors.UltraTextEditor txtEditorName;
		private Infragistics.Win.Misc.UltraLabel lblName;
		/// <summary>
		/// Internal rather than private, so other code in the assembly can reach the duration
		/// editor.
		/// </summary>
		internal Infragistics.Win.UltraWinEditors.UltraTimeSpanEditor txtEditorDuration;
		/// <summary>
		/// Holds the dialog's touch state. TouchEnabled reads and writes its Enabled property.
		/// </summary>
		private Infragistics.Win.Touch.UltraTouchProvider ultraTouchProvider1;

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			// The components container owns ultraTouchProvider1, which was constructed with it, so
			// disposing the container also releases the provider.
			if (disposing && components != null)
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		#region Windows Form Designer generated code

		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
            this.components = new System.ComponentModel.Container();
            Infragistics.Win.UltraWinTabControl.UltraTab generalTab = new Infragistics.Win.UltraWinTabControl.UltraTab();
            Infragistics.Win.UltraWinTabControl.UltraTab predecessorsTab = new Infragistics.Win.UltraWinTabControl.UltraTab();
            Infragistics.Win.UltraWinTabControl.UltraTab resourcesTab = new Infragistics.Win.UltraWinTabControl.UltraTab();
            Infragistics.Win.UltraWinTabControl.UltraTab advancedTab = new Infragistics.Win.UltraWinTabControl.UltraTab();
            Infragistics.Win.UltraWinTabControl.UltraTab notesTab = new Infragistics.Win.UltraWinTabControl.UltraTab();
            this.tabGeneralPageControl = new Infragistics.Win.UltraWinTabControl.UltraTabPageControl();
            this.txtEditorDuration = new Infragistics.Win.UltraWinEditors.UltraTimeSpanEditor();
            this.lblDuration = new Infragistics.Win.Misc.UltraLabel();
            this.txtEditorName = new Infragistics.Win.UltraWinEditors.UltraTextEditor();
            this.lblName = new Infragistics.Win.Misc.UltraLabel();
            this.btnCancel = new Infragistics.Win.Misc.UltraButton();
            this.btnOK = new Infragistics.Win.Misc.UltraButton();
            this.tabPredecessorsPageControl = new Infragistics.Win.UltraWinTabControl.UltraTabPageControl();
            this.tabResourcesPageControl = new Infragistics.Win.UltraWinTabControl.UltraTabPageControl();
            this.tabAdvancedPageControl = new Infragistics.Win.UltraWinTabControl.UltraTabPageControl();
            this.tabNotesPageControl = new Infragistics.Win.UltraWinTabControl.UltraTabPageControl();
            this.TaskInformationTabControl = new Infragistics.Win.UltraWinTabControl.UltraTabControl();
            this.ultraTabSharedControlsPage1 = new Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage();
            this.ultraTouchProvider1 = new Infragistics.Win.Touch.UltraTouchProvider(this.components);
            this.taskInfoDialogGeneralPage = new TaskDialogGeneralPage();
            this.taskInfoDialogPredecessorsPage = new TaskDialogPredecessorsPage();
            this.taskInfoDialogResourcesPage = new TaskDialogResourcesPage();
            this.taskInfoDialogAdvancedPage = new TaskDialogAdvancedPage();
            this.taskInfoDialogNotesPage = new TaskDialogNotesPage();
            this.tabGeneralPageControl.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtEditorDuration)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtEditorName)).BeginInit();
            this.tabPredecessorsPageControl.SuspendLayout();
            this.tabResourcesPageControl.SuspendLayout();
            this.tabAdvancedPageControl.SuspendLayout();
            this.tabNotesPageControl.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.TaskInformationTabControl)).BeginInit();
            this.TaskInformationTabControl.SuspendLayout();
            this.ultraTabSharedControlsPage1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.ultraTouchProvider1)).BeginInit();
            this.SuspendLayout();
            // 
            // tabGeneralPageControl
            // 
            this.tabGeneralPageControl.Controls.Add(this.taskInfoDialogGeneralPage);
            this.tabGeneralPageControl.Controls.Add(this.txtEditorDuration);
            this.tabGeneralPageControl.Controls.Add(this.lblDuration);
            this.tabGeneralPageControl.Controls.Add(this.txtEditorName);
            this.tabGeneralPageControl.Controls.Add(this.lblName);
            this.tabGeneralPageControl.Controls.Add(this.btnCancel);
            this.tabGeneralPageControl.Controls.Add(this.btnOK);
            this.tabGeneralPageControl.Location = new System.Drawing.Point(2, 24);
            this.tabGeneralPageControl.Name = "tabGeneralPageControl";
            this.tabGeneralPageControl.Size = new System.Drawing.Size(630, 336);
            // 
            // txtEditorDuration
            // 
            this.txtEditorDuration.Location = new System.Drawing.Point(449, 7);
            this.txtEditorDuration.Name = "txtEditorDuration";
            this.txtEditorDuration.Size = new System.Drawing.Size(100, 21);
            this.txtEditorDuration.TabIndex = 1;
            // 
            // lblDuration
            // 
            this.lblDuration.Location = new System.Drawing.Point(398, 11);
            this.lblDuration.Name = "lblDuration";
            this.lblDuration.Size = new System.Drawing.Size(55, 21);
            this.lblDuration.TabIndex = 2;
            this.lblDuration.Text = "Duration:";
            // 
            // txtEditorName
            // 
            this.txtEditorName.Location = new System.Drawing.Point(63, 7);
            this.txtEditorName.Name = "txtEditorName";
            this.txtEditorName.Size = new System.Drawing.Size(329, 21);
            this.txtEditorName.TabIndex = 0;
            // 
            // lblName
            // 
            this.lblName.Location = new System.Drawing.Point(17, 11);
            this.lblName.Name = "lblName";
            this.lblName.Size = new System.Drawing.Size(40, 17);
            this.lblName.TabIndex = 1;
            this.lblName.Text = "Name:";
            // 
            // btnCancel
            // 
            this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.btnCancel.Location = new System.Drawing.Point(546, 304);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(75, 23);
            this.btnCancel.TabIndex = 4;
            this.btnCancel.Text = "Cancel";
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            // 
            // btnOK
            // 
            this.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK;
            this.btnOK.Location = new System.Drawing.Point(465, 304);
            this.btnOK.Name = "btnOK";
            this.btnOK.Size = new System.Drawing.Size(75, 23);
            this.btnOK.TabIndex = 3;
            this.btnOK.Text = "OK";
            this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
            // 
            // tabPredecessorsPageControl
            // 
            this.tabPredecessorsPageControl.Controls.Add(this.taskInfoDialogPredecessorsPage);
            this.tabPredecessorsPageControl.Location = new System.Drawing.Point(-10000, -10000);
            this.tabPredecessorsPageControl.Name = "tabPredecessorsPageControl";
            this.tabPredecessorsPageControl.Size = new System.Drawing.Size(630, 336);
            // 
            // tabResourcesPageControl
            // 
            this.tabResourcesPageControl.Controls.Add(this.taskInfoDialogResourcesPage);
            this.tabResourcesPageControl.Location = new System.Drawing.Point(-10000, -10000);
            this.tabResourcesPageControl.Name = "tabResourcesPageControl";
            this.tabResourcesPageControl.Size = new System.Drawing.Size(630, 336);
            // 
            // tabAdvancedPageControl
            // 
            this.tabAdvancedPageControl.Controls.Add(this.taskInfoDialogAdvancedPage);
            this.tabAdvancedPageControl.Location = new System.Drawing.Point(-10000, -10000);
            this.tabAdvancedPageControl.Name = "tabAdvancedPageControl";
            this.tabAdvancedPageControl.Size = new System.Drawing.Size(630, 336);
            // 
            // tabNotesPageControl
            // 
            this.tabNotesPageControl.Controls.Add(this.taskInfoDialogNotesPage);
            this.tabNotesPageControl.Location = new System.Drawing.Point(-10000, -10000);
            this.tabNotesPageControl.Name = "tabNotesPageControl";
            this.tabNotesPageControl.Size = new System.Drawing.Size(630, 336);
            // 
            // TaskInformationTabControl
            // 
            this.TaskInformationTabControl.Controls.Add(this.ultraTabSharedControlsPage1);
            this.TaskInformationTabControl.Controls.Add(this.tabGeneralPageControl);
            this.TaskInformationTabControl.Controls.Add(this.tabPredecessorsPageControl);
            this.TaskInformationTabControl.Controls.Add(this.tabResourcesPageControl);
            this.TaskInformationTabControl.Controls.Add(this.tabAdvancedPageControl);
            this.TaskInformationTabControl.Controls.Add(this.tabNotesPageControl);
            this.TaskInformationTabControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.TaskInformationTabControl.Location = new System.Drawing.Point(0, 0);
            this.TaskInformationTabControl.MinTabWidth = 125;
            this.TaskInformationTabControl.Name = "TaskInformationTabControl";
            this.TaskInformationTabControl.SharedControls.AddRange(new System.Windows.Forms.Control[] {
            this.txtEditorDuration,
            this.lblDuration,
            this.txtEditorName,
            this.lblName,
            this.btnCancel,
            this.btnOK});
            this.TaskInformationTabControl.SharedControlsPage = this.ultraTabSharedControlsPage1;
            this.TaskInformationTabControl.Size = new System.Drawing.Size(634, 362);
            this.TaskInformationTabControl.TabIndex = 0;
            generalTab.Key = "General";
            generalTab.TabPage = this.tabGeneralPageControl;
            generalTab.Text = "General";
            predecessorsTab.Key = "Predecessors";
            predecessorsTab.TabPage = this.tabPredecessorsPageControl;
            predecessorsTab.Text = "Predecessors";
            resourcesTab.Key = "Resources";
            resourcesTab.TabPage = this.tabResourcesPageControl;
            resourcesTab.Text = "Resources";
            advancedTab.Key = "Advanced";
            advancedTab.TabPage = this.tabAdvancedPageControl;
            advancedTab.Text = "Advanced";
            notesTab.Key = "Notes";
            notesTab.TabPage = this.tabNotesPageControl;
            notesTab.Text = "Notes";
            this.TaskInformationTabControl.Tabs.AddRange(new Infragistics.Win.UltraWinTabControl.UltraTab[] {
            generalTab,
            predecessorsTab,
            resourcesTab,
            advancedTab,
            notesTab});
            this.TaskInformationTabControl.UseOsThemes = Infragistics.Win.DefaultableBoolean.False;
            // 
            // ultraTabSharedControlsPage1
            // 
            this.ultraTabSharedControlsPage1.Controls.Add(this.txtEditorDuration);
            this.ultraTabSharedControlsPage1.Controls.Add(this.lblDuration);
            this.ultraTabSharedControlsPage1.Controls.Add(this.txtEditorName);
            this.ultraTabSharedControlsPage1.Controls.Add(this.lblName);
            this.ultraTabSharedControlsPage1.Controls.Add(this.btnCancel);
            this.ultraTabSharedControlsPage1.Controls.Add(this.btnOK);
            this.ultraTabSharedControlsPage1.Location = new System.Drawing.Point(-10000, -10000);
            this.ultraTabSharedControlsPage1.Name = "ultraTabSharedControlsPage1";
            this.ultraTabSharedControlsPage1.Size = new System.Drawing.Size(630, 336);
            // 
            // ultraTouchProvider1
            // 
            this.ultraTouchProvider1.ContainingControl = this;
            this.ultraTouchProvider1.Enabled = false;
            // 
            // taskInfoDialogGeneralPage
            // 
            this.taskInfoDialogGeneralPage.Location = new System.Drawing.Point(0, 30);
            this.taskInfoDialogGeneralPage.Name = "taskInfoDialogGeneralPage";
            this.taskInfoDialogGeneralPage.Size = new System.Drawing.Size(630, 260);
            this.taskInfoDialogGeneralPage.TabIndex = 3;
            // 
            // taskInfoDialogPredecessorsPage
            // 
            this.taskInfoDialogPredecessorsPage.Location = new System.Drawing.Point(0, 30);
            this.taskInfoDialogPredecessorsPage.Name = "taskInfoDialogPredecessorsPage";
            this.taskInfoDialogPredecessorsPage.Size = new System.Drawing.Size(630, 269);
            this.taskInfoDialogPredecessorsPage.TabIndex = 2;
            // 
            // taskInfoDialogResourcesPage
            // 
            this.taskInfoDialogResourcesPage.Location = new System.Drawing.Point(0, 30);
            this.taskInfoDialogResourcesPage.Name = "taskInfoDialogResourcesPage";
            this.taskInfoDialogResourcesPage.Size = new System.Drawing.Size(630, 268);
            this.taskInfoDialogResourcesPage.TabIndex = 2;
            // 
            // taskInfoDialogAdvancedPage
            // 
            this.taskInfoDialogAdvancedPage.Location = new System.Drawing.Point(0, 30);
            this.taskInfoDialogAdvancedPage.Name = "taskInfoDialogAdvancedPage";
            this.taskInfoDialogAdvancedPage.Size = new System.Drawing.Size(630, 259);
            this.taskInfoDialogAdvancedPage.TabIndex = 2;
            // 
            // taskInfoDialogNotesPage
            // 
            this.taskInfoDialogNotesPage.Location = new System.Drawing.Point(1, 30);
            this.taskInfoDialogNotesPage.Name = "taskInfoDialogNotesPage";
            this.taskInfoDialogNotesPage.Size = new System.Drawing.Size(630, 260);
            this.taskInfoDialogNotesPage.TabIndex = 2;
            // 
            // TaskDialog
            // 
            this.AcceptButton = this.btnOK;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.CancelButton = this.btnCancel;
            this.ClientSize = new System.Drawing.Size(634, 362);
            this.Controls.Add(this.TaskInformationTabControl);
            this.DoubleBuffered = true;
            this.MaximizeBox = false;
            this.MaximumSize = new System.Drawing.Size(650, 400);
            this.MinimizeBox = false;
            this.MinimumSize = new System.Drawing.Size(650, 400);
            this.Name = "TaskDialog";
            this.ShowInTaskbar = false;
            this.Text = "Task Information";
            this.tabGeneralPageControl.ResumeLayout(false);
            this.tabGeneralPageControl.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtEditorDuration)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtEditorName)).EndInit();
            this.tabPredecessorsPageControl.ResumeLayout(false);
            this.tabResourcesPageControl.ResumeLayout(false);
            this.tabAdvancedPageControl.ResumeLayout(false);
            this.tabNotesPageControl.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.TaskInformationTabControl)).EndInit();
            this.TaskInformationTabControl.ResumeLayout(false);
            this.ultraTabSharedControlsPage1.ResumeLayout(false);
            this.ultraTabSharedControlsPage1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.ultraTouchProvider1)).EndInit();
            this.ResumeLayout(false);

		}
		#endregion

		#endregion Designer generated code
	}
}
