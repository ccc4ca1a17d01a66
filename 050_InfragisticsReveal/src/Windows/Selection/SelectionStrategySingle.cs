using System.Linq;
using System.Windows.Input;
using System.Windows;

namespace Infragistics.Reveal.Windows.Selection
{
	/// <summary>
	/// Class that handles selection behavior for single selection mode
	/// </summary>
	public class SelectionStrategySingle : SelectionStrategyBase
	{
		#region Member Variables

        /// <summary>
        /// Toggling off with ctrl is allowed unless the host turns it off.
        /// </summary>
        private bool _allowToggle = true;

        #endregion //Member Variables

        #region Constructor

        /// <summary>
		/// Initializes a new instance of the <see cref="SelectionStrategySingle"/> class.
		/// </summary>
		/// <param name="selectionHost">The selection host.</param>
		public SelectionStrategySingle(ISelectionHost selectionHost) : base(selectionHost)
		{
		}
		#endregion //Constructor

		#region Base class overrides

		/// <summary>
		/// Gets a value that determines whether items can only be selected one a time or if multiple items
		/// can be selected
		/// </summary>
		public override bool IsSingleSelect
		{
			get { return true; }
		}

		/// <summary>
		/// When overridden by a derived class, this handles processing the left mouse button down event for the selectable item.
		/// </summary>
		/// <param name="item">The item.</param>
		/// <param name="e">Event data associated with the mouse event.</param>
		/// <returns>
		/// Determines if another strategy handled the event already and should be aborted.
		/// </returns>
		public override bool OnMouseLeftButtonDown(ISelectableItem item, MouseEventArgs e)
		{
			return ProcessMouseLeftButtonDown(item, e, false);
		}


		/// <summary>
		/// When overridden by a derived class, this handles processing the mouse move event for the selectable item.
		/// </summary>
		/// <param name="item">The item.</param>
		/// <param name="e">Event data associated with the mouse event.</param>
		/// <returns>
		/// Determines if another strategy handled the event already and should be aborted.
		/// </returns>
		public override bool OnMouseMove(ISelectableItem item, MouseEventArgs e)
		{
			// While dragging, moves only update the drag. Selection by drag and the timers are
			// skipped.
			if (this.InDragMode)
			{
				this.DragMove(e);

				return true;
			}
			else
			{
				Point currentPoint = this.GetMousePointInRootElementCoordinates(e);

				// See if the mouse has moved far enough away from the initial
				// mouse down pos to start a drag.
				if (this.CurrentSelectionState == SelectionState.PreDrag &&
					this.ShouldStartDrag(currentPoint.X, currentPoint.Y))
				{
					this.DragStart(e);
					return true;
				}

				this.ManageTimers(e);

                // Give derived classes a chance to control whether selection on drag will occur or not.
                if (this.ShouldSelectOnDrag)
                {
                    // If the host refuses activation, the move is not handled and no item under
                    // the pointer is selected.
                    if (item != null && !this.IgnoreNextMouseMove)
                        if (false == SelectionHost.ActivateItem(item, false))
                            return false;

                    this.SelectItemAtPoint(e);
                }
			}

			return true;
		}


		/// <summary>
		/// When overridden by a derived class, this handles processing the left mouse button up event for the selectable item.
		/// </summary>
		/// <param name="item">The item.</param>
		/// <param name="e">Event data associated with the mouse event.</param>
		public override void OnMouseLeftButtonUp(ISelectableItem item, MouseEventArgs e)
		{
			this.StopHorizontalAutoScrollTimer();
			this.StopVerticalAutoScrollTimer();

			bool wasInDragMode = this.InDragMode;

			//  if we were in drag mode, end it
			if (this.InDragMode)
			{
				this.SelectionHost.OnDragEnd(false);
				this.InDragMode = false;
			}

			this.SelectionHost.RootElement.ReleaseMouseCapture();
            // A press counts toward a double click only if no drag took place. InDragMode is
            // captured before it is reset.
            this.SelectionHost.OnMouseUp(e, !wasInDragMode && this.IsWithinDblClickThreshold());
		}


		/// <summary>
		/// Selects or deselects the specified item via the keyboard. For multiselection items the shift and control keys should be handled
		/// to allow for shift and ctrl based selection changes.
		/// </summary>
		/// <param name="item">The item to be selected or deselected</param>
		/// <param name="shiftKeyDown">Determines if the shift key is pressed</param>
		/// <param name="controlKeyDown">Determines if the control key is pressed</param>
		/// <param name="forceToggle">Determines if the click is from the checkbox</param>
		/// <returns>Returns true if the item is activated successfully; false otherwise</returns>
        public override bool SelectItemViaKeyboard(ISelectableItem item, bool shiftKeyDown, bool controlKeyDown, bool forceToggle)
		{
			if (forceToggle)
			{
				//test disallow, or no ctrl key pressed
				if (!this._allowToggle || !controlKeyDown)
				{
					return false;
				}
			}

			this.CurrentSelectableItem = item;

            if (false == this.SelectionHost.ActivateItem(item, false))
                return false;

			this.CurrentSelectionState = SelectionState.SingleSelect;

			if (this.CurrentSelectableItem.IsSelected == false)
			{
				this.SelectionHost.SelectItem(item, true);
			}
			else
			{
				// An already selected item is deselected only on a forced toggle. A plain keyboard
				// select leaves it selected and still returns true.
				if (forceToggle && this._allowToggle)
				{
					this.SelectionHost.DeselectItem(this.CurrentSelectableItem);
				}
			}

			return true;
		}

