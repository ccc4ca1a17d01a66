/*
 * A grid cell that holds a search bar filling its whole area. Each text change is passed to the
 * given block. The search textbox is registered with the text view manager when the cell is built
 * and unregistered when it is unloaded.
 */
namespace Infragistics
{
	public class RPGridViewSearchCell : CPGridViewCellBase
	{
		
		private CPSearchBar _searchBar;

		public RPGridViewSearchCell (string contextId, ObjectBlock searchChangedBlock) : base(contextId, "searchCell")
		{
			SetCornerRadius(0);
				
			// create the search bar
            _searchBar = new CPSearchBar(ContextId, EMIcons.Icons().GetSearchIcon(), EMIcons.Icons().GetCloseIcon(), searchChangedBlock);
	        _searchBar.HasBottomSeparator = true;
			_searchBar.SearchTextbox.SetHintText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SearchEllipsis));
			CPTextViewManager.Register(_searchBar.SearchTextbox, "searchCell");
			
			AddSubview(_searchBar);			
		}
		
		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);
			
			MeasureView(_searchBar, 0, 0, w, h);
		}

		public override void Unload()
		{
			base.Unload();
			// Unregistering here pairs with the registration in the constructor, so the manager
			// does not keep a textbox from an unloaded cell.
			CPTextViewManager.UnregisterTextView(_searchBar.SearchTextbox);
		}
	}
}
