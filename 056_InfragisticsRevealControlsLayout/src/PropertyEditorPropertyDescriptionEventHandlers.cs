namespace Infragistics.Reveal.Controls.Layouts
{
	/// <summary>
	/// Represents the method that will handle the PropertyDescriptionButtonClick event of a property editor panel.
	/// </summary>
	/// <param name="sender">The source that raised the event.</param>
	/// <param name="args">The event data object associated with the event.</param>
	public delegate void PropertyEditorPropertyDescriptionButtonClickEventHandler(object sender, PropertyEditorPropertyDescriptionButtonClickEventArgs args);

	/// <summary>
	/// Represents the method that will handle the PropertyDescriptionChanged event of a property editor panel.
	/// </summary>
	/// <param name="sender">The source that raised the event.</param>
	/// <param name="args">The event data object associated with the event.</param>
	public delegate void PropertyEditorPropertyDescriptionChangedEventHandler(object sender, PropertyEditorPropertyDescriptionChangedEventArgs args);

	/// <summary>
	/// Represents the method that will handle the PropertyDescriptionTargetPropertyUpdating event of a property editor panel.
	/// </summary>
	/// <param name="sender">The source that raised the event.</param>
	/// <param name="args">The event data object associated with the event.</param>
	public delegate void PropertyEditorPropertyDescriptionTargetPropertyUpdatingEventHandler(object sender, PropertyEditorPropertyDescriptionTargetPropertyUpdatingEventArgs args);
}
