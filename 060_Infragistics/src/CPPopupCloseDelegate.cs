/*
 * Lets a listener veto the closing of the popup with the given id.
 */
#region Usings
#endregion


namespace Infragistics
{
	public interface CPPopupCloseDelegate
	{
		bool CanPopupClose (string popupId);
	}

}
