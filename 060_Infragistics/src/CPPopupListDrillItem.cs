/*
 * Popup list item that opens a nested list: every constructor stores the drill-down title and sets
 * ReturnCellInCallback, and cells are built as drill cells with a right arrow unless HideDrillIcon
 * is set. ShowAsButtonArea switches both the created cell type and the identifier to the footer
 * variant.
 */
using Infragistics;
using System.Windows;
using System.Windows.Controls;

namespace Infragistics
{
	public class CPPopupListDrillItem : CPPopupListItem
	{
		/// <summary>
		/// Read by CreateNewCell and CellIdentifier, so it should be set before any cell is created
		/// for this item.
		/// </summary>
		public bool ShowAsButtonArea;

		public CPPopupListDrillItem(string contextId, string drillDownTitle, PathIcon itemIcon, string itemName, object itemTag, CancellableObjectBlock actionItem) : base(contextId, itemIcon, itemName, itemTag, actionItem)
		{
			DrillDownTitle = drillDownTitle;
			ReturnCellInCallback = true;
		}

		public CPPopupListDrillItem(string contextId,string drillDownTitle, PathIcon itemIcon, int itemIconColor, string itemName, string itemDescription, bool selected, object itemTag, CancellableObjectBlock actionItem) : base(contextId, itemIcon, itemIconColor, itemName, itemDescription, selected, itemTag, actionItem)
		{
			DrillDownTitle = drillDownTitle;
			ReturnCellInCallback = true;
		}

        public CPPopupListDrillItem(string contextId, string drillDownTitle, PathIcon itemIcon, PathIcon itemIconBadge, string itemName, object itemTag, CancellableObjectBlock actionItem) : base(contextId, itemIcon, itemIconBadge, itemName, itemTag, actionItem)
        {
            DrillDownTitle = drillDownTitle;
            ReturnCellInCallback = true;
        }

		/// <summary>
		/// Inverted and passed to the cell constructor as its show-arrow flag.
		/// </summary>
		public bool HideDrillIcon
		{
			set;
			get;
		}

		/// <summary>
		/// When true, CPPopupListViewDrillItemCell.ProcessItem keeps text and icon at opacity 1
		/// instead of the theme rest opacity.
		/// </summary>
		public bool IgnoreRestOpacity
		{
			set;
			get;
		}

		/// <summary>
		/// Takes the base width and height, then widens by one row height so a square arrow slot
		/// fits; for example, a 40-high row measured at 120 wide becomes 160.
		/// </summary>
		public override void CalculateSizeToFit(CPLabel measureLabel)
		{
			base.CalculateSizeToFit(measureLabel);

			// Make room for the right indicator
			CalculatedWidth += CalculatedHeight;
		}

		public override CPPopupListViewCellBase CreateNewCell(string identifier)
		{
			if (ShowAsButtonArea)
				return new CPPopupListViewDrillItemFooterCell(ContextId, identifier, !HideDrillIcon);

			return new CPPopupListViewDrillItemCell(ContextId, identifier, !HideDrillIcon);
		}

		public override bool DoesItemSupportsDrillDown
		{
			get
			{
				return true;
			}
		}

		public override string CellIdentifier
		{
			get
			{
				if (ShowAsButtonArea)
					return "footerDrillItem";
				return "drillItem";
			}
		}
	}
}
