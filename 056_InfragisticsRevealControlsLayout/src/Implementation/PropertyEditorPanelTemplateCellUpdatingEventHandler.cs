using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
	/// <summary>
	/// Represents the method that will handle the <see cref="PropertyEditorPanel.TemplateCellUpdating">TemplateCellUpdating</see> event of a <see cref="PropertyEditorPanel">PropertyEditorPanel</see>. 
	/// </summary>
	/// <param name="sender">The source that raised the event.</param>
	/// <param name="args">The <strong>PropertyEditorPanelTemplateCellUpdatingEventArgs</strong> object associated with the event.</param>
	internal delegate void PropertyEditorPanelTemplateCellUpdatingEventHandler(object sender, PropertyEditorPanelTemplateCellUpdatingEventArgs args);
}
