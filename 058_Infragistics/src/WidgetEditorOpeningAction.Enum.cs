/*
 * Five responses to opening the widget editor, three of them error displays.
 */
namespace Infragistics {
	
	public enum WidgetEditorOpeningAction {
		Edit,
		Cancel,
		ShowErrorMessage,
		ShowErrorAlert,
		ShowErrorInWidget
	}
}
