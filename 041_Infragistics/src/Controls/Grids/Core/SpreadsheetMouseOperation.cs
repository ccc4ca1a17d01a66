/*
 * Runs a mouse gesture as a small state machine that goes NotStarted, then Starting, then Started,
 * then Ending, then back to NotStarted, with Cancelling used when capture is lost. A caller routes
 * OnMouseDown, OnMouseMove, OnMouseUp and OnCaptureLost here, and subclasses supply the down and
 * up work and react to every state change. Pointer capture is taken only once a start succeeds and
 * is released before the up work runs. State and tooltip changes are also raised as property
 * change notifications.
 */
using System;
using Infragistics.Controls.Core;
using Infragistics.Portable;

namespace Infragistics.Controls.Grids.Core
{
    /// <summary>
    /// Subclasses may move CurrentState from inside OnMouseDownOverride, and the base then leaves
    /// that state alone instead of forcing Started or NotStarted.
    /// </summary>
    internal abstract class SpreadsheetMouseOperation : PropertyChangeNotifierExtended
    {
        #region Fields
        private MouseOperationState _currentState;
        private SpreadsheetToolTipContext _tooltip;
        #endregion

        #region Methods
        #region Abstract
        protected abstract void OnCurrentStateChanged(MouseOperationState oldState, MouseOperationState newState);
        protected abstract bool OnMouseDownOverride(InputProxy input);
        protected abstract void OnMouseUpOverride(InputProxy input);
        #endregion
        #region Internal

        internal void OnCaptureLost()
        {
            // Lost capture only matters while a gesture is starting or running; in any other state
            // this does nothing.
            if (this.CurrentState == MouseOperationState.Started || this.CurrentState == MouseOperationState.Starting)
            {
                // Going through Cancelling before NotStarted lets OnCurrentStateChanged see the
                // cancel as its own transition, not as a normal finish.
                this.CurrentState = MouseOperationState.Cancelling;
                this.CurrentState = MouseOperationState.NotStarted;
            }
        }

        internal void OnMouseDown(InputProxy input)
        {
            // Capture left over from an earlier gesture is dropped so the new one starts from a
            // clean state.
            if (input.HasCapture())
            {
                input.EndCapture();
            }

            this.CurrentState = MouseOperationState.Starting;

            // A start counts only if the override accepts it and the contact is still pressed
            // after the override has run.
            if (!this.OnMouseDownOverride(input) || !input.IsInputContactPressed())
            {
                // start canceled or could not be started
                if (this.CurrentState == MouseOperationState.Starting)
                {
                    // not set to an unexpected state, so reset the state
                    this.CurrentState = MouseOperationState.NotStarted;
                }

                return;
            }
            // If the override already moved the state on, for example back to NotStarted, the
            // operation is not marked Started and no capture is taken.
            if (this.CurrentState == MouseOperationState.Starting)
            {
                // started and not changed in operation to another state
                this.CurrentState = MouseOperationState.Started;

                // start the capture for activle started commands
                if (!input.HasCapture())
                {
                    input.StartCapture();
                }
            }
        }

        internal virtual void OnMouseEnter(InputProxy input)
        {
        }

        internal virtual void OnMouseLeave(InputProxy input)
        {
        }

        protected internal virtual void OnMouseMove(InputProxy input)
        {
        }

        internal void OnMouseUp(InputProxy input)
        {
            // A mouse up with no started gesture, such as after a failed start or a lost capture,
            // is ignored.
            if (this.CurrentState == MouseOperationState.Started)
            {
                this.CurrentState = MouseOperationState.Ending;
                // Capture is released before the override runs, so the override works with an
                // uncaptured input.
                if (input.HasCapture())
                {
                    input.EndCapture();
                }

                this.OnMouseUpOverride(input);

                // The state is reset even when the override changes nothing, so the next mouse
                // down always begins from NotStarted.
                this.CurrentState = MouseOperationState.NotStarted;
            }
        }
        
        /// <summary>
        /// Called each time the left mouse button is pressed down when an operation is in-progress.
        /// </summary>
        internal virtual MouseDownInProgressResult OnPreMouseDown(InputProxy proxy)
        {
            // By default a new press cancels whatever gesture is running and lets the press go on.
            return MouseDownInProgressResult.CancelOperationAndContinue;
        }
        #endregion
        #endregion
        #region Properties
        #region Public

        public MouseOperationState CurrentState
        {
            get
            {
                return this._currentState;
            }
            private set
            {
                // Setting the same state again raises nothing, so OnCurrentStateChanged sees only
                // real transitions.
                if (this._currentState != value)
                {
                    var oldState = this._currentState;
                    this._currentState = value;
                    // The subclass hook runs before listeners are told, so they see its side
                    // effects, such as stopped timers.
                    this.OnCurrentStateChanged(oldState, value);
                    this.OnPropertyChanged("CurrentState");
                }
            }
        }
        #endregion

        #region Internal
        internal Action< SpreadsheetTransactionOperation, bool, Action> ExecuteInTransaction { get; set; }
        #endregion

        #region Protected
        public SpreadsheetToolTipContext ToolTip
        {
            get { return this._tooltip; }
            protected set
            {
                // Only a different reference raises the notification; assigning an equal but
                // separate context still counts as a change.
                if (this._tooltip != value)
                {
                    this._tooltip = value;

                    this.OnPropertyChanged("ToolTip");
                }
            }
        }
        #endregion
        #endregion
    }
}
