/*
 * Callback type that creates the grid cell for a CPGridView at a CPCellPath.
 */
#region Usings
#endregion


namespace Infragistics
{
	[DontTranslate]
	public delegate CPGridViewCellBase CreateCellBlock (CPGridView gridView, CPCellPath path);
}
