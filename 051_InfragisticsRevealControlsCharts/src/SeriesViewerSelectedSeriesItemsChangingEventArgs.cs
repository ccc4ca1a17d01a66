using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Controls.Charts
{
    /// <summary>
    /// Arguments for the SelectedSeriesItemsChanging event on the XamSeriesViewer.
    /// </summary>   
    [EditorBrowsable(EditorBrowsableState.Never)]
    [XamWidgetAttribute]
    [UwpWidgetAttribute]
    [TSWidgetAttribute]
    [WFWidgetAttribute]
    public class SeriesViewerSelectedSeriesItemsChangingEventArgs : SeriesViewerSelectedSeriesItemsChangedEventArgs
    {
        #region CONSTRUCTORS

        /// <summary>
        /// The three collections go to the base class unchanged, so the changing and changed
        /// arguments expose items the same way. Cancel is not set here, so it starts as false until
        /// a handler sets it.
        /// </summary>
        public SeriesViewerSelectedSeriesItemsChangingEventArgs(ChartSelectedItemCollection oldItems, ChartSelectedItemCollection newItems, ChartSelectedItemCollection currentItems) :
			base(oldItems, newItems, currentItems)
		{            
        }

        #endregion //CONSTRUCTORS

        #region PROPERTIES

        #region Cancel

        /// <summary>
        /// Gets/sets a value which determines whether the original action was rejected or approved.
        /// </summary>
        [DontObfuscateAttribute]
        public Boolean Cancel { get; set; }

        #endregion //Cancel

        #endregion //PROPERTIES
    }
}
