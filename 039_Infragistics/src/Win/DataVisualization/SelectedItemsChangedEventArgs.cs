namespace Infragistics.Win.DataVisualization
{
    using System.Collections;
    using System;
    using System.ComponentModel;
    using Infragistics.Portable.Runtime;

    /// <summary>
    /// Provides details as to what items were selected and no longer selected.
    /// </summary>
    /// <seealso cref="ItemSelectionBehavior.SelectedItemsChanged" />
    /// 
    [EditorBrowsable(EditorBrowsableState.Never)]
    public class SelectedItemsChangedEventArgs : EventArgs, IWidgetExternalObject
    {
        #region Members

        internal readonly Infragistics.Controls.Charts.SelectedItemsChangedEventArgs _implementation;

        #endregion // Members

        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="SelectedItemsChangedEventArgs"/> class.
        /// </summary>
        /// <param name="oldItems">A collection of items that were selected but are no longer.</param>
        /// <param name="newItems">A collection of items that are now selected.</param>
        /// <param name="currentItems">A collection of items that were selected before and remain selected.</param>
        public SelectedItemsChangedEventArgs(IList oldItems, IList newItems, IList currentItems)
            : this(new Infragistics.Controls.Charts.SelectedItemsChangedEventArgs(oldItems, newItems, currentItems))
        {
        }

        internal SelectedItemsChangedEventArgs(Infragistics.Controls.Charts.SelectedItemsChangedEventArgs impl)
        {
            _implementation = impl;
            // Links the engine args back to this wrapper so WidgetUtilities can find it from the
            // engine side.
            _implementation.ExternalObject = this;
        }

        #endregion // Constructor

        #region Properties

        #region Public

        #region CurrentItems
        /// <summary>
        /// Items that were selected previously and are unchanged.
        /// </summary>
        public IList CurrentItems
        {
            get
            {
                // The list comes from the engine itself, so changes made to it are seen by the
                // engine too.
                return this.Implementation.CurrentItems;
            }
        }

        #endregion // CurrentItems

        #region NewItems
        /// <summary>
        /// Items that have just been selected.
        /// </summary>
        public IList NewItems
        {
            get
            {
                return this.Implementation.NewItems;
            }
        }

        #endregion // NewItems

        #region OldItems
        /// <summary>
        /// Items that were selected previously but are no longer.
        /// </summary>
        public IList OldItems
        {
            get
            {
                return this.Implementation.OldItems;
            }
        }

        #endregion // OldItems

        #endregion // Public

        #region Internal

        internal Infragistics.Controls.Charts.SelectedItemsChangedEventArgs Implementation { get { return _implementation; } }

        #endregion // Internal

        #endregion // Properties

        #region IWidgetExternalObject Members

        /// <summary>
        /// Lets WidgetUtilities map this wrapper to its engine args.
        /// </summary>
        object IWidgetExternalObject.InternalObject { get { return this.Implementation; } }

        #endregion
    }
}
