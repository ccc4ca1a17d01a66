/*
 * Holds a popup's id and receives the showing, closing and post-close cleanup callbacks.
 */
#region Usings
#endregion


namespace Infragistics
{
	public interface CPPopupViewDelegate
	{
		string PopupId { get; set; }
		void PopupFinishedShowing ();
		void PopupClosing ();
		void CleanupAfterPopupCloses ();
	}

}
