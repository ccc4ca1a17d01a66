/*
 * Callback type that takes a string value and a CPViewBase.
 */
#region Usings
#endregion


namespace Infragistics
{
	[DontTranslate]
	public delegate void StringViewBlock (string val, CPViewBase view);
}
