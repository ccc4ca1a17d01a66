/*
 * Adorner locations, where explicit values 0 to 5 pin each member's integer.
 */
#region Usings
#endregion


namespace Infragistics
{
	public enum CPRowLayoutAdornerLocation
	{
		Left = 0,
		Right = 1,
		Top = 2,
		Bottom = 3,
		NewRow = 4,
		None = 5
	}

}
