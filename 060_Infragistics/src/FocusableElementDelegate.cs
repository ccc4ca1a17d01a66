/*
 * An element that a focus manager registers under a section id, tells of focus gain and loss, and
 * asks for its item and section key commands.
 */
#region Usings
#endregion


namespace Infragistics
{
	public interface FocusableElementDelegate
	{
		void FocusManagerRegistered (string sectionId);
		void ElementGotFocus ();
		void ElementLostFocus ();
		CPList GetSupportedKeyCommands ();
		CPList GetSupportedSectionKeyCommands ();
		bool SupportsSectionKeyCommands ();
	}

}
