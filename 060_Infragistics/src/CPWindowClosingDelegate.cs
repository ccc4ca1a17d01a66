/*
 * Decides whether closing should prompt the user, and is told when the application closes.
 */
#region Usings
#endregion


namespace Infragistics
{
	public interface CPWindowClosingDelegate
	{
		bool ShouldApplicationAskToClose ();
		void ApplicationIsClosing ();
	}

}
