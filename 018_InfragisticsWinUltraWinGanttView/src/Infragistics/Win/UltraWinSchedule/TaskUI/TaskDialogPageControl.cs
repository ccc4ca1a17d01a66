/*
 * Base class for the task dialog pages. InitDialog stores the owning dialog and looks up resolved
 * task settings for the dialog's existing task if there is one, otherwise for its current task.
 * The helper properties forward to that dialog or those settings, so they can only be used after
 * InitDialog. Derived pages override InitDialog, UpdateTask and the touch and duration hooks.
 */
namespace Infragistics.Win.UltraWinSchedule.TaskUI
{
	using System;
	using System.Data;
	using System.Drawing;
	using System.Windows.Forms;
	using System.ComponentModel;

    using Infragistics.Win.UltraWinGanttView;
	using Infragistics.Win.UltraMessageBox;
	using Infragistics.Shared;



	/// <summary>
	/// Summary description for TaskDialogPageControl.
	/// </summary>
	[ToolboxItem(false)]
	internal class TaskDialogPageControl : System.Windows.Forms.UserControl
	{
        #region Private Members

        /// <summary>
        /// Null until InitDialog runs; CurrentTask, Project and CalendarInfo dereference it, so
        /// they throw if read earlier.
        /// </summary>
        private TaskDialog  dialog;
        /// <summary>
        /// Set by InitDialog; IsTaskSettingsEnabled reads its Enabled flag, so it also needs
        /// InitDialog first.
        /// </summary>
        private ResolvedTaskSettings resolvedTaskSettings;
        private System.ComponentModel.IContainer components = null;
        
        #endregion
        
        #region Constructor

		public TaskDialogPageControl()
		{
            this.InitializeComponent();
		}

        #endregion

        #region Properties

        #region TaskDialog

        internal TaskDialog TaskDialog
        {
            get
            {
                return this.dialog;
            }
        }

        #endregion

        #region CurrentTask
        
        internal Task CurrentTask
        {
            get
            {
                return this.dialog.CurrentTask;
            }
        }
		
        #endregion

        #region Project

        internal Project Project
        {
            get
            {
                return this.dialog.Project;                
            }
        }

        #endregion
        
        #region CalendarInfo

        internal UltraCalendarInfo CalendarInfo
        {
            get
            {
                return this.dialog.CalendarInfo;                
            }
        }

        #endregion
        
        #region IsTaskSettingsEnabled

        internal bool IsTaskSettingsEnabled
        {
            get
            {
                return this.resolvedTaskSettings.Enabled;
            }
        }

        #endregion

        #region CurrentTaskResolvedTaskSettings

        internal ResolvedTaskSettings CurrentTaskResolvedTaskSettings
        {
            get
            {
                return this.resolvedTaskSettings;
            }
        }

        #endregion
        
        #endregion // Properties

        #region Methods

        #region Virtual

        /// <summary>
        /// Derived pages call this before their own setup. ExistingTask takes precedence over
        /// CurrentTask when settings are resolved.
        /// </summary>
        internal virtual void InitDialog(TaskDialog dialog)
        {
            this.dialog = dialog;

            UltraGanttView view = this.dialog.GanttView;
            if (this.dialog.ExistingTask != null)
            {
                this.resolvedTaskSettings = view.GetResolvedTaskSettings(this.dialog.ExistingTask);
            }
            else
            {
                this.resolvedTaskSettings = view.GetResolvedTaskSettings(this.dialog.CurrentTask);
            }                
        }

        /// <summary>
        /// The base version reports failure with no exception; each page that saves data overrides
        /// it to return true on success.
        /// </summary>
        internal virtual bool UpdateTask(out Exception exception)
        {
            exception = null;
		    return false;
		}

        #endregion        
        
        #region ShowError

        /// <summary>
        /// Shows the message in a message box whose title comes from resources.
        /// </summary>
        internal void ShowError(string errorMessage)
        {                                     
            UltraMessageBoxManager.Show(errorMessage, SR.GetString("TaskDialog_ErrorTitle"));
        }
        #endregion

        #region OnDurationValidated
        /// <summary>
        /// Empty hook that derived pages can override to react after the duration has been
        /// validated.
        /// </summary>
        internal virtual void OnDurationValidated()
        {
        }
        #endregion

        #region AdjustFormForTouch

        /// <summary>
        /// Empty hook; pages that need a touch layout override it, as the notes page does.
        /// </summary>
        internal virtual void AdjustFormForTouch(bool touchenabled)
        {
        }
        #endregion

        #endregion
   
        #region Dispose

        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            // Disposes the designer container only on an explicit dispose, then runs the base
            // cleanup.
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
        #endregion
        
        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.SuspendLayout();
            // 
            // TaskDialogPageControl
            // 
            this.Name = "TaskDialogPageControl";
            this.Size = new System.Drawing.Size(439, 355);
            this.ResumeLayout(false);
        }
        #endregion
	}
}
