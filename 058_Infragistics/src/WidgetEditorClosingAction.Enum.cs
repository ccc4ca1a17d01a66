/*
 * Three outcomes for closing the widget editor: done, cancel or delete.
 */
namespace Infragistics {
	
	public enum WidgetEditorClosingAction {
		Done,
		Cancel,
		Delete
	}
}
