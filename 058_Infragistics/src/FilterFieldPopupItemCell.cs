/*
 * Draws a popup row with two icons on its right: a right arrow that is always present, and an
 * accent-coloured filter icon that shows only while the bound item is selected. SetItem switches
 * that icon on or off before the base row processing and then asks for a new layout at the current
 * size. The icons take the two right content slots in LayoutRightContentArea.
 */
using System.Windows;
namespace Infragistics
{
	public class FilterFieldPopupItemCell:CPPopupListViewCell
	{
		/// <summary>
		/// Keeps a weak reference to the bound item.
		/// </summary>
		[Weak]
		private FilterFieldPopupItem _item;

	    private PathIconView _selectedIconView;
	    private PathIconView _actionIconView;

	    public FilterFieldPopupItemCell(string contextId, string identifier) : base(contextId, identifier)
		{
		    _selectedIconView = new PathIconView(ContextId);
            _selectedIconView.SetIcon(EMIcons.Icons().GetFilterIcon());
            _selectedIconView.OutlineOnly = false;
            _selectedIconView.IconColor = CurrentTheme.AccentColor.Native;
            // Stays hidden until SetItem sees a selected item.
            _selectedIconView.IsHidden = true;
            AddSubview(_selectedIconView);

            _actionIconView = new PathIconView(ContextId);
            _actionIconView.SetIcon(UIPathIcons.Icons().GetRightArrowIcon());
            _actionIconView.IconColor = CurrentTheme.ForegroundColor.Native;
            AddSubview(_actionIconView);
		}

  	    protected override bool SupportsSelectedView
        {
  	        get { return false; }
  	    }

	    public override bool HasRightContent
  	    {
  	        get { return true; }
  	    }

  	    public override int NumberOfItemsInRightContentArea
  	    {
  	        get { return 2; }
  	    }

		public override void SetItem(CPPopupListItemBase item)
        {
            base.SetItem(item);

            // The cast throws unless the item is a FilterFieldPopupItem.
            _item = (FilterFieldPopupItem)item;
            if (item.IsSelected)
            {
                _selectedIconView.IsHidden = false;
                // Only the visible icon is rendered; a hidden one is left as it is.
                _selectedIconView.Render(false);
            }
            else
            {
                _selectedIconView.IsHidden = true;
            }

            ProcessItem(item);

            // Re-runs layout at the current size so the icon changes take effect at once.
            SizeChanged(CurrentWidth, CurrentHeight);
        }

        protected override void LayoutRightContentArea(int index, double x, CPItemLayoutGuide guide)
        {            
            // The action arrow goes in slot 0 and the selected icon in slot 1, which matches the
            // two items the right content area declares.
            LayoutIcon(_actionIconView, 0, index, x, guide);
            LayoutIcon(_selectedIconView, 1, index, x, guide);
            base.LayoutRightContentArea(index, x, guide);
        }
	}
}
