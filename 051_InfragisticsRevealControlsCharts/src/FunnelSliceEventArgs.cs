using System;
using System.Windows;

namespace Infragistics.Reveal.Controls.Charts
{
    /// <summary>
    /// Contains event data which is passed to the <see cref="XamFunnelChart.SliceEntered">SliceEntered</see> 
    /// and <see cref="XamFunnelChart.SliceExited">SliceExited</see> events.
    /// </summary>    
    [System.Runtime.CompilerServices.WFWidget]
	[System.Runtime.CompilerServices.XamWidget]
	[System.Runtime.CompilerServices.UwpWidget]
    public class FunnelSliceEventArgs : EventArgs
	{        
        #region Properties
        #region Public

        #region Index
        private int _index;
        /// <summary>
        /// Returns the index of the item in the <see cref="P:XamFunnelChart.ItemsSource">ItemsSource</see> collection 
        /// that the new item entering or leaving the target location on the display is associated with.
        /// </summary>
        /// <remarks>
        /// <p class="body">
        /// If the index of the slice is not known because it was not related to an item in the data source, this value will return -1.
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
            // A handler may replace the index, and handlers invoked after it on the same event
            // read the replaced value from this shared instance.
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
            get { return _bounds; }
            // This setter is restricted to this assembly, so handlers outside it can read the
            // bounds but not reassign them.
            internal set { _bounds = value; }
        }

        #endregion //Bounds
        #region Item

        private object _item;
        /// <summary>
        /// Returns the data item that the new item entering or leaving the target location on the display is associated with.
        /// </summary>
        /// <remarks>
        /// <p class="body">
        /// If the item is not known because it was not related to an item in the data source, this value will return null.
        /// </p>
        /// </remarks>
        public object Item
        {
            get { return _item; }
            // Item and Index are set independently, and nothing here keeps them referring to the
            // same slice.
            set { _item = value; }
        }
        #endregion //Item

        #region Position

        /// <summary>
        /// Point is a value type, so before assignment this is (0,0), which cannot be told apart
        /// from a real pointer at the origin.
        /// </summary>
        private Point _position;
        /// <summary>
        /// Returns the position of the element in the series plot area coordinate space.
        /// </summary>
        /// <seealso cref="FrameworkElement.ActualWidth"/>
        /// <seealso cref="FrameworkElement.ActualHeight"/>
		[System.Runtime.CompilerServices.TreatAsPX]
		public Point Position
        {
            // Returns a copy, so moving the returned Point does not change the stored position.
            get { return _position; }
            // As with Bounds, only code within this assembly can set this.
            internal set { _position = value; }
        }

        #endregion //Position
        #endregion //Public      
        
        #endregion //Properties
    }
}
