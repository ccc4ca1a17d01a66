/*
 * Checkbox edit modes for grid cells: two hit-area choices, none, or read-only.
 */
#region Usings
#endregion


namespace Infragistics
{
	public enum CPGridViewCheckBoxEditMode
	{
		None,
		CheckBoxHitArea,
		EntireCellIsHitArea,
		ReadOnly
	}

}
