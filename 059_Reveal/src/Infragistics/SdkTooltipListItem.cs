/*
 * Popup list item for tooltip actions. Besides the usual item data, it carries the visualization,
 * the dashboard, the clicked cell and that cell's row.
 */
using Reveal.Sdk;
using Infragistics.Controls.Primitives;
using System.Windows;

namespace Infragistics
{
    /// <summary>
    /// Class for PopupList items on EM.
    /// </summary>
    internal class SdkTooltipListItem : SdkPopupListItem
    {
        public object Visualization { get; set; }
        public object Dashboard { get; set; }
        public RVDataCell Cell { get; set; }
        public RVDataCell[] Row { get; set; }

        /// <summary>
        /// Constructor
        /// </summary>
        public SdkTooltipListItem(string contextId, PathIcon itemIcon, int itemIconColor, string itemName, object? itemTag, object visualization, object dashboard, RVDataCell cell, RVDataCell[] row, CancellableObjectBlock? actionItem) : 
            base(contextId, itemIcon, itemIconColor, itemName, itemTag, actionItem)
        {   
            Visualization = visualization;
            Dashboard = dashboard;
            Cell = cell;
            Row = row;

            // The item becomes its own tag, replacing the itemTag given to the base, so whoever
            // receives the tag on selection gets these fields.
            Tag = this;
        }
    }
}
