/*
 * Marks a date's place in a selection: start, end, in between, or selected.
 */
#region Usings
#endregion


namespace Infragistics
{
	public enum CPMonthViewSelectedState
	{
		NotSelected,
		IsSelectionStart,
		IsSelectionEnd,
		IsBetweenSelectionStartAndEnd,
		IsSelected
	}

}
