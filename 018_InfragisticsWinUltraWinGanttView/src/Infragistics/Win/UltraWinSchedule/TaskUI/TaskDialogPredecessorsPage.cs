/*
 * Shows the current task's predecessor links in an editable grid inside the task dialog and writes
 * them back to the task. InitDialog binds a DataTable of row number, task name and dependency
 * type, saves a copy of the existing links, and applies localized text and the resolved edit
 * permissions. While the user edits, the grid handlers validate the cell kept in
 * mostRecentlyEditedCell. A row number or chosen name is resolved to a task through the page's
 * Project, and the row's other cells are filled in. Invalid input cancels the move and puts the
 * cell back into edit mode. UpdateTask checks that cell again, then clears the task's links and
 * rebuilds them from the rows, restoring the saved copy if any row fails.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Windows.Forms;

using Infragistics.Shared;
using Infragistics.Win;
using Infragistics.Win.Misc;
using Infragistics.Win.UltraWinGanttView;
using Infragistics.Win.UltraWinGrid;

namespace Infragistics.Win.UltraWinSchedule.TaskUI
{
    [ToolboxItem(false)]
    internal class TaskDialogPredecessorsPage : TaskDialogPageControl
    {
        /// <summary>
        /// The cell that the validation code acts on. AfterCellActivate, BeforeCellDeactivate and
        /// UpdateCurrentRow set it from the grid's ActiveCell; Leave, Error, AfterCellListCloseUp
        /// and UpdateTask read it, so it can point at a cell that is no longer active. It stays
        /// null until a cell has been activated, and the null checks in Leave and UpdateTask rely
        /// on that.
        /// </summary>
        private UltraGridCell mostRecentlyEditedCell = null;

        /// <summary>
        /// The predecessor links as they were when InitDialog ran, keyed by the predecessor's row
        /// number and holding its dependency type; UpdateTask adds these back when rebuilding from
        /// the grid throws.
        /// </summary>
        private Dictionary<int, TaskDependencyType> initialDependencies;
        /// <summary>
        /// Set when the Task Name text changes or its dropdown closes, and cleared only after a
        /// name resolves. ProcessInputInTaskNameColumn skips the lookup while it is false, so
        /// leaving an unchanged name cell does not reset the row's type to FinishToStart.
        /// </summary>
        private bool isTaskNameDirty;

        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;
        private UltraLabel lblPredecessors;
        private UltraGrid gridPredecessors;

        /// <summary>
        /// Which of the three bound columns a cell belongs to; the numbers follow the DataTable's
        /// column order, and None covers a null cell or any other column.
        /// </summary>
        private enum PredecessorGridColumnType
        {
            None = -1,
            RowNumber = 0,
            TaskName = 1,
            TaskDependencyType = 2
        }

        public TaskDialogPredecessorsPage()
        {
            // This call is required by the Windows.Forms Designer.
            InitializeComponent();
        }

        #region Methods

        /// <summary>
        /// Replaces the designer label text and the three column captions with localized strings.
        /// The columns are still found by their DataTable keys, because only the captions change,
        /// so this must run after the data source is bound.
        /// </summary>
        private void InitializeLocalizableDialogStrings()
        {
            this.lblPredecessors.Text = SR.GetString("TaskDialog_lblPredecessors");
            this.gridPredecessors.DisplayLayout.Bands[0].Columns["Row Number"].Header.Caption = SR.GetString("TaskDialog_RowNumberCaption");
            this.gridPredecessors.DisplayLayout.Bands[0].Columns["Task Name"].Header.Caption = SR.GetString("TaskDialog_TaskNameCaption");
            this.gridPredecessors.DisplayLayout.Bands[0].Columns["Task Dependency Type"].Header.Caption = SR.GetString("TaskDialog_TaskDependencyTypeCaption");
            
        }

        /// <summary>
        /// Builds the grid's data source with one row per existing dependency. For example, a link
        /// to the task at row 4 named Design, of type FinishToStart, gives the row {4, "Design",
        /// FinishToStart}. The column names created here are the keys the other methods use to find
        /// cells.
        /// </summary>
        private DataTable GenerateDataTableOfPredecessors(Task task)
        {
            // Create grid datasource to display Dependencies
            DataTable dataTable = new DataTable();

            dataTable.Columns.Add("Row Number", typeof(int));
            dataTable.Columns.Add("Task Name", typeof(string));
            dataTable.Columns.Add("Task Dependency Type", typeof(TaskDependencyType));

            foreach (TaskDependency dependency in task.Dependencies)
            {
                Task predecessor = dependency.Predecessor;
                dataTable.Rows.Add(new object[] { predecessor.RowNumber, predecessor.Name, dependency.DependencyType });
            }

            // Marks the loaded rows as unchanged, so the table records only the user's own edits
            // as changes.
            dataTable.AcceptChanges();

            return dataTable;
        }

        /// <summary>
        /// Creates the value list that InitializeLayout attaches to the Task Name column. It fills
        /// the list by walking CalendarInfo.Tasks, and AddTaskNameToValueList descends into each
        /// task's subtasks.
        /// </summary>
        private void GenerateTaskNameValueList()
        {
            this.gridPredecessors.DisplayLayout.ValueLists.Add("TaskNameValueList");

            foreach (Task currTask in this.CurrentTask.CalendarInfo.Tasks)
            {
                AddTaskNameToValueList(currTask);
            }
        }

        /// <summary>
        /// Offers a task's name unless it is the current task, belongs to another project, or
        /// already lists the current task as a direct predecessor; picking such a task would link
        /// the two in both directions. Only direct links are checked. Subtasks are visited whether
        /// or not their parent was added, so a parent excluded for depending on the current task
        /// still has its children offered.
        /// </summary>
        private void AddTaskNameToValueList(Task task)
        {
            string taskName = task.Name;

            if (!task.Equals(this.CurrentTask) && task.Project.Equals(this.CurrentTask.Project))
            {
                bool valueIsValid = true;

                foreach (TaskDependency dependency in task.Dependencies )
                {
                    if (dependency.Predecessor.Equals(this.CurrentTask))
                    {
                        valueIsValid = false;
                        break;
                    }
                }
                if (valueIsValid)
                {
                    this.gridPredecessors.DisplayLayout.ValueLists["TaskNameValueList"].ValueListItems.Add(taskName);
                }                
            }

            if (task.Tasks.Count > 0)
            {
                foreach (Task childTask in task.Tasks )
                {
                    AddTaskNameToValueList(childTask);
                }            
            }
        }

        /// <summary>
        /// Handles a committed row number. An empty cell deletes the row; otherwise the task with
        /// that number is looked up and, if found, the Task Name cell and a FinishToStart type are
        /// filled in. It returns false after showing a message when no task has that number or when
        /// linking throws, which makes BeforeCellDeactivate cancel the move.
        /// </summary>
        private bool ProcessInputInRowNumberColumn()
        {
            if (this.mostRecentlyEditedCell.Text == string.Empty)
            {
                // No row number specified - delete the row.
                this.mostRecentlyEditedCell.Row.Delete(false);
            }
            else
            {
                // Get the predecessor Task based on the specified row number.
                Task predecessor = this.Project.TaskFromRowNumber((int)this.mostRecentlyEditedCell.Value);
                UltraGridRow rowWithTask = this.mostRecentlyEditedCell.Row;
                if (predecessor != null)
                {
                    try
                    {
                        // The link is added so that any exception the dependency collection raises
                        // for this predecessor is caught and shown here. It is removed again
                        // below, whether it was added here or already present, because UpdateTask
                        // rebuilds all links from the grid rows.
                        if (!this.CurrentTask.Dependencies.Contains(predecessor))
                        {
                            this.CurrentTask.Dependencies.Add(predecessor, TaskDependencyType.FinishToStart);
                        }
                        rowWithTask.Cells["Task Name"].Value = predecessor.Name;
                        rowWithTask.Cells["Task Dependency Type"].Value = TaskDependencyType.FinishToStart;

                        // Temp remove predecessor so that it doesnt display the error since the task already exists in the dependencies collection
                        if (this.CurrentTask.Dependencies.Contains(predecessor))
                        {
                            this.CurrentTask.Dependencies.Remove(predecessor);
                        }
                    }
                    catch (Exception exc)
                    {
                        // Returning false makes BeforeCellDeactivate cancel and reopen the cell
                        // for editing.
                        this.ShowError(exc.Message);
                        return false;
                    }
                }
                else
                {
                    this.ShowError(SR.GetString("TaskDialog_InvalidRowNumberError"));
                    return false;
                }
            }

            return true;
        }

        /// <summary>
        /// Counterpart of ProcessInputInRowNumberColumn for the Task Name cell. It resolves the
        /// typed or chosen name with TaskFromName and fills in Row Number and a FinishToStart type,
        /// and a success clears isTaskNameDirty. Unlike the row number path, an exception here also
        /// deletes the row and leaves the flag set.
        /// </summary>
        private bool ProcessInputInTaskNameColumn()
        {
            if (this.mostRecentlyEditedCell.Text == string.Empty)
            {
                // No task name specified - delete the row.
                this.mostRecentlyEditedCell.Row.Delete(false);
            }
            else if (this.isTaskNameDirty)
            {
                // Get the predecessor Task based on the specified task name.
                Task predecessor = this.Project.TaskFromName(this.mostRecentlyEditedCell.Text);
                UltraGridRow rowWithTask = this.mostRecentlyEditedCell.Row;
                if (predecessor != null)
                {
                    try
                    {
                        if (!this.CurrentTask.Dependencies.Contains(predecessor))
                        {
                            this.CurrentTask.Dependencies.Add(predecessor, TaskDependencyType.FinishToStart);
                        }
                        rowWithTask.Cells["Row Number"].Value = predecessor.RowNumber;
                        rowWithTask.Cells["Task Dependency Type"].Value = TaskDependencyType.FinishToStart;
                        this.isTaskNameDirty = false;

                        // Temp remove predecessor so that it doesnt display the error since the task already exists in the dependencies collection
                        if (this.CurrentTask.Dependencies.Contains(predecessor))
                        {
                            this.CurrentTask.Dependencies.Remove(predecessor);
                        }
                    }
                    catch (Exception exc)
                    {
                        this.ShowError(exc.Message);
                        this.isTaskNameDirty = true;
                        // The row is removed rather than kept with a name that could not be
                        // linked.
                        rowWithTask.Delete(false);
                        return false;
                    }
                }
                else
                {
                    this.ShowError(SR.GetString("TaskDialog_InvalidTaskNameError"));
                    return false;
                }
            }

            return true;
        }

        /// <summary>
        /// Checks the selected type only when the dialog edits an existing summary task. The cell
        /// text is mapped back to a TaskDependencyType through the column's value list, and a type
        /// that Task.IsValidForSummary rejects makes the method return false, showing the message
        /// only when showErrorMessage is true. New or non-summary tasks, and any exception during
        /// the lookup or cast, give true.
        /// </summary>
        private bool ProcessInputInTaskDependencyTypeColumn(bool showErrorMessage)
        {
            //  Validate the dependency type value for summary Tasks.
            Task existingTask = this.TaskDialog.ExistingTask;
            bool isExistingTaskSummary = existingTask != null ? existingTask.IsSummary : false;
            if (isExistingTaskSummary)
            {
                int index = -1;
                try
                {
                    TaskDependencyType dependencyType = (TaskDependencyType)this.mostRecentlyEditedCell.Column.ValueList.GetValue(this.mostRecentlyEditedCell.Text, ref index );
                    
                    TaskDependencyException exc = null;
                    if ( isExistingTaskSummary == true && Task.IsValidForSummary( dependencyType ) == false )
                    {
                        exc = TaskDependencyException.CreateInstance_InvalidForSummary( this.TaskDialog.ExistingTask, dependencyType );
                    }

                    if (exc != null)
                    {
                        if (showErrorMessage)
                        {
                            this.ShowError(exc.Message);
                        }
                        return false;
                    }
                }
                catch (Exception)
                {
                    
                }
            }

            return true;
        }

        /// <summary>
        /// Identifies the column by comparing against the band's column objects; a null cell gives
        /// None, which UpdateCurrentRow treats as success.
        /// </summary>
        private PredecessorGridColumnType GetPredecessorGridColumnTypeForCell(UltraGridCell cell)
        {
            if (cell != null)
            {
                if (cell.Column.Equals(this.gridPredecessors.DisplayLayout.Bands[0].Columns["Row Number"]))
                {
                    return PredecessorGridColumnType.RowNumber;
                }

                if (cell.Column.Equals(this.gridPredecessors.DisplayLayout.Bands[0].Columns["Task Name"]))
                {
                    return PredecessorGridColumnType.TaskName;
                }

                if (cell.Column.Equals(this.gridPredecessors.DisplayLayout.Bands[0].Columns["Task Dependency Type"]))
                {
                    return PredecessorGridColumnType.TaskDependencyType;
                }
            }

            return PredecessorGridColumnType.None;
        }

        /// <summary>
        /// Turns a locked Dependency Type cell back to AllowEdit. AfterCellActivate calls this when
        /// the row's Row Number or Task Name cell is activated, undoing the lock it sets while both
        /// are empty.
        /// </summary>
        private void EnableTaskDependencyTypeColumn()
        {
            UltraGridRow row = this.mostRecentlyEditedCell.Row;
            UltraGridColumn taskDependencyColumn = row.Band.Columns["Task Dependency Type"];
            if (row.Cells[taskDependencyColumn].Activation == Activation.NoEdit)
            {
                row.Cells[taskDependencyColumn].Activation = Activation.AllowEdit;
            }
        }

        /// <summary>
        /// Refreshes mostRecentlyEditedCell from the active cell and runs that column's validation.
        /// It returns true when no cell is active or the cell is in none of the three columns.
        /// </summary>
        private bool UpdateCurrentRow()
        {
            bool success = true;

            this.mostRecentlyEditedCell = this.gridPredecessors.ActiveCell;
            switch (this.GetPredecessorGridColumnTypeForCell(this.mostRecentlyEditedCell))
            {
                case PredecessorGridColumnType.RowNumber:
                    success = ProcessInputInRowNumberColumn();
                    break;

                case PredecessorGridColumnType.TaskName:
                    success = ProcessInputInTaskNameColumn();
                    break;

                case PredecessorGridColumnType.TaskDependencyType:
                    success = ProcessInputInTaskDependencyTypeColumn(true);
                    break;
            }

            return success;
        }

        #region InitializePropertiesOfChildControls
        
        /// <summary>
        /// Applies the resolved Predecessors permission. Disabled task settings or NoEdit disable
        /// the whole grid. ActivateOnly blocks updates, new rows and cell selection; Disabled
        /// blocks updates and new rows but leaves the grid enabled; any other value leaves the grid
        /// unchanged.
        /// </summary>
        private void InitializePropertiesOfChildControls()
        {
            if (!this.IsTaskSettingsEnabled)
            {
                this.gridPredecessors.Enabled = false;
            }
            else
            {
                ResolvedTaskSettings resolvedTaskSettings = this.CurrentTaskResolvedTaskSettings;
                Activation activation = resolvedTaskSettings.GetCellActivation(TaskField.Predecessors);
                switch (activation)
                {
                    case Activation.NoEdit:
                        {
                            gridPredecessors.Enabled = false;
                        }
                        break;
                    case Activation.ActivateOnly:
                        {
                            this.gridPredecessors.DisplayLayout.Override.AllowUpdate = DefaultableBoolean.False;
                            this.gridPredecessors.DisplayLayout.Override.AllowAddNew = AllowAddNew.No;
                            this.gridPredecessors.DisplayLayout.Override.SelectTypeCell = SelectType.None;
                        }
                        break;
                    case Activation.Disabled:
                        {
                            this.gridPredecessors.DisplayLayout.Override.AllowUpdate = DefaultableBoolean.False;
                            this.gridPredecessors.DisplayLayout.Override.AllowAddNew = AllowAddNew.No;
                        }
                        break;
                }
            }

            // Sizes the label to its measured text plus 9 pixels (3 * extra); text measuring 79 by
            // 13 gives an 88 by 13 label. The text is measured after localization, so the width
            // fits the translated caption.
            const int extra = 3;
            Size size;

            size = TextRenderer.MeasureText(this.lblPredecessors.Text, this.lblPredecessors.Font);

            this.lblPredecessors.Size = new System.Drawing.Size(size.Width + (extra * 3), size.Height);
        }

        #endregion InitializePropertiesOfChildControls

        #region Methods for gridPredecessors

        /// <summary>
        /// Configures the columns when the grid lays out the bound band. Dependency Type becomes a
        /// dropdown of Task's dependency type values, and Task Name becomes a dropdown over the
        /// filtered task list with append-style auto-completion. Binding in InitDialog raises this
        /// before InitializePropertiesOfChildControls runs, so that method's restrictions override
        /// the AllowUpdate set here.
        /// </summary>
        private void gridPredecessors_InitializeLayout(object sender, InitializeLayoutEventArgs e)
        {

            e.Layout.Bands[0].Columns["Task Dependency Type"].Style = Win.UltraWinGrid.ColumnStyle.DropDownList;
            e.Layout.Bands[0].Columns["Task Dependency Type"].Nullable = Infragistics.Win.UltraWinGrid.Nullable.SetDefaultOnly;
            e.Layout.Bands[0].Columns["Task Dependency Type"].ValueList = Task.GetValueList(TaskPropertyIds.DependencyType);

            GenerateTaskNameValueList();
            e.Layout.Bands[0].Columns["Task Name"].Style = Win.UltraWinGrid.ColumnStyle.DropDownList;
            e.Layout.Bands[0].Columns["Task Name"].ValueList = e.Layout.ValueLists["TaskNameValueList"];
            e.Layout.Bands[0].Columns["Task Name"].AutoCompleteMode = AutoCompleteMode.Append;

            e.Layout.Override.AllowUpdate = DefaultableBoolean.True;
        }

        /// <summary>
        /// Validates the cell being left before the grid moves on. A Task Name cell whose text
        /// matches the task at the row's Row Number is passed unchanged; for example, row number 5
        /// of a task named Design with Design in the name cell. Otherwise UpdateCurrentRow runs,
        /// and a failure cancels the move and puts the same cell back into edit mode.
        /// </summary>
        private void gridPredecessors_BeforeCellDeactivate(object sender, CancelEventArgs e)
        {
            this.mostRecentlyEditedCell = this.gridPredecessors.ActiveCell;

            
            PredecessorGridColumnType predecessorGridColumnType = this.GetPredecessorGridColumnTypeForCell(this.mostRecentlyEditedCell);

            // If we shorten the row so that the Task Name and Row Number match up, we were going to revert the change 
            // because internally the BeforeCellDeactivate event was canceled with no error message provided.
            if ( predecessorGridColumnType == PredecessorGridColumnType.TaskName )
            {
                UltraGridRow row = this.mostRecentlyEditedCell.Row;

                // A new row holds DBNull, whose ToString is empty, so the lookup runs only once a
                // row number has been entered.
                if ( String.IsNullOrEmpty( row.Cells[ "Row Number" ].Value.ToString() ) == false )
                {
                    Task predecessor = this.Project.TaskFromRowNumber( (int)row.Cells[ "Row Number" ].Value );
                    if ( predecessor != null && predecessor.Name.Equals( this.mostRecentlyEditedCell.Value.ToString() ) )
                        return;
                }
            }

            bool success = this.UpdateCurrentRow();

            if (!success)
            {
                // Show error and go back to entering edit mode on the cell that the current value is invalid.
                e.Cancel = true;

                // The grid was trying to enter edit mode when we couldn't deactivate, but the cell was null.
                if ( this.mostRecentlyEditedCell != null )
                    this.mostRecentlyEditedCell.EnterEditMode();
            }
        }

        /// <summary>
        /// Replaces the grid's own data-error message with the localized message for the last
        /// edited cell's column, and cancels the grid's default handling.
        /// </summary>
        private void gridPredecessors_Error(object sender, Infragistics.Win.UltraWinGrid.ErrorEventArgs e)
        {
            PredecessorGridColumnType type = GetPredecessorGridColumnTypeForCell(mostRecentlyEditedCell);
            string errorMessage = string.Empty;
            switch (type)
            {
                case PredecessorGridColumnType.TaskName:
                    errorMessage = SR.GetString("TaskDialog_InvalidTaskNameError");
                    break;

                case PredecessorGridColumnType.RowNumber:
                    errorMessage = SR.GetString("TaskDialog_InvalidRowNumberError");
                    break;

                case PredecessorGridColumnType.TaskDependencyType:
                    errorMessage = SR.GetString("TaskDialog_InvalidTaskDependencyTypeError");
                    break;
            }
            this.ShowError(errorMessage);
            e.Cancel = true;
        }

        /// <summary>
        /// Choosing a name from the dropdown marks it dirty and processes it at once, so Row Number
        /// and Dependency Type fill in before the cell is left. Any failure has already shown its
        /// message, so the return value is not used.
        /// </summary>
        private void gridPredecessors_AfterCellListCloseUp(object sender, CellEventArgs e)
        {
            PredecessorGridColumnType type = GetPredecessorGridColumnTypeForCell(mostRecentlyEditedCell);
            if (type == PredecessorGridColumnType.TaskName)
            {
                this.isTaskNameDirty = true;
                UpdateCurrentRow();
            }
        }

        /// <summary>
        /// Remembers the newly active cell and controls the Dependency Type lock. The cell becomes
        /// NoEdit while both Row Number and Task Name are empty, so no type can be set on a row
        /// without a task. Activating either of the other two cells unlocks it.
        /// </summary>
        private void gridPredecessors_AfterCellActivate(object sender, EventArgs e)
        {
            mostRecentlyEditedCell = gridPredecessors.ActiveCell;
            PredecessorGridColumnType type = GetPredecessorGridColumnTypeForCell(mostRecentlyEditedCell);
            switch (type)
            {
                case PredecessorGridColumnType.TaskDependencyType:
                    //  Disallow editing Dependency Type, if both Row Number and Task Name are not valid.
                    UltraGridRow row = mostRecentlyEditedCell.Row;
                    UltraGridColumn rowNumberColumn = row.Band.Columns["Row Number"];
                    UltraGridColumn taskNameColumn = row.Band.Columns["Task Name"];
                    if (row.GetCellText(rowNumberColumn).Equals(string.Empty) && row.GetCellText(taskNameColumn).Equals(string.Empty))
                    {
                        mostRecentlyEditedCell.Activation = Activation.NoEdit;
                    }
                    break;
                case PredecessorGridColumnType.TaskName:
                    EnableTaskDependencyTypeColumn();
                    break;
                case PredecessorGridColumnType.RowNumber:
                    EnableTaskDependencyTypeColumn();
                    break;
            }
        }

        /// <summary>
        /// Typing in Task Name only marks it dirty, leaving the lookup to deactivation or dropdown
        /// close-up. A change in Dependency Type is validated at once, so a type that a summary
        /// task rejects is reported as soon as it is chosen.
        /// </summary>
        private void gridPredecessors_CellChange(object sender, CellEventArgs e)
        {
            PredecessorGridColumnType type = GetPredecessorGridColumnTypeForCell(this.gridPredecessors.ActiveCell);
            if (type == PredecessorGridColumnType.TaskName)
            {
                if (!this.isTaskNameDirty)
                {
                    this.isTaskNameDirty = true;
                }
            }
            else if (type == PredecessorGridColumnType.TaskDependencyType)
            {
                this.UpdateCurrentRow();
            }
        }

        #endregion Methods for gridPredecessors

        /// <summary>
        /// When focus leaves the grid, checks the last edited cell again without changing its row:
        /// a row number must parse and match a task, and a name must match a task. A failed parse
        /// sets failure without a message, while an unmatched value shows one. On failure, focus
        /// returns to the grid with that cell in edit mode.
        /// </summary>
        private void gridPredecessors_Leave(object sender, EventArgs e)
        {
            bool success = true;
            if (this.mostRecentlyEditedCell != null && this.mostRecentlyEditedCell.Value != null)
            {
                PredecessorGridColumnType type = GetPredecessorGridColumnTypeForCell(this.mostRecentlyEditedCell);
                if (this.mostRecentlyEditedCell.Text != string.Empty)
                {
                    if (type == PredecessorGridColumnType.RowNumber)
                    {
                        // the only value we have to verify is the row number
                        try
                        {
                            int rowNumber = int.Parse(this.mostRecentlyEditedCell.Text);

                            Task task = this.Project.TaskFromRowNumber(rowNumber);
                            
                            if (task == null)
                            {
                                success = false;
                                ShowError(SR.GetString("TaskDialog_InvalidRowNumberError"));
                            }
                        }
                        catch (Exception) { success = false; }
                    }

                    if(type == PredecessorGridColumnType.TaskName)
                    {
                        Task task = this.Project.TaskFromName(this.mostRecentlyEditedCell.Text);
                        if (task == null)
                        {
                            success = false;
                            ShowError(SR.GetString("TaskDialog_InvalidTaskNameError"));
                        }
                    }
                }
            }

            if (!success)
            {
                ((UltraGrid)sender).Focus();
                this.mostRecentlyEditedCell.EnterEditMode();
            }
        }

        #endregion Methods

        #region TaskDialogPageControl Overrides

        /// <summary>
        /// Binds the predecessor table and turns on an add-new row at the bottom. It then saves the
        /// current links and resets the name flag before applying localization and permissions. The
        /// saved links are keyed by row number, so UpdateTask's restore looks them up again through
        /// TaskFromRowNumber.
        /// </summary>
        internal override void InitDialog(TaskDialog dialog)
        {
            base.InitDialog(dialog);

            Task selectedTask = dialog.CurrentTask;
            UltraCalendarInfo calendarInfo = dialog.CalendarInfo;

            gridPredecessors.DataSource = GenerateDataTableOfPredecessors(selectedTask);

            // Set before InitializePropertiesOfChildControls so that its ActivateOnly and Disabled
            // cases can turn adding off again.
            gridPredecessors.DisplayLayout.Override.AllowAddNew = AllowAddNew.TemplateOnBottom;


            this.initialDependencies = new Dictionary<int, TaskDependencyType>();
            this.isTaskNameDirty = false;
            foreach (TaskDependency dependency in this.CurrentTask.Dependencies)
            {
                this.initialDependencies.Add(dependency.Predecessor.RowNumber, dependency.DependencyType);
            }

            // Localization addresses the bound columns, so it must follow binding; it must also
            // precede label sizing so the width matches the translated text.
            InitializeLocalizableDialogStrings();
            this.InitializePropertiesOfChildControls();
        }

        /// <summary>
        /// Saves the grid to the task in two phases. First, the last edited cell is checked again
        /// as the grid handlers do; a failure returns through exception with the cell back in edit
        /// mode, before any link is touched, and an empty value deletes its row. Then all links are
        /// cleared and one is added per row, preferring Row Number over Task Name. For example, row
        /// number 7 next to another task's name links the task at row 7.
        /// </summary>
        internal override bool UpdateTask(out Exception exception)
        {
            exception = null;

            if (this.mostRecentlyEditedCell != null)
            {
                PredecessorGridColumnType type = GetPredecessorGridColumnTypeForCell(this.mostRecentlyEditedCell);
                if (this.mostRecentlyEditedCell.Value != null && this.mostRecentlyEditedCell.Value.ToString() != string.Empty)
                {
                    if (type == PredecessorGridColumnType.RowNumber)
                    {
                        //We have to check for results by calling TaskFromRowNumber() because we may not have called Task.Tasks collection's
                        // AddRange method and therefore the row number convertor was never initialized, which is required to get a task by the row number.
                        // Additionally, previously recorded tasks' row numbers could have been saved in a calendar info property recorded in a hexformat,
                        // which also requires that the RowNumberConvertor is initialized before asking the collection for the task by a row number.
                        // In this case we need to explicitly say whether or not the value is valid.
                        Task task = this.Project.TaskFromRowNumber((int)this.mostRecentlyEditedCell.Value);
                        if (task == null)
                        {
                            exception = new InvalidOperationException(SR.GetString("TaskDialog_InvalidRowNumberError"));
                            this.mostRecentlyEditedCell.EnterEditMode();
                            return false;
                        }
                    }

                    if (type == PredecessorGridColumnType.TaskName)
                    {
                        Task predecessor = this.Project.TaskFromName(this.mostRecentlyEditedCell.Value.ToString());
                        if (predecessor == null)
                        {
                            exception = new InvalidOperationException(SR.GetString("TaskDialog_InvalidTaskNameError"));
                            this.mostRecentlyEditedCell.EnterEditMode();
                            return false;
                        }

                        // Keep the row number synchronized with the task name.
                        UltraGridRow row = mostRecentlyEditedCell.Row;
                        bool updateRowNumber = true;
                        // The row number is kept when it already points at a task with this name,
                        // the same check that BeforeCellDeactivate makes.
                        if ( String.IsNullOrEmpty( row.Cells[ "Row Number" ].Value.ToString() ) == false )
                        {
                            Task taskWithRowNumber = this.Project.TaskFromRowNumber( (int)row.Cells[ "Row Number" ].Value );
                            if ( taskWithRowNumber != null && taskWithRowNumber.Name.Equals( this.mostRecentlyEditedCell.Value.ToString() ) )
                                updateRowNumber = false;
                        }

                        // Otherwise the row number is replaced with the named task's number, so
                        // the rebuild below, which prefers Row Number, links the task the user
                        // named.
                        if ( updateRowNumber )
                            this.mostRecentlyEditedCell.Row.Cells[ "Row Number" ].Value = predecessor.RowNumber;

                    }

                    if (type == PredecessorGridColumnType.TaskDependencyType)
                    {
                        // Passing false suppresses the message box, since the error is returned
                        // through exception instead.
                        bool success = this.ProcessInputInTaskDependencyTypeColumn(false);
                        if (!success)
                        {
                            exception = new InvalidOperationException(SR.GetString("TaskDialog_InvalidTaskDependencyTypeError"));
                            this.mostRecentlyEditedCell.EnterEditMode();
                            return false;
                        }
                    }
                }

                UltraGridRow activeRow = this.mostRecentlyEditedCell.Row;

                // A value whose text is empty, such as DBNull in an untouched row, removes that
                // row before the rebuild reads the rows.
                if (this.mostRecentlyEditedCell.Value != null && this.mostRecentlyEditedCell.Value.ToString() == string.Empty)
                {
                    activeRow.Delete(false);
                }
            }

            // Links are cleared and rebuilt from the grid rows only after the last edited cell
            // passed its checks, so an exit above keeps the task's links.
            this.CurrentTask.Dependencies.Clear();

            try
            {
                foreach (UltraGridRow row in gridPredecessors.Rows)
                {
                    Task dependentTask = null;

                    // An empty Row Number holds DBNull, whose string is empty, so the lookup by
                    // number is skipped and the name decides.
                    if (row.Cells["Row Number"].Value.ToString() != string.Empty)
                    {
                        // if the row number is set, get use it to get the dependent task
                        dependentTask = this.Project.TaskFromRowNumber((int)row.Cells["Row Number"].Value);
                    }

                    Task dependentTask2 = null;

                    if (row.Cells["Task Name"].Text != string.Empty)
                    {
                        // if the task name is set, use it to get the dependent task
                        dependentTask2 = this.Project.TaskFromName(row.Cells["Task Name"].Text);
                    }

                    // An empty type cell, or one whose value cannot be cast, keeps the default
                    // FinishToStart.
                    TaskDependencyType dependencyType = TaskDependencyType.FinishToStart;
                    if (row.Cells["Task Dependency Type"].Value.ToString() != string.Empty)
                    {
                        try
                        {
                            dependencyType = (TaskDependencyType)row.Cells["Task Dependency Type"].Value;
                        }
                        catch (Exception) { }
                    }
                    // Add dependent task to dependents collection.

                    if (dependentTask != null)
                    {
                        this.CurrentTask.Dependencies.Add(dependentTask, dependencyType);
                    }
                    else if (dependentTask2 != null)
                    {
                        this.CurrentTask.Dependencies.Add(dependentTask2, dependencyType);
                    }
                    else
                    {
                        // A row that resolves to no task stops the whole rebuild and goes to the
                        // catch below.
                        throw new InvalidOperationException(SR.GetString("TaskDialog_InvalidTaskNameOrRowNumber"));
                    }
                }
            }
            catch (Exception exc)
            {
                // clear and readd the initial set of dependencies, since there was a problem with adding
                // the task we intended to.
                this.CurrentTask.Dependencies.Clear();
                // Restoring from the saved links also removes any links already added from earlier
                // rows; the caller receives the original exception.
                foreach (int rowNumber in initialDependencies.Keys)
                {
                    Task task = this.Project.TaskFromRowNumber(rowNumber);
                    this.CurrentTask.Dependencies.Add(task, initialDependencies[rowNumber]);
                }

                if (this.mostRecentlyEditedCell != null)
                {
                    if (this.mostRecentlyEditedCell.CanEnterEditMode)
                    {
                        this.mostRecentlyEditedCell.EnterEditMode();
                    }
                }
                exception = exc;
                return false;
            }

            return true;
        }

        #endregion TaskDialogPageControl Overrides

        #region Auto-generated Code

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            // The designer container is disposed only on an explicit Dispose call, not during
            // finalization.
            if (disposing)
            {
                if (components != null)
                {
                    components.Dispose();
                }
            }
            base.Dispose(disposing);
        }

        /// -----------------------------------------------------------------------------
        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        /// -----------------------------------------------------------------------------
        private void InitializeComponent()
        {
            this.lblPredecessors = new Infragistics.Win.Misc.UltraLabel();
            this.gridPredecessors = new Infragistics.Win.UltraWinGrid.UltraGrid();
            ((System.ComponentModel.ISupportInitialize)(this.gridPredecessors)).BeginInit();
            this.SuspendLayout();
            // 
            // lblPredecessors
            // 
            this.lblPredecessors.Location = new System.Drawing.Point(17, 11);
            this.lblPredecessors.Name = "lblPredecessors";
            this.lblPredecessors.Size = new System.Drawing.Size(79, 17);
            this.lblPredecessors.TabIndex = 26;
            this.lblPredecessors.Text = "Predecessors:";
            // 
            // gridPredecessors
            // 
            this.gridPredecessors.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns;
            this.gridPredecessors.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.gridPredecessors.Location = new System.Drawing.Point(17, 25);
            this.gridPredecessors.Name = "gridPredecessors";
            this.gridPredecessors.Size = new System.Drawing.Size(600, 235);
            this.gridPredecessors.TabIndex = 27;
            this.gridPredecessors.Error += new Infragistics.Win.UltraWinGrid.ErrorEventHandler(this.gridPredecessors_Error);
            this.gridPredecessors.BeforeCellDeactivate += new System.ComponentModel.CancelEventHandler(this.gridPredecessors_BeforeCellDeactivate);
            this.gridPredecessors.AfterCellActivate += new System.EventHandler(this.gridPredecessors_AfterCellActivate);
            this.gridPredecessors.Leave += new System.EventHandler(this.gridPredecessors_Leave);
            this.gridPredecessors.AfterCellListCloseUp += new Infragistics.Win.UltraWinGrid.CellEventHandler(this.gridPredecessors_AfterCellListCloseUp);
            this.gridPredecessors.InitializeLayout += new Infragistics.Win.UltraWinGrid.InitializeLayoutEventHandler(this.gridPredecessors_InitializeLayout);
            this.gridPredecessors.CellChange += new Infragistics.Win.UltraWinGrid.CellEventHandler(this.gridPredecessors_CellChange);
            // 
            // TaskDialogPredecessorsPage
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.gridPredecessors);
            this.Controls.Add(this.lblPredecessors);
            this.Name = "TaskDialogPredecessorsPage";
            this.Size = new System.Drawing.Size(630, 260);
            ((System.ComponentModel.ISupportInitialize)(this.gridPredecessors)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion Auto-generated Code
    }
}
