/*
 * Supplies popup list items whose icon and cell can come from a chart type configuration. The item
 * uses the configuration's icon when it has one and falls back to the given icon otherwise. Each
 * cell it creates gets the same configuration. When that configuration's icon is an SdkImageIcon,
 * the cell swaps in an image made from it.
 */
namespace Infragistics
{
    public class RPPopupListItem : CPPopupListItem
    {
        private RPChartTypeConfiguration _config;

        public RPPopupListItem(RPChartTypeConfiguration config, string contextId, PathIcon itemIcon, int itemIconColor, string itemName, bool selected, CPPopupListItemSelectionMode itemSelectionMode, object itemTag, CancellableObjectBlock actionItem)
            : base(contextId, (config != null && config.Icon != null) ? config.Icon : itemIcon, itemIconColor, itemName, selected, itemSelectionMode, itemTag, actionItem)
        {
            _config = config;
        }

        public override CPPopupListViewCellBase CreateNewCell(string identifier)
        {
            // Every cell made for this item is given the item's configuration so ProcessItem can
            // apply the custom icon.
            return new RPPopupListViewCell(_config, ContextId, identifier);
        }
    }

    public class RPPopupListViewCell : CPPopupListViewCell
    {
        private RPChartTypeConfiguration _config;

        public RPPopupListViewCell(RPChartTypeConfiguration config, string contextId, string identifier) : base(contextId, identifier)
        {
            _config = config;
        }

        protected override void ProcessItem(CPPopupListItemBase item)
        {
            base.ProcessItem(item);
            // Only SdkImageIcon icons are turned into an image here. Other icon types keep
            // whatever the base ProcessItem set, and the custom icon view is drawn without image
            // insets.
            if (_config != null && _config.Icon != null && _config.Icon is SdkImageIcon)
            {
                CPImage icon = RPUIUtility.GetImageFromIcon((SdkImageIcon)_config.Icon);
                SetCustomIcon(icon, null, null, null);
                CustomIconView.DisableImageInsets = true;
            }
        }
    }
}
