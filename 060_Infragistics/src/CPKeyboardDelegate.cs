/*
 * Gives the escape-key close mode and handles a request to ask before closing.
 */
#region Usings
#endregion


namespace Infragistics
{
	public interface CPKeyboardDelegate
	{
		EscapeKeyCloseMode GetEscapeKeyModeAction ();
		void AskToCloseAction ();

	}


}
