/*
 * Callback type that returns the height of a row in a given section.
 */
#region Usings
#endregion


namespace Infragistics
{
	[DontTranslate]
	public delegate double CPGridViewRowHeightBlock (int row, int section);
}
