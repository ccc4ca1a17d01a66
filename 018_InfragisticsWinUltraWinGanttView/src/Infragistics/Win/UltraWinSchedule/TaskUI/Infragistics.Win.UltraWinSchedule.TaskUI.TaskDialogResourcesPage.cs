/*
 * Lets a task dialog page show and edit the owners assigned to a task as a one-column grid of
 * names, where each cell offers a dropdown of the calendar's visible owners. InitDialog builds a
 * DataTable from the task's current resources, records their names in initialOwnerNames, binds the
 * grid and then applies localized text and the activation rules from the resolved task settings.
 * The grid's InitializeLayout handler attaches the owner value list, and the cell and focus
 * handlers delete rows whose cell was left empty. UpdateTask rebuilds the task's resource list
 * from the grid, creating owners for unknown names, and on an exception rolls back to the recorded
 * names.
 */
namespace Infragistics.Win.UltraWinSchedule.TaskUI
{
	#region Using directives

	using System;
	using System.ComponentModel;
	using System.Drawing;
	using Infragistics.Win.UltraWinGrid;
	using Infragistics.Win.UltraWinGanttView;
	using System.Collections.Generic;
	using System.Data;
	using Infragistics.Shared;

	#endregion Using directives

	/// <summary>
	/// The ToolboxItem attribute set to false keeps this page out of the designer toolbox.
	/// </summary>
	[ToolboxItem(false)]
    internal class TaskDialogResourcesPage : TaskDialogPageControl
    {
		#region Member Fields

        /// <summary>
        /// Serves as both the DataTable column name and the grid column key, so every lookup
        /// through Columns[PropertyIdentity] depends on the two matching.
        /// </summary>
        private const string PropertyIdentity = "Resource Name";
        /// <summary>
        /// Key that ties the value list built in GenerateResourceNameValueList to the resource
        /// column in gridResources_InitializeLayout.
        /// </summary>
        private const string ValueListId = "ResourceNameValueList";

        // used to remember which cell was being edited before changing tabs
        private Infragistics.Win.UltraWinGrid.UltraGridCell mostRecentlyEditedCell;

        // used for restoring resource list in case of an error
        private List<string> initialOwnerNames;

        private System.ComponentModel.IContainer components;
        private Infragistics.Win.UltraWinGrid.UltraGrid gridResources;
        private Infragistics.Win.Misc.UltraLabel lblResources;
        #endregion Member Fields

		#region Constructor

        /// <summary>
        /// Initializes a new instance of <see cref="TaskDialogResourcesPage"/>.
        /// </summary>
        public TaskDialogResourcesPage() : base()
        {
            // Only creates the controls and wires the grid events; the grid stays empty until
            // InitDialog binds data.
            this.InitializeComponent();
        }
		#endregion Constructor

		#region Methods
        /// <summary>
        /// Indexes the bound column by key, so it only works after DataSource has been set in
        /// InitDialog.
        /// </summary>
        private void InitializeLocalizableDialogStrings()
        {
            this.lblResources.Text = SR.GetString("TaskDialog_lblResources");
            this.gridResources.DisplayLayout.Bands[0].Columns[PropertyIdentity].Header.Caption = SR.GetString("TaskDialog_ResourceNameCaption");
        }

        /// <summary>
        /// initialOwnerNames must already exist, since each row's name is appended to it;
        /// InitDialog creates the list just before calling this.
        /// </summary>
        private DataTable GenerateDataTableOfResources(Task task)
        {
            DataTable dataTable = new DataTable();
            dataTable.Columns.Add(PropertyIdentity, typeof(string));

            foreach (Owner resource in task.Resources)
            {
                dataTable.Rows.Add(new object[] { resource.NameResolved });
                initialOwnerNames.Add(resource.NameResolved);
            }

            // AcceptChanges marks the loaded rows as Unchanged, so the initial resources are not
            // treated as pending additions.
            dataTable.AcceptChanges();
            return dataTable;
        }

        private void GenerateResourceNameValueList()
        {
            this.gridResources.DisplayLayout.ValueLists.Add(ValueListId);

            foreach (Owner owner in this.CalendarInfo.VisibleOwners)
            {
                // The unassigned owner is left out so it cannot be chosen from the dropdown.
                if (owner.IsUnassigned)
                    continue;

                string ownerName = owner.NameResolved;
                this.gridResources.DisplayLayout.ValueLists[ValueListId].ValueListItems.Add(ownerName);
            }
        }

