/*
 * Contract for an object a toolbar acts on. It lists the actions it wants, keeps availability and
 * state-change listeners, and returns an execution state for each command it runs.
 */
using System;
using System.Windows;


namespace Infragistics.Reveal.Controls.Toolbar
{
	[DontObfuscate]
	[DontHide]
	public interface IToolbarTarget
	{
		ToolActionInfo[] GetDesiredToolbarActions();


		void AddCommandAvailabilityListener(ICommandAvailabilityListener listener);
		void RemoveCommandAvailabilityListener(ICommandAvailabilityListener listener);

		void AddCommandStateChangedListener(ICommandStateChangedListener listener);
		void RemoveCommandStateChangedListener(ICommandStateChangedListener listener);

		ToolCommandExecutionState OnToolCommandExecuting(ToolCommand command);


		/// <summary>
		/// These are plain settable delegate properties, not events, so assigning one replaces any
		/// earlier handler.
		/// </summary>
		Action<ToolCommand> CommandCompleted { get; set; }
		Action InvalidateActions { get; set; }
	}
}
