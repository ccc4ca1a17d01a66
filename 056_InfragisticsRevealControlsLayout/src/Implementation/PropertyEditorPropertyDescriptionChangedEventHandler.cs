using System.Runtime.CompilerServices;
namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
	/// <summary>
	/// Represents the method that will handle the <see cref="PropertyEditorPanel.PropertyDescriptionChanged">PropertyDescriptionChanged</see> event of a <see cref="PropertyEditorPanel">PropertyEditorPanel</see>
	/// when a <strong>PropertyEditorPropertyDescription</strong> is provided where the PropertyPath points to a different object that when the
	/// <strong>PropertyEditorPropertyDescription</strong> was initially associated with the panel.
	/// </summary>
	/// <param name="sender">The source that raised the event.</param>
	/// <param name="args">The <strong>PropertyEditorPropertyDescriptionChangedEventArgs</strong> event data object associated with the event.</param>
	[XamWidget]
	[WpfWidget]
	[UwpWidget]
	internal delegate void PropertyEditorPropertyDescriptionChangedEventHandler(object sender, PropertyEditorPropertyDescriptionChangedEventArgs args);
	
}
