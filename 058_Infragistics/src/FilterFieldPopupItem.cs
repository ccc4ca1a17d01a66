/*
 * Describes a popup list entry for a filter field that turns off the item's own selection handling
 * and gives its rows a FilterFieldPopupItemCell, widened to make room beside the text.
 */
namespace Infragistics
{
	public class FilterFieldPopupItem : CPPopupListItem
	{
		public PathIcon ActionIcon;
		public PathIcon SelectedIcon;

		public FilterFieldPopupItem(string contextId, PathIcon itemIcon, int itemIconColor, string itemName, bool selected, object itemTag, CancellableObjectBlock actionItem)
            : base(contextId, itemIcon, itemIconColor, itemName, selected, itemTag, actionItem)
		{
            this.AlwaysShowRadialSelectionIndicator = false;
            this.SelectionMode = CPPopupListItemSelectionMode.None;
        }

        public override void CalculateSizeToFit(CPLabel measureLabel)
        {
            base.CalculateSizeToFit(measureLabel);

            // Widens by one and a half times the row height, so a row measured at 40 high gains 60
            // in width.
            this.CalculatedWidth += (int)(this.CalculatedHeight * 1.5);
        }

        public override CPPopupListViewCellBase CreateNewCell(string identifier)
        {            
            return new FilterFieldPopupItemCell(this.ContextId, identifier);
        }
	}
}
