/*
 * Callback type that takes a single CPViewBase as its only argument.
 */
#region Usings
#endregion


namespace Infragistics
{
	[DontTranslate]
	public delegate void CPViewBaseBlock (CPViewBase view);
}
