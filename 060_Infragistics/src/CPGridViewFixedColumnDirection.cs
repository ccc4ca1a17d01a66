/*
 * Says whether a grid column is fixed, and if so to which side.
 */
#region Usings
#endregion


namespace Infragistics
{
	public enum CPGridViewFixedColumnDirection
	{
		None,
		Left,
		Right
	}

}
