using System;
using System.Diagnostics.CodeAnalysis;
using System.Linq;

using Infragistics.Controls.Core;
using Infragistics.Controls.Interactions.Primitives;
using Infragistics.Documents.Excel;
using Infragistics.Portable;

namespace Infragistics.Controls.Grids.Core
{
    /// <summary>
    /// An object that manages the state of user interactions.
    /// </summary>
    /// <typeparam name="T">The type of the view.</typeparam>
    internal abstract class SpreadsheetInteractionManager<T> : IPropertyChangeListener, ITypedPropertyChangeListener<object, string>
        where T : class, ISupportPropertyChangeNotifications
    {
        // Contains temporary information about the currently active operation.
        private T _view;
        /// <summary>
        /// Holds at most one operation at a time. Mouse events go to it until its state goes back
        /// to NotStarted.
        /// </summary>
        private SpreadsheetMouseOperation<T> _currentOperation;
        private InputContactChangeType _currentOperationType;
        private Spreadsheet _controlForCapture;
        private SpreadsheetCursor _cursor;
        internal readonly ISpreadsheetInteractionManagerOwner Owner;

        #region Constructor

        /// <summary>
        /// Initializes a new <see cref="SpreadsheetInteractionManager&lt;T&gt;"/> object.
        /// </summary>
        /// <param name="view">The view which the object manages the interactions for.</param>
        /// <param name="owner">The owner of the manager.</param>
        internal SpreadsheetInteractionManager(T view, ISpreadsheetInteractionManagerOwner owner)
        {
            CoreUtilities.ValidateNotNull(view);
            this.Owner = owner;
            PropertyChangeListenerList.ManageListenerHelper(ref _view, view, this, true);

            this.InitializeCursor();
        }
        #endregion // Constructor

        #region Internal Properties
        /// <summary>
        /// Gets or sets the control to have mouse capture.
        /// </summary>
        private Spreadsheet ControlForCapture
        {
            get
            {
                return _controlForCapture;
            }
            set
            {
                if (value != _controlForCapture)
                {
                    // Before capture moves to another control, the old control's link to the
                    // operation is cleared, so only one control ever points at it.
                    if (_controlForCapture != null)
                        _controlForCapture.MouseOperationWithCapture = null;

                    _controlForCapture = value;

                    if (_controlForCapture != null)
                        _controlForCapture.MouseOperationWithCapture = _currentOperation;
                }
            }
        } 
            #endregion //ControlForCapture

        #region Public Properties
        /// <summary>
        /// Gets the cursor type to use to represent the mouse.
        /// </summary>
        public SpreadsheetCursor Cursor
        {
            get
            {
                return _cursor;
            }
            private set
            {
                if (value != _cursor)
                {
                    _cursor = value;
                    this.Owner.OnCursorChanged(value);
                }
            }
        }
        
        /// <summary>
        /// Gets the view that this object manages the interactions for.
        /// </summary>
        public T View
        {
            get
            {
                return _view;
            }
        } 
        #endregion //Public Properties

        #region Private Methods

        /// <summary>
        /// The action is only wrapped in an undo transaction when the active pane belongs to a
        /// SpreadsheetPaneManager. Otherwise it runs directly with no undo record.
        /// </summary>
        private void ExecuteInTransaction(SpreadsheetTransactionOperation operation, bool keepSelection, Action action)
        {
            var spreadsheet = this.Control;
            if (spreadsheet != null)
            {
                var pane = spreadsheet.ActivePane;
                if (pane.Owner is SpreadsheetPaneManager)
                {
                    spreadsheet.ExecuteActionWithUndo(operation, action, 
                        isPanning: false,
                        keepSelection: keepSelection);
                    return;
                }
            }

            action();
        }

        #endregion //Private Methods

        #region Protected Methods

        /// <summary>
        /// Sets the initial cursor value.
        /// </summary>
        protected void InitializeCursor()
        {
            var cursor = this._currentOperation == null ? SpreadsheetCursor.Default : this._currentOperation.Cursor;
            this.Cursor = cursor;
        } 
        #endregion //Protected Methods

        #region Internal Methods

        #region OnGotMouseCapture
        /// <summary>
        /// Invoked when this element gets mouse capture.
        /// </summary>
        internal void OnGotMouseCapture()
        {
            var control = this.Control;
            this.ControlForCapture = control;
        } 
        #endregion //OnGotMouseCapture

        #region OnLostMouseCapture
        /// <summary>
        /// Invoked when this element lost mouse capture.
        /// </summary>
        internal void OnLostMouseCapture()
        {
            this.ControlForCapture = null;
            if (this._currentOperation != null)
                this._currentOperation.OnCaptureLost();

            this.ReleaseOperationIfEnded();
        } 
        #endregion //OnLostMouseCapture

        #region OnMouseDown
        /// <summary>
        /// Invoked when the mouse is down.
        /// </summary>
        /// <param name="proxy">The object containing information about the input.</param>
        internal bool OnMouseDown(InputProxy proxy)
        {
            bool handled = false;

            var control = this.Control;

            if (control != null)
            {
                handled = true;

                //We should check if we in edit mode and if it's possible to exit it
                if (!control.TryExitEditMode(true))
                {
                    //If we're in edit mode and we can't finish the edit (rolling formula, etc) then we can't interact. Return early..
                    return handled;
                }

                this.Owner.FocusControlIfNeeded();
            }


            //
            // We only want to process input that is on InRange
            //
            bool isInRange = proxy.IsInputContactPressed();
            if (!isInRange)
                return handled;

            if (this._currentOperation != null && this._currentOperation.CurrentState != MouseOperationState.NotStarted)
            {
                handled = true;

                // An operation already in progress gets to decide what happens to a new press:
                // ignore it, cancel and skip it, or cancel and let a new operation begin.
                MouseDownInProgressResult result = this._currentOperation.OnPreMouseDown(proxy);
                if (result == MouseDownInProgressResult.IgnoreMouseDown)
                    return handled;

                proxy.EndCapture();

                if (result == MouseDownInProgressResult.CancelOperationAndSkip)
                    return handled;
            }

            this.VerifyCurrentOperation(proxy);
            if (this._currentOperation != null)
            {
                // The change type is recorded so that mouse up is only passed on for the same
                // input contact that started the operation.
                this._currentOperationType = proxy.GetChangeType();
                this._currentOperation.OnMouseDown(proxy);
                handled = true;

                // Checked again because OnMouseDown may have ended the operation at once, as
                // auto-size does, and it must then be replaced.
                this.VerifyCurrentOperation(proxy);
            }

            return handled;
        } 
        #endregion //OnMouseDown

        #region OnMouseEnter
        /// <summary>
        /// Invoked when the mouse enters.
        /// </summary>
        /// <param name="proxy">The object containing information about the input.</param>
        internal void OnMouseEnter(InputProxy proxy)
        {
            this.VerifyCurrentOperation(proxy);
            if (this._currentOperation != null)
                this._currentOperation.OnMouseEnter(proxy);
        }
        #endregion //OnMouseEnter

        #region OnMouseLeave
        /// <summary>
        /// Invoked when the mouse leaves.
        /// </summary>
        /// <param name="proxy">The object containing information about the input.</param>
        internal void OnMouseLeave(InputProxy proxy)
        {
            if (this._currentOperation != null)
            {
                this._currentOperation.OnMouseLeave(proxy);
                this.ReleaseOperationIfEnded();
            }
        }
        #endregion //OnMouseLeave

        #region OnMouseMove
        /// <summary>
        /// Invoked when the mouse is moved.
        /// </summary>
        /// <param name="proxy">The object containing information about the input.</param>
        internal void OnMouseMove(InputProxy proxy)
        {
            this.VerifyCurrentOperation(proxy);
            if (this._currentOperation != null)
            {
                this._currentOperation.OnMouseMove(proxy);
            }
        }
        #endregion //OnMouseMove

        #region OnMouseUp
        /// <summary>
        /// Invoked when the mouse is up.
        /// </summary>
        /// <param name="proxy">The object containing information about the input.</param>
        [SuppressMessage("Microsoft.Design", "CA1062:Validate arguments of public methods", MessageId = "1", Justification = "False alarm. It is guaranteed to be checked.")]
        internal void OnMouseUp(InputProxy proxy)
        {
            if (this._currentOperation != null)
            {
                // A None type matches any release. This covers operations adopted without a press
                // of their own.
                if (proxy.GetChangeType() == this._currentOperationType ||
                    this._currentOperationType == InputContactChangeType.None)
                {
                    // Capture is dropped before OnMouseUp so the commit runs with no operation
                    // still tied to the control.
                    this.ControlForCapture = null;
                    this._currentOperation.OnMouseUp(proxy);
                }

                this.VerifyCurrentOperation(proxy);
            }
        } 
        #endregion //OnMouseUp
        #endregion //Internal Methods

        #region Protected Methods
        /// <summary>
        /// Invoked when a property has changed on a child.
        /// </summary>
        /// <param name="sender">The object that contains the property.</param>
        /// <param name="property">The name of the changed property.</param>
        /// <param name="extraInfo">Additional data associated with the property change.</param>
        protected virtual void OnSubObjectPropertyChanged(object sender, string property, object extraInfo)
        {
            if (sender == this._currentOperation)
            {
                // Returns right after the cursor change. A tooltip change in the same notification
                // is handled by a later one.
                if (property == "Cursor")
                {
                    this.InitializeCursor();
                    return;
                }
                else if (property == "ToolTip")
                {
                    VerifyToolTip();
                }
            }
        }

        #region ReleaseOperationIfEnded

        private void ReleaseOperationIfEnded()
        {
            if (this._currentOperation != null && this._currentOperation.CurrentState == MouseOperationState.NotStarted)
            {
                this.ControlForCapture = null;
                this._currentOperation.ExecuteInTransaction = null;
                // The operation is detached from the view and bounds before it is dropped, so a
                // reused instance holds no stale view.
                this._currentOperation.Initialize(null, Rect.Empty, Rect.Empty);
                this._currentOperation = null;
                this.InitializeCursor();
            }
        }
        #endregion //ReleaseOperationIfEnded

        #region VerifyCurrentOperation

        /// <summary>
        /// Verifies the operation obtained from GetMouseOperation are being used appropriately
        /// (e.g. if the state returns NotStarted, then the manager must release its hold on the operation).
        /// </summary>
        /// <param name="proxy">The object containing information about the input.</param>
        private void VerifyCurrentOperation(InputProxy proxy)
        {
            // A running operation is never swapped out. A new one is only looked up when none is
            // active or the current one has finished.
            if (this._currentOperation == null || this._currentOperation.CurrentState == MouseOperationState.NotStarted)
            {
                SpreadsheetMouseOperation<T> operation = this.GetMouseOperation(proxy);
                if (operation != this._currentOperation)
                {
                    SpreadsheetMouseOperation<T> oldOperation = this._currentOperation;

                    this._currentOperation = operation;

                    if (oldOperation != null)
                    {
                        oldOperation.Initialize(null, Rect.Empty, Rect.Empty);
                        oldOperation.ExecuteInTransaction = null;
                        SpreadsheetUtilities.RemoveListener(oldOperation, this);
                    }

                    if (operation != null)
                    {
                        SpreadsheetUtilities.AddListener(operation, this, false);
                    }

                    this._currentOperationType = InputContactChangeType.None;

                    // Capture is passed from the old operation to the new one by clearing it and
                    // setting it again. If no new operation exists, capture is just released.
                    Spreadsheet controlForCapture = this.ControlForCapture;
                    if (controlForCapture != null)
                    {
                        ControlForCapture = null;
                        if (operation != null)
                            ControlForCapture = controlForCapture;
                    }

                    if (operation != null)
                    {
                        var control = this.Control;

                        Rect controlBoundsRelativeToClient = this.Owner.GetRelativeSpreadsheetControlBounds();
                        var layerContainerSize = this.Owner.GetLayerContainerSize();

                        // The delegate is attached before Initialize so the operation has it from
                        // the start.
                        operation.ExecuteInTransaction = this.ExecuteInTransaction;
                        operation.Initialize(this.View,
                            new Rect(0, 0, layerContainerSize.Width, layerContainerSize.Height),
                            controlBoundsRelativeToClient);
                    }

                    this.InitializeCursor();
                    this.VerifyToolTip();
                }
            }
        } 
        #endregion //VerifyCurrentOperation

        /// <summary>
        /// Verifies the tool tip for the control and operation.
        /// </summary>
        [SuppressMessage("Microsoft.Design", "CA1030:UseEventsWhereAppropriate")]
        internal void VerifyToolTip()
        {
            var control = this.Control;
            bool isToolTipAllowed = this.Owner.IsToolTipAllowed();
            // Hides first whenever no tooltip should show. Showing only happens when tooltips are
            // allowed and the operation has one.
            if (this._currentOperation == null || this._currentOperation.ToolTip == null || !isToolTipAllowed) {
                this.Owner.HideToolTip();
            }

            if (isToolTipAllowed && this._currentOperation != null && this._currentOperation.ToolTip != null)
                this.Owner.ShowToolTip(this._currentOperation.ToolTip);
        }

        #endregion //Protected Methods

        #region IPropertyChangeListener Members

        public void OnPropertyValueChanged(object dataItem, string property, object extraInfo)
        {
            this.OnSubObjectPropertyChanged(dataItem, property, extraInfo);
        }

        #endregion

        #region Internal Abstracts

        internal abstract Spreadsheet Control { get; }
        /// <summary>
        /// Gets the mouse operation that should currently be processing user interactions.
        /// </summary>
        /// <param name="proxy">The object containing information about the input.</param>
        internal abstract SpreadsheetMouseOperation<T> GetMouseOperation(InputProxy proxy);
        #endregion //Internal Abstracts
    }
}