        private void InitializePropertiesOfChildControls()
		{
            if (this.IsTaskSettingsEnabled == false)
            {
                this.gridResources.Enabled = false;
            }
            else
            {
                ResolvedTaskSettings resolved = this.CurrentTaskResolvedTaskSettings;
                // The activation for the Resources field decides how far the grid is locked; any
                // other value falls to default and keeps the editable setup from InitDialog and
                // InitializeLayout.
                switch (resolved.GetCellActivation(TaskField.Resources))
                {
                    case Infragistics.Win.UltraWinGrid.Activation.NoEdit:
                    {
                        // NoEdit and ActivateOnly block updates and new rows; Disabled and
                        // disabled task settings lock the whole grid.
                        this.gridResources.DisplayLayout.Override.AllowUpdate = DefaultableBoolean.False;
                        this.gridResources.DisplayLayout.Override.AllowAddNew = AllowAddNew.No;
                        break;
                    }
                    case Activation.ActivateOnly:
                    {
                        this.gridResources.DisplayLayout.Override.AllowUpdate = DefaultableBoolean.False;
                        this.gridResources.DisplayLayout.Override.AllowAddNew = AllowAddNew.No;
                        // Besides blocking edits, turning off cell selection keeps cells from
                        // being selected.
                        this.gridResources.DisplayLayout.Override.SelectTypeCell = SelectType.None;
                        break;
                    }
                    case Activation.Disabled:
                        {
                            this.gridResources.Enabled = false;
                            break;
                        }
                    default:
                        break;
                }
            }

            //  TFS 84099 - [Reg][yukon] Text of Resources label lies off the label border
			int padding = 3;
			Size textSize = System.Windows.Forms.TextRenderer.MeasureText(this.lblResources.Text, this.lblResources.Font);
			// Widens the label to fit the localized text plus three paddings; for example, text
			// measured at 70 px wide gives a label 79 px wide, at the measured height.
			this.lblResources.Size = new Size(textSize.Width + 3 * padding, textSize.Height);
		}

        private void gridResources_InitializeLayout(object sender, InitializeLayoutEventArgs e)
        {
            // Builds the dropdown items before the column's ValueList is pointed at that list.
            this.GenerateResourceNameValueList();
            e.Layout.Bands[0].Columns[PropertyIdentity].Style = ColumnStyle.DropDown;
            e.Layout.Bands[0].Columns[PropertyIdentity].ValueList = e.Layout.ValueLists[ValueListId];
            // Updates start on here and are turned off only by the activation cases in
            // InitializePropertiesOfChildControls.
            e.Layout.Override.AllowUpdate = DefaultableBoolean.True;
        }

        private void gridResources_AfterCellActivate(object sender, EventArgs e)
        {
            // Records the active cell so the Leave handler can find it after focus leaves the
            // grid.
            this.mostRecentlyEditedCell = this.gridResources.ActiveCell;
        }

        private void gridResources_BeforeCellDeactivate(object sender, CancelEventArgs e)
        {
            this.mostRecentlyEditedCell = this.gridResources.ActiveCell;

            // A cell left blank removes its whole row, so empty names never reach UpdateTask as
            // rows.
            if( this.mostRecentlyEditedCell.Text == string.Empty )
                this.mostRecentlyEditedCell.Row.Delete(false);
        }

        private void gridResources_Error(object sender, Infragistics.Win.UltraWinGrid.ErrorEventArgs e)
        {
            this.ShowError(SR.GetString("TaskDialog_InvalidResourceNameError"));
            // Setting Cancel after ShowError suppresses the grid's default error handling, leaving
            // this page's localized message.
            e.Cancel = true;
        }

        private void gridResources_Leave(object sender, EventArgs e)
        {
            // The null check covers leaving the grid before any cell was activated.
            if (this.mostRecentlyEditedCell != null && this.mostRecentlyEditedCell.Text == string.Empty)
            {
                this.mostRecentlyEditedCell.Row.Delete(false);//TFS46219 - pass false instead of true (bIncludeChildren)
            }
        }

        internal override void InitDialog(TaskDialog dialog)
        {
            base.InitDialog(dialog);

            Task task = dialog.CurrentTask;
            UltraCalendarInfo calendarInfo = dialog.CalendarInfo;

            this.initialOwnerNames = new List<string>();

            // Binding the table raises InitializeLayout, which turns updates on; the activation
            // rules applied afterward at the end of InitDialog can then turn them back off.
            this.gridResources.DataSource = this.GenerateDataTableOfResources(task);
            this.gridResources.DisplayLayout.Bands[0].Columns[PropertyIdentity].AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append;
            this.gridResources.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.FixedAddRowOnTop;
            // Runs before InitializePropertiesOfChildControls so the label is sized from the
            // localized text rather than the designer text.
            this.InitializeLocalizableDialogStrings();
            this.InitializePropertiesOfChildControls();
        }

