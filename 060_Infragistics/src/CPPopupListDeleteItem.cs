/*
 * Popup list item for destructive actions: the icon color, with text matching it, comes from the
 * context theme's error color, and cells use their own identifier.
 */
using Infragistics;

namespace Infragistics
{
	public class CPPopupListDeleteItem : CPPopupListItem
	{
		public CPPopupListDeleteItem(string contextId, PathIcon itemIcon, string itemName, object itemTag, CancellableObjectBlock actionItem) : base(contextId, itemIcon, ThemeManager.Theme(contextId).ErrorColorTextOnly.Color, true, itemName, itemTag, actionItem)
		{
		}

		public override string CellIdentifier
		{
			get
			{
				return "deleteItem";
			}
		}
	}
}
