/*
 * Callback type that answers, per row and section, whether a row height is provided.
 */
#region Usings
#endregion


namespace Infragistics
{
	[DontTranslate]
	public delegate bool CPGridViewHasRowHeightBlock (int row, int section);
}
