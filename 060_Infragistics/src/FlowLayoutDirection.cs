/*
 * Orientation of a flow layout, either landscape or portrait.
 */
#region Usings
#endregion


namespace Infragistics
{
	public enum FlowLayoutDirection
	{
		Landscape,
		Portrait
	}

}
