/*
 * Adds to FlowLayoutDataSource a factory for the item view at an index.
 */
#region Usings
#endregion


namespace Infragistics
{
	public interface FlowLayoutViewDataSource : FlowLayoutDataSource
	{
		FlowLayoutItemView GetCell (FlowLayoutView flowLayout, int index);
	}

}
