using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
	/// <summary>
	/// Represents the method that will handle the <see cref="PropertyEditorPanel.DataBinding">DataBinding</see> event
	/// of a <see cref="PropertyEditorPanel">PropertyEditorPanel</see> when the panel should rebind its content property.
	/// </summary>
	/// <param name="sender">The source that raised the event.</param>
	/// <param name="args">The data object associated with the event.</param>
	internal delegate void PropertyEditorPanelDataBindingEventHandler(object sender, PropertyEditorPanelDataBindingEventArgs args);
}
