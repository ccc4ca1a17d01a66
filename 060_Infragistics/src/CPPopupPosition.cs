/*
 * Popup placements: four sides, menu, auto, toast, modal, notification or none.
 */
#region Usings
#endregion


namespace Infragistics
{
	public enum CPPopupPosition
	{
		Above,
		Below,
		Left,
		Right,
		Menu,
		Auto,
		Toast,
		Modal,
		None,
		Notification
	}

}
