namespace Infragistics.Win.DataVisualization
{
    using System.Collections;
    using System.ComponentModel;

    /// <summary>
    /// Provides details as to what items were selected and no longer selected.
    /// </summary>
    /// <remarks>
    /// <see cref="SelectedItemsChangedEventArgs.NewItems"/> and <see cref="SelectedItemsChangedEventArgs.OldItems"/> are mutable
    /// in order to support optional filtering of selection. To support filtering just manipulate the collections.
    /// </remarks>
    /// <seealso cref="ItemSelectionBehavior.SelectedItemsChanging" />
    /// <seealso cref="SelectedItemsChangedEventArgs.NewItems"/>
    /// <seealso cref="SelectedItemsChangedEventArgs.OldItems"/>
    /// 
    [EditorBrowsable(EditorBrowsableState.Never)]
    public class SelectedItemsChangingEventArgs : SelectedItemsChangedEventArgs
    {
        #region Constructor

        /// <summary>
        /// Initializes a new instance of the SelectedItemsChangingEventArgs class.
        /// </summary>
        /// <param name="oldItems">A collection of items that were selected but are no longer.</param>
        /// <param name="newItems">A collection of items that are now selected.</param>
        /// <param name="currentItems">A collection of items that were selected before and remain selected.</param>
        public SelectedItemsChangingEventArgs(IList oldItems, IList newItems, IList currentItems)
            : this(new Infragistics.Controls.Charts.SelectedItemsChangingEventArgs(oldItems, newItems, currentItems))
        {
        }

        /// <summary>
        /// The engine args must be the changing type, because the Implementation property here
        /// casts the base field to it.
        /// </summary>
        internal SelectedItemsChangingEventArgs(Infragistics.Controls.Charts.SelectedItemsChangingEventArgs impl)
            : base(impl)
        { 
        }

        #endregion // Constructor

        #region Properties

        #region Public

        #region Cancel
        /// <summary>
        /// Indicates whether to cancel the current selection change.
        /// </summary>
        /// 
        public bool Cancel
        {
            get
            {
                return this.Implementation.Cancel;
            }
            set
            {
                // Stored on the engine args, which decide after the handlers whether the change is
                // dropped.
                this.Implementation.Cancel = value;
            }
        }

        #endregion // Cancel
        #endregion // Public

        #region Internal

        /// <summary>
        /// Hides the base property with the narrower type; the cast is valid because only
        /// SelectedItemsChanging engine args reach the base constructor.
        /// </summary>
        internal new Infragistics.Controls.Charts.SelectedItemsChangingEventArgs Implementation { get { return (Infragistics.Controls.Charts.SelectedItemsChangingEventArgs) _implementation; } }

        #endregion // Internal
        #endregion // Properties
    }
}
