/*
 * UI element states a selector can match: enabled, disabled, checked or indeterminate.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Selectors
{
	internal enum UIElementState : byte
	{
		Enabled,
		Disabled,
		Checked,
		Indeterminate
	}
}
