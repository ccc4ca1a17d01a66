/*
 * Outcome of executing a toolbar command; Completed is the zero default.
 */
namespace Infragistics.Reveal.Controls.Toolbar
{
	[DontObfuscate]
	[DontHide]
	[Widget]
	public enum ToolCommandExecutionState
	{
		Completed,
		Failed,
		Pending
	}
}
