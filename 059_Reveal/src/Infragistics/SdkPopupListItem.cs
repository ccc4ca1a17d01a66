using Infragistics.Controls.Primitives;
using Infragistics.Util;

namespace Infragistics
{
    /// <summary>
    /// Class for PopupList items on EM.
    /// </summary>
    internal class SdkPopupListItem : CPPopupListItem
    {

        /// <summary>
        /// Constructor
        /// </summary>
        public SdkPopupListItem(string contextId, PathIcon itemIcon, int itemIconColor, string itemName, object? itemTag, CancellableObjectBlock? actionItem) : base(contextId, itemIcon, itemIconColor, itemName, itemTag, actionItem) 
        {
        }

        /// <summary>
        /// Creates a new view for PopupList item.
        /// </summary>
        /// <param name="identifier">Identifier associated to the view.</param>
        public override CPPopupListViewCellBase CreateNewCell(string identifier)
        {
            // Uses the SDK cell class for rendering.
            SdkPopupListViewCell newCell = new SdkPopupListViewCell(ContextId, identifier);

            // Only a positive CustomRestOpacity overrides the cell default.
            if (CustomRestOpacity > 0)
            {
                newCell.RestOpacity = CustomRestOpacity;
            }
            return newCell;
        }
    }
}
