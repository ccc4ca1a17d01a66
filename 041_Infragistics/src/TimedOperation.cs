using System;
using System.Windows.Forms;

namespace Infragistics
{
    /// <summary>
    /// Invokes a callback once after a delay unless the operation is cancelled first.
    /// </summary>
    internal class TimedOperation
    {
        #region Members

        private System.Windows.Forms.Timer _timer;
        private Action _callback;

        #endregion // Members

        #region Constructor

        public TimedOperation(Action callback, int millisecondDelay)
		{
            _callback = callback;

            // The timer starts at once, so the countdown begins at construction. A Windows Forms
            // timer raises Tick on the UI thread.
            _timer = Infragistics.Win.Utilities.CreateTimer();
            _timer.Interval = millisecondDelay;
            _timer.Tick += this.OnTimerTick;
            _timer.Start();
		}

        #endregion // Constructor

        #region Methods

        #region Public

        /// <summary>
        /// Cancels the operation before completion.
        /// </summary>
        public void Cancel()
        {
            // The callback is cleared so that a Tick already queued finds nothing to run.
            _callback = null;
            _timer.Stop();
        }

        #endregion // Public

        #region Private

        private void OnTimerTick(object sender, EventArgs e)
        {
            this.OnTimerTick();
        }

        /// <summary>
        /// The timer is stopped first so the interval cannot fire the callback a second time.
        /// </summary>
        private void OnTimerTick()
        {
            // Stop the timer.
            _timer.Stop();

            if (_callback != null)
            {
                // Store the callback and release it so that it is not called again.
                var callback = _callback;
                // The callback is cleared before it is invoked, so a re-entrant tick or a Cancel
                // call inside the callback cannot run it twice.
                _callback = null;
                callback();
            }
        } 

        #endregion // Private

        #endregion // Methods
    }
}
