/*
 * Reports a click on a flow layout item, with its index and the point clicked.
 */
#region Usings
#endregion


namespace Infragistics
{
	public interface FlowLayoutItemViewDelegate
	{
		void ItemClickedAtPoint (FlowLayoutView flowLayout, int index, double x, double y);
	}

}
