/*
 * Callback type that runs with the CPKeyCombo that triggered a keyboard command.
 */
#region Usings
#endregion


namespace Infragistics
{
	[DontTranslate]
	public delegate void CPKeyboardCommandBlock (CPKeyCombo keyCombo);
}
