/*
 * Creates and refreshes custom icon views, and gives their type identifier and slot count.
 */
#region Usings
#endregion


namespace Infragistics
{
	public interface CPCustomIconViewDelegate
	{
		CPViewBase CreateCustomIconView ();
		string CustomIconViewTypeIdentifer { get; }
		void UpdateDataOnCustomIconView (CPViewBase view);
		int NumberOfCustomIconSlots { get; }
	}

}
