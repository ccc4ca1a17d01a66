/*
 * Which resize handle of a flow item is in use: right, bottom, corner or none.
 */
#region Usings
#endregion


namespace Infragistics
{
	public enum FlowLayoutResizeHandleLocation
	{
		Right,
		Bottom,
		BottomRight,
		None
	}

}
