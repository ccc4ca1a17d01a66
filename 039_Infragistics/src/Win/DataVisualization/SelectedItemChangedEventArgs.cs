/*
 * Wraps a chart-level selection-changed argument object so the public API can expose the old and
 * new selected items. Every property reads through to the wrapped object. The wrapper also
 * registers itself as that object's external object, so either side can be mapped to the other.
 */
using System;
using System.ComponentModel;
using Infragistics.Portable.Runtime;

namespace Infragistics.Win.DataVisualization
{
    /// <summary>
    /// Provides details as to what item was selected and no longer selected.
    /// </summary>
    /// <seealso cref="ItemSelectionBehavior.SelectedItemChanged" />
    /// 
    [EditorBrowsable(EditorBrowsableState.Never)]
    public
		class SelectedItemChangedEventArgs :
		EventArgs,
    IWidgetExternalObject
    {
        #region Members

        internal readonly Infragistics.Controls.Charts.SelectedItemChangedEventArgs _implementation;

        #endregion // Members

        #region Constructor

		/// <summary>
		/// Initializes a new instance of the SelectedItemChangedEventArgs class.
		/// </summary>
		public
         SelectedItemChangedEventArgs( object oldItem, object newItem )
            : this( new Infragistics.Controls.Charts.SelectedItemChangedEventArgs( oldItem, newItem ) )
        {
        }

        internal
		SelectedItemChangedEventArgs( Infragistics.Controls.Charts.SelectedItemChangedEventArgs impl )
        {
            _implementation = impl;
            // This back-pointer lets code that holds only the inner object find this wrapper. The
            // derived changing-args class casts _implementation to its own inner type, and its
            // constructor passes that type through here.
            _implementation.ExternalObject = this;
        }

        #endregion // Constructor	

        #region Properties

        #region Internal

        internal Infragistics.Controls.Charts.SelectedItemChangedEventArgs Implementation { get { return _implementation; } }

        #endregion // Internal
        #region Public

        #region NewItem
        /// <summary>
        /// Item that has been selected.
        /// </summary>
        /// 
        [JsonAPIPrimitiveValue]
		public object NewItem
        {
            get
            {
                // The value is read on each access rather than cached, so a change made on the
                // inner object shows up here.
                return this.Implementation.NewItem;
            }
        }

        #endregion // NewItem

        #region OldItem
        /// <summary>
        /// Item that is no longer selected.
        /// </summary>
        /// 
        [JsonAPIPrimitiveValue]
		public object OldItem
        {
            get
            {
                return this.Implementation.OldItem;
            }
        }

        #endregion // OldItem

        #endregion // Public

        #endregion // Properties

		#region IWidgetExternalObject Members

		/// <summary>
		/// Lets interface consumers go from this wrapper back to the inner object, the reverse of
		/// the ExternalObject link.
		/// </summary>
		object Infragistics.Portable.Runtime.IWidgetExternalObject.InternalObject { get { return this.Implementation; } }

		#endregion
	}
}
