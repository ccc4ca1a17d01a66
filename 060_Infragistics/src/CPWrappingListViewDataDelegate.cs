/*
 * Feeds a wrapping list: the item count and data by index, a unique id and a recycling id per
 * item, and the creation, binding and cleanup of item views.
 */
#region Usings
#endregion


namespace Infragistics
{
	public interface CPWrappingListViewDataDelegate
	{
		CPViewBase CreateItemView (string recyclingId);
		void CleanupItemView (string recyclingId, CPViewBase view);
		string ResolveUniqueIdForItemData (object data);
		string ResolveRecyclingIdForItemData (object data);
		void HookupItemView (object data, CPViewBase view);
		int ResolveDataCount ();
		object ResolveItemDataForIndex (int index);
	}

}
