/*
 * A single callback raised when a child element receives focus.
 */
#region Usings
#endregion


namespace Infragistics
{
	public interface ChildFocusListener
	{
		void ChildGotFocus ();
	}

}
