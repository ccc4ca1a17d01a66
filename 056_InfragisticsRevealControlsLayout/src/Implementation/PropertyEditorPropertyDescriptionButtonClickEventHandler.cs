using System.Runtime.CompilerServices;
namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
	/// <summary>
	/// Represents the method that will handle the <see cref="PropertyEditorPanel.PropertyDescriptionButtonClick">PropertyDescriptionButtonClick</see> event of a <see cref="PropertyEditorPanel">PropertyEditorPanel</see>.
	/// </summary>
	/// <param name="sender">The source that raised the event.</param>
	/// <param name="args">The <strong>PropertyEditorPropertyDescriptionButtonClickEventArgs</strong> event data object associated with the event.</param>
	[XamWidget]
	[WpfWidget]
	[UwpWidget]
	internal delegate void PropertyEditorPropertyDescriptionButtonClickEventHandler(object sender, PropertyEditorPropertyDescriptionButtonClickEventArgs args);
	
}
