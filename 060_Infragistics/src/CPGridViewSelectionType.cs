/*
 * Sets whether grid selection works by cell, by row, or not at all.
 */
#region Usings
#endregion


namespace Infragistics
{
	public enum CPGridViewSelectionType
	{
		Cell,
		Row,
		None
	}

}
