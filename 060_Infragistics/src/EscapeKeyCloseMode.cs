/*
 * What the Escape key does: nothing, close at once, or ask first.
 */
#region Usings
#endregion


namespace Infragistics
{
	public enum EscapeKeyCloseMode
	{
		None,
		Close,
		Ask
	}

}
