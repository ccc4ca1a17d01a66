/*
 * Carries the active row index from before and after a change so a handler can compare them. Both
 * values are nullable, set once by the constructor and exposed read-only.
 */
namespace Infragistics.Controls.Grids.Dialogs
{
    using System;

    internal class ActiveRowIndexChangedEventArgs : EventArgs
    {
        /// <summary>
        /// Either argument may be null.
        /// </summary>
        public ActiveRowIndexChangedEventArgs(int? oldActiveRowIndex, int? newActiveRowIndex)
        {
            this.oldActiveRowIndex = oldActiveRowIndex;
            this.newActiveRowIndex = newActiveRowIndex;
        }

        #region Properties

        public int? OldActiveRowIndex
        {
            get
            {
                return this.oldActiveRowIndex;
            }
        }

        public int? NewActiveRowIndex
        {
            get
            {
                return this.newActiveRowIndex;
            }
        }
        #endregion Properties

        #region Fields

        private int? oldActiveRowIndex;
        private int? newActiveRowIndex;

        #endregion Fields
    }
}
