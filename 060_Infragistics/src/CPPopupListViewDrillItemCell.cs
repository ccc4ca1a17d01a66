/*
 * List cell for drill items that adds an optional right-arrow icon in the right content area.
 * ProcessItem refreshes the arrow color and the text and icon rest opacity from the
 * CPPopupListDrillItem it shows, and the focus-stealing flag set on the cell is forwarded to the
 * arrow.
 */
using Infragistics;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace Infragistics
{
	public class CPPopupListViewDrillItemCell : CPPopupListViewCell
	{
		private PathIconView _drillIcon;

		public CPPopupListViewDrillItemCell(string contextId, string identifier) : this(contextId, identifier, true)
		{
		}

		public CPPopupListViewDrillItemCell(string contextId, string identifier, bool showDrillIcon) : base(contextId, identifier)
		{
			if (showDrillIcon)
			{
				_drillIcon = new PathIconView(contextId);
				_drillIcon.IconColor = CurrentTheme.ForegroundColor.Native;
				_drillIcon.SetIcon(UIPathIcons.Icons().GetRightArrowIcon());

				// Copies the cell's flag as it is now; later changes reach the arrow through the
				// overriding setter.
				_drillIcon.ShouldSteaFocusFromTextEditors = ShouldSteaFocusFromTextEditors;

				AddSubview(_drillIcon);
			}
		}

		protected override void ProcessItem(CPPopupListItemBase item)
		{
			base.ProcessItem(item);

            // The cast throws InvalidCastException for any item that is not a
            // CPPopupListDrillItem.
            var drillItem = ((CPPopupListDrillItem)item);
			
			if (_drillIcon != null)
			{
				// The arrow follows the item's IconColor when text matches the icon, otherwise the
				// theme foreground.
				if (drillItem.TextColorMatchesIcon)
					_drillIcon.IconColor = ColorUtility.ConvertToNative(drillItem.IconColor);
				else
					_drillIcon.IconColor = CurrentTheme.ForegroundColor.Native;
			}

			// Text uses the theme rest opacity unless the item asks for full opacity; the icon
			// stays at 1 either way.
			if (drillItem.IgnoreRestOpacity)
			{
				RestOpacity = 1;
				IconRestOpacity = 1;
			}
			else
			{
				RestOpacity = CurrentTheme.RestOpacity;
				IconRestOpacity = 1.0;
			}
		}

		public override bool ShouldSteaFocusFromTextEditors
		{
			get
			{
				return base.ShouldSteaFocusFromTextEditors;
			}
			set
			{
				base.ShouldSteaFocusFromTextEditors = value;

				if (_drillIcon != null)
				{
					_drillIcon.ShouldSteaFocusFromTextEditors = value;
				}
			}
		}

		public override bool HasRightContent
		{
			get
			{
				// Reports right content only when the arrow was created.
				return _drillIcon != null;
			}
		}

		public override int NumberOfItemsInRightContentArea
		{
			get
			{
				return 1;
			}
		}

		public void SetDrillIconColor(Color color)
		{
			if (_drillIcon != null)
				_drillIcon.IconColor = color;
		}

		protected override void LayoutRightContentArea(int index, double x, CPItemLayoutGuide guide)
		{
			// The index is not used, since the arrow is the single right-side item.
			LayoutIcon(_drillIcon, 0, 0, x, guide);
		}

		protected override bool SupportsSelectedView
		{
			get
			{
				return false;
			}
		}
	}
}
