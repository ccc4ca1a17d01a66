using Infragistics.Util;
using Infragistics.Core.Animations;
using Infragistics.System.Windows.Media.Animation;
using Reveal.Sdk.Core;
using Infragistics.Controls.Primitives;
using Infragistics.ReportPlus.DashboardModel;


namespace Infragistics
{
    /// <summary>
    /// Class for drill down PopupList items on EM.
    /// </summary>
    internal class SdkPopupListDrillItem : CPPopupListDrillItem
    {
        /// <summary>
        /// Constructor
        /// </summary>
        public SdkPopupListDrillItem(string contextId, string drillDownTitle, PathIcon itemIcon, string itemName, object? itemTag, CancellableObjectBlock? actionItem) : base(contextId, drillDownTitle, itemIcon, itemName, itemTag, actionItem)
        {
        }

        /// <summary>
        /// Overload with colour, description and selection state, passed straight to the base item.
        /// </summary>
        public SdkPopupListDrillItem(string contextId, string drillDownTitle, PathIcon itemIcon, int itemIconColor, string itemName, string itemDescription, bool selected, object? itemTag, CancellableObjectBlock? actionItem) : base(contextId, drillDownTitle, itemIcon, itemIconColor, itemName, itemDescription, selected, itemTag, actionItem)
        {
        }

        /// <summary>
        /// Creates a new view for a drill popup list item.
        /// </summary>
        /// <param name="identifier">Identifier associated to the view.</param>
        public override CPPopupListViewCellBase CreateNewCell(string identifier)
        {
            // Uses the SDK drill cell so the item renders with SDK styling.
            SdkPopupListViewDrillItemCell newCell = new SdkPopupListViewDrillItemCell(ContextId, identifier);

            // Zero or negative means no custom value, and the cell keeps its default rest opacity.
            if (CustomRestOpacity > 0)
            {
                newCell.RestOpacity = CustomRestOpacity;
            }
            return newCell;
        }
    }
}
