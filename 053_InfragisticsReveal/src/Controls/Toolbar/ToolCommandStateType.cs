/*
 * Kinds of command state change reported to ICommandStateChangedListener.
 */
using Infragistics.Reveal.Background;


namespace Infragistics.Reveal.Controls.Toolbar
{
	[DontObfuscate]
	[DontHide]
	[Widget]
	public enum ToolCommandStateType
	{
		VisibilityChanged,
		IsDisabledChanged,
		ValueChanged
	}
}
