using Infragistics.Controls.Primitives;
using Infragistics.Util;

namespace Infragistics
{
    /// <summary>
    /// Class for Popup Switch items on EM.
    /// </summary>
    internal class SdkPopupSwitchItem : CPPopupSwitchItem
    {
        /// <summary>
        /// Constructor
        /// </summary>
        public SdkPopupSwitchItem(string contextId, bool isSelected, string labelValue, PathIcon itemIcon, object? itemTag, CancellableObjectBlock? actionItem) :
            base(contextId, isSelected, labelValue, itemIcon, itemTag, actionItem)
        {
        }

        /// <summary>
        /// Creates a new view for PopupList item.
        /// </summary>
        /// <param name="identifier">Identifier associated to the view.</param>
        public override CPPopupListViewCellBase CreateNewCell(string identifier)
        {
            // SDK switch cell; unlike the list items, no rest opacity is applied.
            return new SdkPopupSwitchViewCell(ContextId, identifier);
        }
    }
}
