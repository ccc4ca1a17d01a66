using System;
using System.Windows;

namespace Infragistics.Reveal.Controls.Charts
{
    /// <summary>
    /// Contains all event data for the <see cref="XamFunnelChart.SliceClicked">SliceClicked</see> event.
    /// </summary>
    [System.Runtime.CompilerServices.WFWidget]
	[System.Runtime.CompilerServices.XamWidget]
	[System.Runtime.CompilerServices.UwpWidget]
    public class FunnelSliceClickedEventArgs : EventArgs
    {                
        #region Properties
        #region Public

        #region Index
        private int _index;
        /// <summary>
        /// Returns the index of the item in the <see cref="P:XamFunnelChart.ItemsSource">ItemsSource</see> 
        /// collection that the clicked slice is associated with.
        /// </summary>
        /// <remarks>
        /// <p class="body">
        /// If the index of the slice is not known because it was not related to an item in the data
		/// source, this value will return -1.
        /// </p>
		/// <p class="body">
		/// The index of the slice clicked is based on the data sorting that is specified via the
		/// <see cref="P:XamFunnelChart.ItemsSortOrder">ItemsSortOrder</see> property and not necessarily the 
		/// order of the items in the underlying data source.
		/// </p>
        /// </remarks>
        public int Index
        {
            get { return _index; }
            // The setter is public, so a handler can overwrite the index, and every later handler
            // of the same event receives this same instance and sees the new value.
            set { _index = value; }
        }
        #endregion //Index

        #region Bounds

        private Rect _bounds;
        /// <summary>
        /// Returns the bounds of the element in the series plot area coordinate space.
        /// </summary>
        /// <seealso cref="FrameworkElement.ActualWidth"/>
        /// <seealso cref="FrameworkElement.ActualHeight"/>
		[System.Runtime.CompilerServices.TreatAsPX]
		public Rect Bounds
        {
            // Rect is a struct, so callers get a copy, and changing it leaves the stored bounds
            // untouched.
            get { return _bounds; }
            // Only code in this assembly can assign the bounds, unlike Index and Item, which any
            // handler may change.
            internal set { _bounds = value; }
        }

        #endregion //Bounds

        #region Item

        /// <summary>
        /// Stays null until the raiser assigns it.
        /// </summary>
        private object _item;
        /// <summary>
        /// Returns the data item that the clicked slice is associated with.
        /// </summary>
        /// <remarks>
        /// <p class="body">
        /// If the item is not known because it was not related to an item in the data source, 
		/// this value will return null.
        /// </p>
        /// </remarks>
        public object Item
        {
            get { return _item; }
            set { _item = value; }
        }
        #endregion //Item

        #endregion //Public           

        #endregion //Properties

    }
}
