/*
 * Callback type that returns the cell identifier string for a grid view path.
 */
#region Usings
#endregion


namespace Infragistics
{
	[DontTranslate]
	public delegate string ResolveCellIdentifierForPathBlock (CPGridView gridView, CPCellPath path);
}
