using System;
using Infragistics.Shared;
using Infragistics.Win.UltraWinSchedule;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinGanttView
{
    #region TaskSelectableItem class

    /// <summary>
    /// Represents a selectable task info. It implements ISelectableItem interface that
    /// is used to implement methods and properties the editors implement in addition to
    /// what base UIElement class implements.
    /// </summary>
    internal class TaskSelectableItem : ISelectableItem
    {
        #region Private Variables

        private UltraGanttView control = null;
        private Task task = null;
        private bool selected = false;
        private TaskDragType dragType = TaskDragType.StartDateTime;

        #endregion

        #region Constructor

        internal TaskSelectableItem(UltraGanttView control, Task task, TaskDragType dragType)
        {
            this.control = control;
            this.task = task;
            this.dragType = dragType;
        }

        #endregion

        #region Static methods

        internal static TaskSelectableItem GetInstance(UltraGanttView control, Task task, TaskDragType dragType)
        {
            // Returns no item when there is no control or task.
            if (null == control || null == task)
                return null;

            ResolvedTaskSettings rts = control.GetResolvedTaskSettings(task);

            // Disabled tasks, or tasks without resolved settings, get no selectable item.
            if (null == rts || !rts.Enabled)
                return null;

            return new TaskSelectableItem(control, task, dragType);
        }

        #endregion

        #region Task

        internal Task Task
        {
            get { return this.task; }
        }

        #endregion

        #region DragType

        internal TaskDragType DragType
        {
            get { return this.dragType; }
        }
        #endregion

        #region Private/Internal properties/methods

        private TaskDragManager Manager
        {
            get { return control.TaskDragManager; }
        }

        #endregion

        #region ISelectableItem Interface Implementation

        #region Selected

        internal bool Selected
        {
            get { return this.selected; }
            set { this.selected = value; }
        }

        #endregion

        #region IsDraggable

        bool ISelectableItem.IsDraggable
        {
            get
            {
                // Settings are resolved on each call, so the result follows changes made after the
                // item was created.
                ResolvedTaskSettings rts = control.GetResolvedTaskSettings(this.task);

                if (null == rts)
                    return false;

                switch (dragType)
                {
                    case TaskDragType.Deadline:
                        return rts.AllowDragDeadline;
                    case TaskDragType.Duration:
                        // A Duration drag moves the end date, so it is governed by the end-date
                        // permission.
                        return rts.AllowDragEndDateTime;
                    case TaskDragType.PercentComplete:
                        return rts.AllowDragPercentComplete;
                    case TaskDragType.StartDateTime:
                        return rts.AllowDragStartDateTime;

                    default:
                        // Any other drag type is never draggable.
                        return false;
                }
            }
        }

        #endregion

        #region IsSelectable

        bool ISelectableItem.IsSelectable
        {
            get { return true;  }
        }

        #endregion

        #region IsSelected

        bool ISelectableItem.IsSelected
        {
            get { return true; }
        }

        #endregion

        #region IsTabStop

        bool ISelectableItem.IsTabStop
        {
            get { return false; }
        }

        #endregion

        #endregion

    }
    #endregion

    #region TaskFieldInfo class

    /// <summary>
    /// An object that represents an element (area) within the task area of an element for a particular task. 
    /// <para>The object identifies the task and, optionally, the task field displayed by the element.</para>
    /// </summary>
    /// <seealso cref="TaskField"/>
    /// <seealso cref="UltraGanttView"/>
    public class TaskFieldInfo
    {
        #region Private Variables

        private Infragistics.Win.UltraWinSchedule.Task task;
        private TaskField? taskField;
        private string taskFieldKey;

        #endregion Private Variables

        #region Constructor

        internal TaskFieldInfo( Infragistics.Win.UltraWinSchedule.Task task, 
            Nullable<TaskField> taskField )
            : this(task, taskField,  taskField.HasValue ? taskField.Value.ToString( ) : null )
        {
        }

        internal TaskFieldInfo( Infragistics.Win.UltraWinSchedule.Task task, Nullable<TaskField> taskField, string taskFieldKey )
        {
            this.task = task;
            this.taskField = taskField;
            this.taskFieldKey = taskFieldKey;
        }

        #endregion Constructor

        /// <summary>
        /// Returns the task displayed in the UIElement.
        /// </summary>
        public Task Task
        {
            get
            {
                return this.task;
            }
        }

        /// <summary>
        /// Returns the specific field displayed in the UIElement, if any.
        /// </summary>
        public Nullable<TaskField> TaskField
        {
            get
            {
                return this.taskField;
            }
        }

        /// <summary>
        /// Returns an identifer for the element in which the item is displayed.
        /// </summary>
        public string TaskFieldKey
        {
            get
            {
                return this.taskFieldKey;
            }
        }

        /// <summary>
        /// Returns a string that describes the task and field of the field info.
        /// </summary>
        /// <returns></returns>
        public override string ToString( )
        {
            // A null key is formatted as an empty string between the quotes.
            return string.Format( "Task '{0}': TaskField = '{1}'",
                this.Task,
                this.TaskFieldKey );
 
        }
    }
    #endregion
}
