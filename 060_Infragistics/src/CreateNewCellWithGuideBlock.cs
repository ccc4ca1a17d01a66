/*
 * Callback type that creates a grid cell from a sizing guide and an identifier.
 */
#region Usings
#endregion


namespace Infragistics
{
	[DontTranslate]
	public delegate CPGridViewCellBase CreateNewCellWithGuideBlock (string sizingGuide, string identifier);
}
