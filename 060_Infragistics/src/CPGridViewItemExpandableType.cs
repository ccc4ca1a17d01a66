/*
 * Distinguishes tree-style expandable grid items from expandable headers.
 */
#region Usings
#endregion


namespace Infragistics
{
	public enum CPGridViewItemExpandableType
	{
		Tree,
		Header
	}

}
