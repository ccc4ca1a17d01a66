/*
 * Chooses whether a grid cell item reacts to hits on itself or on the whole cell.
 */
#region Usings
#endregion


namespace Infragistics
{
	public enum CPGridViewCellItemHitArea
	{
		ItemOnly,
		EntireCell
	}

}
