/*
 * Sets whether the on-screen keyboard moves the window, resizes it, or leaves it alone.
 */
#region Usings
#endregion


namespace Infragistics
{
	public enum CPTextViewOnScreenKeyboardResizeMode
	{
		None,
		MoveWindow,
		ResizeWindow
	}

}
