/*
 * Builds a popup list item shown on a solid branding background: the base item gets a fixed icon
 * color with text matching it, the name uses the theme's bold font, and each new cell is painted
 * with the branding color and kept at full opacity.
 */
using System.Windows.Media;

namespace Infragistics
{
	public class CPPopupListBrandedItem : CPPopupListItem
	{
		private Color _brandingColor;

		public CPPopupListBrandedItem(string contextId, PathIcon icon, Color brandingColor, string itemName, object itemTag, CancellableObjectBlock actionItem) : base(contextId, icon, ColorUtility.CreateColor(255, 255, 255, 255), true, itemName, itemTag, actionItem)
		{
			_brandingColor = brandingColor;
		}

		protected override FontFamily ResolveFont()
		{
			return CurrentTheme.BoldFont;
		}

        public override CPPopupListViewCellBase CreateNewCell(string identifier)
        {
            var cell = base.CreateNewCell(identifier);
            // Highlights and interaction or disabled dimming are switched off so the branding
            // background and the fixed-color content do not change with the cell's state.
            cell.SetBackgroundColor(_brandingColor);
            cell.DisableBackgroundHighlights = true;
            cell.IgnoreDisabledOpacity = true;
            cell.SupportsInteractionOpacity = false;
            cell.RestOpacity = 1.0;
            cell.IconRestOpacity = 1.0;
            return cell;
        }

        public override string CellIdentifier
        {
            get
            {
                return "branded";
            }
        }
    }
}
