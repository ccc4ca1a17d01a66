/*
 * Hosts a popup list and, on the first real size change, scrolls the selected item into view when
 * items always show radial indicators; it also passes hover positions to an optional handler.
 * SizeChanged acts only when CurrentContent is a CPPopupListView and its first cell exists.
 * HandlesUIInteraction reports true only once AddPointerActionHandler has stored a handler.
 * HandleMouseMoveWhileNotDown calls that handler before the base handling runs.
 */
namespace Infragistics
{
	public class CPPopupListContainerView :  CPPopupContentContainerView
	{
		bool _firstTime;
		PointExecutionBlock _pointerActionHandler;
		public CPPopupListContainerView (string contextId) : base (contextId)
		{
			_firstTime = true;
		}

		public override void SizeChanged (double w, double h)
		{
			base.SizeChanged (w, h);
			if (CurrentContent is CPPopupListView) {
				var listView = (CPPopupListView) CurrentContent;
				// Sizes of 1 or less and a scaled list are skipped, so the check waits for a real
				// layout at scale 1.0.
				if (_firstTime && listView.Scale == 1.0 && w > 1 && h > 1) {
					var c = (CPPopupListViewCellBase) listView.CellAtPath (new CPCellPath (0, 0, 0));
					if ( c != null ) {
						_firstTime = false; // only do this once because it causes a 
											// new calc layout and size change to happen
						var item = c.PopupItem;
						if (item != null && item.AlwaysShowRadialSelectionIndicator) {
							CPCellPath pathForSelectedItem = null;
							var items = listView.GetDataSource().Data;
							for (int n = 0; n < items.Count; ++n) {
								var cellItem = (CPPopupListItemBase) items[n];
								if (cellItem.IsSelected) {
									// this almost alway is the first cell so not this scroll
									// does nothing (which is fine)
									pathForSelectedItem = listView.GetDataSource ().ResolveCellPathForData (cellItem);
									if ( pathForSelectedItem == null) {
										break;
									}
									listView.ScrollCellIntoView (pathForSelectedItem, null);
									break;
								}
							}
						}
					}
				}
			}
		}

		protected override bool HandlesUIInteraction ()
		{
			return _pointerActionHandler != null;
		}

		public void AddPointerActionHandler (PointExecutionBlock action)
		{
			_pointerActionHandler = action;
		}

		protected override void HandleMouseMoveWhileNotDown (double x, double y)
		{
			if (_pointerActionHandler != null) {
				_pointerActionHandler (x, y);
			}
			base.HandleMouseMoveWhileNotDown (x, y);
		}
	}
}
