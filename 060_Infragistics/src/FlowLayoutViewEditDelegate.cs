/*
 * Governs the editing of flow layout items: it says which items may move or resize, returns the
 * widths, heights and target indices to use in place of the proposed ones, and is told when a move
 * or resize finishes.
 */
#region Usings
#endregion


namespace Infragistics
{
	public interface FlowLayoutViewEditDelegate
	{
		int NewWidthForFlowLayoutItem (FlowLayoutView flowLayout, int width, int index);
		int NewHeightForFlowLayoutItem (FlowLayoutView flowLayout, int height, int index);
		int MoveFlowLayoutItemTo (FlowLayoutView flowLayout, int from, int to);
		void FinishedMovingItem (FlowLayoutView flowLayout, int from, int to);
		void FinishedResizingItem (FlowLayoutView flowLayout, int index, int fromWidth, int fromHeight, int toWidth, int toHeight);
		bool IsFlowLayoutItemResizable (FlowLayoutView flowLayout, int index);
		bool IsFlowLayoutItemMovable (FlowLayoutView flowLayout, int index);
	}

}
