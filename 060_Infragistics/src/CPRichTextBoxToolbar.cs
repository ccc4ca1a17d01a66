/*
 * Draws a row of four formatting buttons for a rich text view and keeps them in step with it.
 * Clicking a button calls the view's ToggleTextFormattingInSelection with one flag set. Whenever
 * the selection or the formatting changes, the view calls back and each button's selected state is
 * reset from what the current selection contains. Height, minimum width and layout are all derived
 * from the bold button's sizing guide. That holds because every button is built with the same
 * medium guide style.
 */
using Infragistics;
namespace Infragistics
{
	/// <summary>
	/// Toolbars derived from this report a height for a given width and a minimum width of their
	/// own.
	/// </summary>
	public abstract class CPRichTextToolbarBase : CPView
	{
		public abstract double CalculateHeight(double w);
		public abstract double CalculateMinimumWidth();
		public CPRichTextToolbarBase(string contextId) : base(contextId)
		{
		}
	}
	public class CPRichTextBoxToolBar : CPRichTextToolbarBase
	{
		CPIconButton _boldFormatButton;
		CPIconButton _italicFormatButton;
		CPIconButton _underlineFormatButton;
		CPIconButton _strikethroughFormatButton;
		PathIcon _boldButtonIcon;
		PathIcon _italicButtonIcon;
		PathIcon _underlineButtonIcon;
		PathIcon _strikethroughButtonIcon;
		CPIconButtonStyle _buttonStyle;
		string _boldButtonTooltip;
		string _italicButtonTooltip;
		string _underlineButtonTooltip;
		string _strikethroughButtonTooltip;
		[Weak]
		CPRichTextView _richTextView;
		public CPRichTextBoxToolBar(string contextId, CPRichTextView richTextView, PathIcon boldButtonIcon, PathIcon italicButtonIcon, PathIcon underlineButtonIcon, PathIcon strikethroughButtonIcon, CPIconButtonStyle buttonStyle, string boldButtonToolTip, string italicButtonToolTip, string underlineButtonToolTip, string strikethroughButtonToolTip) : base(contextId)
		{
			_boldButtonIcon = boldButtonIcon;
			_italicButtonIcon = italicButtonIcon;
			_underlineButtonIcon = underlineButtonIcon;
			_strikethroughButtonIcon = strikethroughButtonIcon;
			_buttonStyle = buttonStyle;
			_boldButtonTooltip = boldButtonToolTip;
			_italicButtonTooltip = italicButtonToolTip;
			_underlineButtonTooltip = underlineButtonToolTip;
			_strikethroughButtonTooltip = strikethroughButtonToolTip;
			// Buttons are created before the callbacks are registered, so
			// EvaluateButtonsSelectedState never runs against null buttons. The click lambdas read
			// _richTextView only when clicked, so assigning it afterwards still works.
			CreateToolbarButtons();
			_richTextView = richTextView;
			_richTextView.RegisterSelectionChanged(r => { EvaluateButtonsSelectedState(); });
			_richTextView.RegisterRichTextFormattingChanged(() => { EvaluateButtonsSelectedState(); });
		}
		public override double CalculateHeight(double w)
		{
			// The width is ignored, and the height is one button plus an indent above and below.
			// For example, a 32 button with an 8 indent gives 48.
			return _boldFormatButton.SizingGuide.Size + CurrentTheme.IndentSpacing * 2;
		}
		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);
			var buttonSize = _boldFormatButton.SizingGuide.Size;
			var margin = CurrentTheme.IndentSpacing;
			// Buttons are centered vertically and laid left to right starting one indent in, with
			// no gap between them. With h 48, size 32 and indent 8 they sit at y 8 and at x 8, 40,
			// 72 and 104.
			var savedY = (h - buttonSize) / 2.0;
			MeasureView(_boldFormatButton, margin, savedY, buttonSize, buttonSize);
			margin += buttonSize;
			MeasureView(_italicFormatButton, margin, savedY, buttonSize, buttonSize);
			margin += buttonSize;
			MeasureView(_underlineFormatButton, margin, savedY, buttonSize, buttonSize);
			margin += buttonSize;
			MeasureView(_strikethroughFormatButton, margin, savedY, buttonSize, buttonSize);
			margin += buttonSize;
		}
		void EvaluateButtonsSelectedState()
		{
			// Each button mirrors whether the current selection contains that formatting, as
			// reported by the view.
			_boldFormatButton.SelectedState = _richTextView.GetDoesSelectionContainBoldFormatting();
			_italicFormatButton.SelectedState = _richTextView.GetDoesSelectionContainItalicFormatting();
			_underlineFormatButton.SelectedState = _richTextView.GetDoesSelectionContainUnderlineFormatting();
			_strikethroughFormatButton.SelectedState = _richTextView.GetDoesSelectionContainStrikethroughFormatting();
		}
		CPIconButton CreateButton(PathIcon icon, CPIconButtonStyle style, string tooltip, PointExecutionBlock action)
		{
			// Every button gets the same medium guide style, which lets the toolbar size all four
			// from the bold one. It is added as a subview here, so callers only keep the returned
			// reference.
			var button = new CPIconButton(ContextId, CPTheme.ButtonGuideStyleMedium, style);
			button.SetIcon(icon);
			button.AddClickHandler(action);
			button.ShouldSteaFocusFromTextEditors = false;
			button.SetTooltip(tooltip);
			AddSubview(button);
			return button;
		}
		void CreateToolbarButtons()
		{
			_boldFormatButton = CreateButton(_boldButtonIcon, _buttonStyle, _boldButtonTooltip, (x, y) =>
			{
				_richTextView.ToggleTextFormattingInSelection(true, false, false, false);
			});
			_italicFormatButton = CreateButton(_italicButtonIcon, _buttonStyle, _italicButtonTooltip, (x, y) =>
			{
				_richTextView.ToggleTextFormattingInSelection(false, true, false, false);
			});
			_underlineFormatButton = CreateButton(_underlineButtonIcon, _buttonStyle, _underlineButtonTooltip, (x, y) =>
			{
				_richTextView.ToggleTextFormattingInSelection(false, false, true, false);
			});
			_strikethroughFormatButton = CreateButton(_strikethroughButtonIcon, _buttonStyle, _strikethroughButtonTooltip, (x, y) =>
			{
				_richTextView.ToggleTextFormattingInSelection(false, false, false, true);
			});
		}
		/// <summary>
		/// Sizes the button to fit before reading its size, so the minimum width reflects the
		/// current button guide. The result allows for all four buttons side by side.
		/// </summary>
		public override double CalculateMinimumWidth()
		{
			_boldFormatButton.CalculateSizeToFit();
			// For example, a 32 button and an 8 indent give 32 × 4 + 8 × 2 = 144.
			return _boldFormatButton.SizingGuide.Size * 4 + CurrentTheme.IndentSpacing * 2;
		}
	}
}
