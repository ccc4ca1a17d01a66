/*
 * A container that takes forward or backward focus, reports whether it has focusable elements, and
 * learns when an element is focused manually.
 */
#region Usings
#endregion


namespace Infragistics
{
	public interface DynamicFocusableContainer
	{
		void ContainerGotForwardFocus ();
		void ContainerGotBackwardFocus ();
		bool ContainerHasFocusableElements ();
		void ElementInContainerGotManualFocus (CPViewBase element);
	}

}
