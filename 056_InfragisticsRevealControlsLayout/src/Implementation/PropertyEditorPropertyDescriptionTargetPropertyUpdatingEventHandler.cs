using System.Runtime.CompilerServices;
namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
	/// <summary>
	/// Represents the method that will handle the <see cref="PropertyEditorPanel.PropertyDescriptionTargetPropertyUpdating">PropertyDescriptionTargetPropertyUpdating</see> event of a <see cref="PropertyEditorPanel">PropertyEditorPanel</see>. 
	/// </summary>
	/// <param name="sender">The source that raised the event.</param>
	/// <param name="args">The <strong>PropertyEditorPropertyDescriptionTargetPropertyUpdatingEventArgs</strong> event data object associated with the event.</param>
	[XamWidget]
	[WpfWidget]	
	[UwpWidget]	
	internal delegate void PropertyEditorPropertyDescriptionTargetPropertyUpdatingEventHandler(object sender, PropertyEditorPropertyDescriptionTargetPropertyUpdatingEventArgs args);
	
}
