using Infragistics.Reveal.Controls.Inputs.Implementation;
using System.Windows;

namespace Infragistics.Reveal.Controls.Inputs
{
	/// <summary>
	/// Model event handler for click events of buttons in button groups.
	/// </summary>
	public delegate void ButtonClickEventHandler(object sender, ButtonClickEventArgs args);

	/// <summary>
	/// Model event handler for selection events of button groups.
	/// </summary>
	public delegate void ButtonGroupSelectionChangedEventHandler(object sender, ButtonGroupSelectionChangedEventArgs args);


	/// <summary>
	/// Handler for checkbox change notifications, mirroring the internal delegate of the same name.
	/// </summary>
	public delegate void CheckboxChangeEventHandler(object sender, CheckboxChangeEventArgs args);

	/// <summary>
	/// Event used to notify members that the input's value changed.
	/// </summary>
	/// <param name="sender"></param>
	/// <param name="args"></param>
	public delegate void InputChangeEventHandler(object sender, InputChangeEventArgs args);

}