        internal override bool UpdateTask(out Exception exception)
        {
            exception = null;
            // Clearing first makes the grid the full replacement for the task's resources rather
            // than a merge.
            this.CurrentTask.Resources.Clear();
            try
            {
                foreach (UltraGridRow row in this.gridResources.Rows)
                {
                    string resourceString = row.Cells[PropertyIdentity].Text;
                    char[] delimiter = new char[] { ',' };
                    // One cell may hold several names; for example, "Lab, Printer" splits into
                    // "Lab" and " Printer", and Trim turns the second into "Printer".
                    string[] resources = resourceString.Split(delimiter);
                    
                    foreach (string resource in resources)
                    {
                        string str = resource.Trim();
                        // Check if not already in list
                        Owner owner = null;
                        // Matching uses NameResolved across all calendar owners, not just the
                        // visible ones shown in the dropdown, and the first match wins.
                        foreach (Owner aOwner in this.CalendarInfo.Owners)
                        {
                            if (aOwner.NameResolved == str)
                            {
                                owner = aOwner;
                                break;
                            }
                        }
                        
                        if (owner == null)
                        {
                            // If not empty string, add new owner with that name
                            if (str == string.Empty)
                                continue;

                            // A name with no matching owner becomes a new owner, which is added to
                            // the calendar before being assigned to the task.
                            owner = new Owner(str);
                            owner.Name = str;
                            this.CalendarInfo.Owners.AddOwnerHelper(owner, true);
                        }

                        this.CurrentTask.Resources.Add(owner);

                    }
                }
            }
            catch (Exception)
            {
                // Rollback: the partly built list is discarded and rebuilt from the names recorded
                // when the page opened; names the Owners indexer no longer resolves are skipped.
                this.CurrentTask.Resources.Clear();

                foreach(string resource in initialOwnerNames)
                {
                    Owner owner = this.CalendarInfo.Owners[resource];
                    if( owner != null )
                        this.CurrentTask.Resources.Add(owner);
                }

                // Failure is reported through the out parameter and a false return rather than by
                // throwing.
                exception = new InvalidOperationException(SR.GetString("TaskDialog_InvalidOwnerError"));
                return false;
            }

            return true;
        }
		#endregion Methods	

        #region Non-Public Methods

        /// <summary>
        /// Cleans up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose( bool disposing )
        {
            if( disposing )
            {
                // components holds designer-created components and may be null when none were
                // registered.
                if( this.components != null )
                {
                    this.components.Dispose();
                }
            }
            base.Dispose( disposing );
        }

        #region Visual Studio Generated Code

        /// <summary> 
        /// Required method for Designer support.
        /// NOTE: This is not meant to be changed via the code editor.
        /// </summary>
        private void InitializeComponent()
        {
			this.gridResources = new Infragistics.Win.UltraWinGrid.UltraGrid();
			this.lblResources = new Infragistics.Win.Misc.UltraLabel();
			((System.ComponentModel.ISupportInitialize)(this.gridResources)).BeginInit();
			this.SuspendLayout();
			// 
			// gridResources
			// 
			this.gridResources.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns;
			this.gridResources.Location = new System.Drawing.Point(17, 25);
			this.gridResources.Name = "gridResources";
			this.gridResources.Size = new System.Drawing.Size(600, 224);
			this.gridResources.TabIndex = 34;
			this.gridResources.Error += new Infragistics.Win.UltraWinGrid.ErrorEventHandler(this.gridResources_Error);
			this.gridResources.BeforeCellDeactivate += new System.ComponentModel.CancelEventHandler(this.gridResources_BeforeCellDeactivate);
			this.gridResources.AfterCellActivate += new System.EventHandler(this.gridResources_AfterCellActivate);
			this.gridResources.Leave += new System.EventHandler(this.gridResources_Leave);
			this.gridResources.InitializeLayout += new Infragistics.Win.UltraWinGrid.InitializeLayoutEventHandler(this.gridResources_InitializeLayout);
			// 
			// lblResources
			// 
			this.lblResources.Location = new System.Drawing.Point(17, 11);
			this.lblResources.Name = "lblResources";
			this.lblResources.Size = new System.Drawing.Size(79, 17);
			this.lblResources.TabIndex = 33;
			this.lblResources.Text = "Resources:";
			// 
			// TaskDialogResourcesPage
			// 
			this.Controls.Add(this.gridResources);
			this.Controls.Add(this.lblResources);
			this.Name = "TaskDialogResourcesPage";
			this.Size = new System.Drawing.Size(630, 260);
			((System.ComponentModel.ISupportInitialize)(this.gridResources)).EndInit();
			this.ResumeLayout(false);
		}
        #endregion Visual Studio Generated Code

        #endregion Non-Public Methods
    }
}
