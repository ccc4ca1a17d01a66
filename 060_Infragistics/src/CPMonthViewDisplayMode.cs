/*
 * Sets whether the month view shows days, months or years.
 */
#region Usings
#endregion


namespace Infragistics
{
	public enum CPMonthViewDisplayMode
	{
		Day,
		Month,
		Year
	}

}
