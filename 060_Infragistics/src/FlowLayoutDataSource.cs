/*
 * Describes a flow layout in blocks: the viewport's width and height, the item count, and each
 * item's horizontal and vertical block span by index.
 */
#region Usings
#endregion


namespace Infragistics
{
	public interface FlowLayoutDataSource
	{
		int NumberOfHorizontalBlocksInFlowLayoutViewport ();
		int NumberOfVerticalBlocksInFlowLayoutViewport ();
		int NumberOfItemsInFlowLayout ();
		int HorizontalBlocksForItemInFlowLayout (int index);
		int VerticalBlocksForItemInFlowLayout (int index);
	}



}
