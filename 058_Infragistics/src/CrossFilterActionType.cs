/*
 * Three cross-filter actions: filter by, add to, and remove from filter.
 */
namespace Infragistics {
	
	public enum CrossFilterActionType {
		FilterBy,
		AddToFilter,
		RemoveFromFilter
	}
}
