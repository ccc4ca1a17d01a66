/*
 * Four states for how an item relates to a cross-filter selection.
 */
namespace Infragistics {
	
	public enum CrossFilterSelectedItemType {
		None,
		OtherSelected,
		OnlySelected,
		Selected
	}
}
