using System;


namespace Infragistics.Reveal.Controls.Toolbar
{
	/// <summary>
	/// The value is typed as object, and its meaning follows the state type passed with it. Check
	/// the type before casting the value.
	/// </summary>
	[DontObfuscate]
	[DontHide]
	public interface ICommandStateChangedListener
	{
		/// <summary>
		/// Notify listener of command state change.
		/// </summary>
		/// <param name="commandId">Command identifier</param>
		/// <param name="type">Command state type that has changed</param>
		/// <param name="value">Current state value</param>
		void OnCommandStateChanged(string commandId, ToolCommandStateType type, System.Object value);
	}
}
