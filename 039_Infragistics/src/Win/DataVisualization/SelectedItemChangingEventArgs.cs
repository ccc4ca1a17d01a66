namespace Infragistics.Win.DataVisualization
{
    using System.ComponentModel;

    /// <summary>
    /// Provides details as to what item was selected and no longer selected, and whether to cancel the selection.
    /// </summary>
    /// <seealso cref="ItemSelectionBehavior.SelectedItemChanging" />
    /// 
    [EditorBrowsable(EditorBrowsableState.Never)]
    public class SelectedItemChangingEventArgs : SelectedItemChangedEventArgs
    {
        #region Constructor
        /// <summary>
        /// Initializes a new instance of the SelectedItemChangingEventArgs class.
        /// </summary>
        public SelectedItemChangingEventArgs(object oldItem, object newItem)
            : this(new Infragistics.Controls.Charts.SelectedItemChangingEventArgs(oldItem, newItem))
        {
        }

        /// <summary>
        /// The engine object must be the changing type, because the Implementation property here
        /// casts the stored base field to it.
        /// </summary>
        internal SelectedItemChangingEventArgs(Infragistics.Controls.Charts.SelectedItemChangingEventArgs impl)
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
                // Written straight to the engine args, so the engine reads the handler's choice
                // after the handlers return.
                this.Implementation.Cancel = value;
            }
        }

        #endregion // Cancel

        #endregion // Public
        #region Internal

        /// <summary>
        /// Hides the base property with the narrower type; the cast holds because both constructors
        /// pass a SelectedItemsChanging engine object.
        /// </summary>
        internal new Infragistics.Controls.Charts.SelectedItemChangingEventArgs Implementation { get { return (Infragistics.Controls.Charts.SelectedItemChangingEventArgs) _implementation; } }

        #endregion // Internal

        #endregion // Properties
    }
}
