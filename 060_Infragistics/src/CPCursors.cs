/*
 * Lists the cursor kinds a view can request, from default to left-right resize.
 */
#region Usings
#endregion


namespace Infragistics
{
	public enum CPCursors
	{
		Default,
		Clickable,
		Text,
		Grab,
		Grabbing,
		ResizeLeftRight
	}



}
