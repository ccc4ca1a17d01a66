/*
 * Gives a section's focusable view, whether it can take focus, and its key commands.
 */
#region Usings
#endregion


namespace Infragistics
{
	public interface CPSectionContainer
	{
		FocusableElementDelegate GetSectionView ();
		bool CanSectionGetFocus ();
		CPList GetSupportedKeyCommands ();
	}

}
