/*
 * Chooses how a selected popup list item is marked: radial, border, icon or none.
 */
#region Usings
#endregion


namespace Infragistics
{
	public enum CPPopupListItemSelectionMode
	{
		Radial,
		Border,
		Icon,
		None
	}

}
