/*
 * Picks which view to resize when the on-screen keyboard affects a text view.
 */
#region Usings
#endregion


namespace Infragistics
{
	public interface CPTextViewKeyboardDelegate
	{
		CPViewBase ResolveViewToResizeForKeyboard (CPTextViewBase textView);
	}

}