        public bool AllowToggle
        {
            get { return this._allowToggle; }
            set { this._allowToggle = value; }
        }
        #endregion //Base class overrides

        #region Methods

        #region ProcessMouseLeftButtonDown

        /// <summary>
        /// Processes a mouse left button down event.
        /// </summary>
        /// <param name="item">The item.</param>
        /// <param name="e">Event data associated with the mouse event.</param>
        /// <param name="forceDrag">if set to <c>true</c> the item will be dragged if it can be dragged. Otherwise it will be toggled if it is selected this tiem.</param>
        /// <returns><c>true</c> to activate the element and move keyboard focus to it.</returns>
        protected virtual bool ProcessMouseLeftButtonDown(ISelectableItem item, MouseEventArgs e, bool forceDrag)
		{
			Point mousePoint = this.GetMousePointInRootElementCoordinates(e);
			// The press position is stored before activation. ShouldStartDrag measures the drag
			// threshold from this point.
			InitialXPos = mousePoint.X;
			InitialYPos = mousePoint.Y;

			this.CurrentSelectableItem = item;

            if (false == this.SelectionHost.ActivateItem(item, true))
                return false;

			if (this.CurrentSelectableItem.IsSelected)
			{
				// Ctrl-pressing a selected item deselects it when toggling is allowed, and returns
				// false. Otherwise the press prepares a drag for draggable items and an edit for
				// the rest.
				if (this._allowToggle && this.IsCtrlKeyPressed)
				{
					this.SelectionHost.DeselectItem(this.CurrentSelectableItem);
				    return false;
				}
				else
				{
					if (this.CurrentSelectableItem.IsDraggable)
						this.CurrentSelectionState = SelectionState.PreDrag;
					else
						this.CurrentSelectionState = SelectionState.PreEdit;
				}
			}
			else
			{
                this.CurrentSelectionState = SelectionState.SingleSelect;
				this.SelectionHost.SelectItem(this.CurrentSelectableItem, true);

				// A newly selected item enters PreDrag only when forceDrag is set.
				// OnMouseLeftButtonDown passes false, so pressing an unselected item only selects
				// it.
				if (forceDrag && this.CurrentSelectableItem.IsDraggable)
					this.CurrentSelectionState = SelectionState.PreDrag;
			}

            return true;
		}
		#endregion //ProcessMouseLeftButtonDown

		#region SelectItemAtPoint

		/// <summary>
		/// Determines which item is under the mouse and selects it
		/// </summary>
		/// <param name="mouseEventArgs">provides the mouse position</param>
		protected virtual void SelectItemAtPoint(MouseEventArgs mouseEventArgs)
		{
            // IgnoreNextMouseMove skips exactly one move and is then cleared. A move with the left
            // button up also stops both auto-scroll timers, so scrolling never outlives the press.
            if (this.IgnoreNextMouseMove || this.IsLeftMouseButtonDown == false)
            {
                this.IgnoreNextMouseMove = false;

                this.StopHorizontalAutoScrollTimer();
                this.StopVerticalAutoScrollTimer();
                return;
            }

			ISelectableItem item = this.SelectionHost.GetNearestCompatibleItem(this.CurrentSelectableItem, mouseEventArgs);

            // Nothing is selected when no item is found, when the current item is already
            // selected, or when the found item's runtime type differs from the current one. So a
            // drag only moves the selection between items of the same type.
            if (item == null || (item == this.CurrentSelectableItem && item.IsSelected) || (this.CurrentSelectableItem != null && item.GetType() != this.CurrentSelectableItem.GetType()))
				return;

            // The current item only follows the pointer if the host accepted the selection. A
            // refused item leaves the previous one current.
            if (this.SelectionHost.SelectItem(item, true))
			this.CurrentSelectableItem = item;
		}
		#endregion //SelectItemAtPoint

        #region ShouldSelectOnDrag

        /// <summary>
        /// Gets a value indicating whether to select an item when it is dragged over.
        /// </summary>
        /// <value>
        /// <c>true</c> if selection should occur with drag; otherwise, <c>false</c>.
        /// </value>
        protected virtual bool ShouldSelectOnDrag
        {
            get { return true; }
        }
        #endregion //ShouldSelectOnDrag 

        #endregion //Methods
    }
}
