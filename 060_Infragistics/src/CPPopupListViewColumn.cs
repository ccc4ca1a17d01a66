/*
 * Builds the cells for a grid column that shows popup list items: it resolves each row's item,
 * reuses a cell keyed by that item's identifier or has the item create one, then attaches the
 * column's popup, an accessibility name and the item.
 */
using Infragistics.UITypes;
namespace Infragistics
{
    public class CPPopupListViewColumn : CPGridViewColumnDefinition
    {
        [Weak]
        public CPPopupContainerView Popup = null;
        public CPPopupListViewColumn(string contextId, string key) : base(contextId, key)
        {
        }
        public override CPGridViewCellBase GetCell(CPGridView gridView, CPCellPath path, CPGridViewDatasourceHelper dsh)
        {
            CPPopupListItemBase item = (CPPopupListItemBase)dsh.ResolveDataObjectForRow(path);
            // Cells are reused by the item's own identifier, so each kind of item gets back the
            // cell kind it created.
            CPPopupListViewCellBase cell = (CPPopupListViewCellBase)(gridView.DequeueReusableCellWithIdentifier(item.CellIdentifier));

            if (cell == null)
            {
                cell = item.CreateNewCell(item.CellIdentifier);
            }
            if (cell != null)
            {
                cell.Popup = this.Popup;
                if(item != null && item is CPPopupListItem)
                {
                    // A non-empty Name wins over Tag, so an item with both is named with the
                    // popupListItem_ prefix.
                    if(((CPPopupListItem)(item)).Name != null && ((CPPopupListItem)(item)).Name != "")
                    {
                        UIUtility.SetAccessibilityName(cell, "popupListItem_", ((CPPopupListItem)(item)).Name);
                    }
                    else if (item.Tag != null && item.Tag.ToString() != "")
                    {
                        UIUtility.SetAccessibilityName(cell, "itemCell_", item.Tag.ToString());
                    }
                }
                // Dequeued cells still hold an earlier row's item, so both new and reused cells
                // are refilled here.
                cell.SetItem(item);
                cell.RefreshIcon();
            }
            return cell;
        }
    }
}
