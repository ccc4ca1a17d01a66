/*
 * Popup list item in the theme's bold font whose icon, and the text matching it, use the context
 * theme's foreground color, with its own cell identifier. The first constructor supplies the
 * standard open icon; the second takes any icon.
 */
using System.Windows;
using System.Windows.Media;

namespace Infragistics
{
	public class CPPopupListOpenItem : CPPopupListItem
	{
		public CPPopupListOpenItem(string contextId, string itemName, object itemTag, CancellableObjectBlock actionItem) : base(contextId, UIPathIcons.Icons().GetOpenIcon(), ThemeManager.Theme(contextId).ForegroundColor.Color, true, itemName, itemTag, actionItem)
		{
		}

        public CPPopupListOpenItem(string contextId, PathIcon icon, string itemName, object itemTag, CancellableObjectBlock actionItem) : base(contextId, icon, ThemeManager.Theme(contextId).ForegroundColor.Color, true, itemName, itemTag, actionItem)
        {
        }

		protected override FontFamily ResolveFont()
		{
			return CurrentTheme.BoldFont;
		}

        public override string CellIdentifier
        {
            get
            {
                return "openItem";
            }
        }
    }
}
