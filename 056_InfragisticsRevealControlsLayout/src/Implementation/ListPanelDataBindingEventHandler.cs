using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
	/// <summary>
	/// Represents the method that will handle the <see cref="ListPanel.DataBinding">DataBinding</see> event raised when the content property should be refreshed.
	/// </summary>
	internal delegate void ListPanelDataBindingEventHandler(object sender, ListPanelDataBindingEventArgs args);
}
