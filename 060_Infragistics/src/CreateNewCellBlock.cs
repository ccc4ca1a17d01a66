/*
 * Callback type that creates a grid cell from an identifier string.
 */
#region Usings
#endregion


namespace Infragistics
{
	[DontTranslate]
	public delegate CPGridViewCellBase CreateNewCellBlock (string identifier);
}
