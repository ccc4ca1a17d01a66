/*
 * Shows a text value in a clipped view and animates the change when the new text contains the old
 * one, or the old contains the new. Two visible labels split the text: the left one holds the
 * shared part and the right one fades the added or removed part in or out. A hidden third label
 * measures text widths, and it also supplies this view's reported size. SetText takes the animated
 * path only for a substring change. Otherwise, and outside an animation, SizeChanged lays out the
 * left label from its wrapped size.
 */
using System;
using System.Windows;
using System.Windows.Media;

namespace Infragistics
{
	public	class AnimatedLabel : CPView
	{
		/// <summary>
		/// Shows the shared text during an animation and the full text at other times; it is the
		/// only label that wraps.
		/// </summary>
		CPLabel _leftLabel;
		/// <summary>
		/// Holds only the added or removed part of the text, and is hidden or transparent when no
		/// animation is running.
		/// </summary>
		CPLabel _rightLabel;
		/// <summary>
		/// Kept hidden except while it measures; CalculateSizeToFit and the GetCalculated overrides
		/// read its size.
		/// </summary>
		CPLabel _measureLabel;
		string _text;
		TextAlignment _alignment;
		/// <summary>
		/// Set inside the animation block and cleared on completion, so SizeChanged does not move
		/// labels in the middle of an animation.
		/// </summary>
		bool _isAnimating;

		public AnimatedLabel(string contextId) : base(contextId)
		{
			(this as UIElement).ClipToBounds = true;
			_alignment = TextAlignment.Center;

			_leftLabel = new CPLabel(ContextId);
			_rightLabel = new CPLabel(ContextId);
			_measureLabel = new CPLabel(ContextId);

			_measureLabel.IsHidden = true;
			AddSubview(_measureLabel);
			AddSubview(_rightLabel);
			AddSubview(_leftLabel);
		}

		public void SetTextBackgroundColor(Color color)
		{
			// Only the left label gets the background, so the fading right label stays transparent
			// behind its text.
			_leftLabel.SetBackgroundColor(color);
		}
		public void SetTextColor(Color textColor)
		{
			_leftLabel.SetTextColor(textColor);
			_rightLabel.SetTextColor(textColor);
			_measureLabel.SetTextColor(textColor);
		}

		public void SetTextAlignment(TextAlignment alignment)
		{
			// Stored only: the left label takes it on the next non-animated SetText, and GetLabelX
			// reads it for every position.
			_alignment = alignment;
		}

		public void SetFont(float fontSize, FontFamily font)
		{
			_leftLabel.SetFont(fontSize, font);
			_rightLabel.SetFont(fontSize, font);
			_measureLabel.SetFont(fontSize, font);
		}

		void Layout()
		{
			// Skips layout until the view has a nonzero size.
			if (CurrentHeight != 0 && CurrentWidth != 0) {
				SizeChanged(CurrentWidth, CurrentHeight);
			}
		}

		// if text only changes by adding a suffix we animate the change btween labels
		// in case number of decimals changes we forget animation and just update text
		public void SetText(string newText)
		{
			// Example: "12" to "12.5" is a substring change, so it animates with ".5" on the right
			// label. "$995" to "$1K" is not, so the text is replaced directly. A first call with a
			// null old text, equal text or a null new text also takes the direct path.
			string oldText = _text;
			if ((oldText != null && !oldText.Equals(newText)) && newText != null)
			{
				// deal with suffix case, since a change in decimal rounding might use a new number string, in which case animation is undesired
				// sbly .net string extensions to solve referece null bug
				if (NativeStringUtility.Contains(newText, oldText) || NativeStringUtility.Contains(oldText, newText)) {

					_leftLabel.IsHidden = false;
					_rightLabel.IsHidden = false;
					_measureLabel.IsHidden = false;

					_leftLabel.SetTextWrapping(false);

					// Adding text puts the old text on the left label and fades the extra part in.
					// Removing text puts the new text on the left label and fades the removed part
					// out.
					bool isAddingText = oldText.Length < newText.Length;

					_leftLabel.SetText("");
					_leftLabel.CalculateSizeToFit();

					// split in two strings, one old to use in 'left' (and animate slightly to the left) the another new to use in 'right' and animate 'from' a poisition in the left to its final position at right
					_leftLabel.SetText(isAddingText ? _text : newText);

					// measure new total size for text, it might have more of less chars (e.g. rounding from 995 to $1K -> removed 95 )
					_measureLabel.SetText(newText);
					_measureLabel.CalculateSizeToFit();

					double height = _measureLabel.GetCalculatedHeight();
					double leftWidth = _measureLabel.GetCalculatedWidth();
					// leftX and leftWidth are the final position and width of the whole new text
					// under the current alignment.
					double leftX = GetLabelX(CurrentWidth, _measureLabel.GetCalculatedWidth());

					_measureLabel.SetText(oldText);
					_measureLabel.CalculateSizeToFit();
					// The starting x of the right label when text is removed: the old text's x
					// plus the new text's width.
					double oldTextRightX = GetLabelX(CurrentWidth, _measureLabel.GetCalculatedWidth()) + leftWidth;
					_measureLabel.IsHidden = true;

					_leftLabel.CalculateSizeToFit();
					// The right label's final x sits just after the left label's text.
					double rightX = leftX + _leftLabel.GetCalculatedWidth();

					_rightLabel.IsHidden = false;

					// The right label starts transparent when text is added and opaque when text
					// is removed; the animation flips this value.
					double rightOpacity = 0;
					if (isAddingText) {
						if (_text != null && _text.Length > 0)
						{
							// Removing every occurrence of the old text from the new text leaves
							// the added part; the else branch does the reverse for removed text.
							_rightLabel.SetText(NativeStringUtility.Replace(newText, _text, ""));
						}
					}
					else {
						rightOpacity = 1;
						if (newText != null && newText.Length > 0)
						{
							_rightLabel.SetText(NativeStringUtility.Replace(oldText, newText, ""));
						}
					}
					_rightLabel.CalculateSizeToFit();
					double finalRightX = oldTextRightX;
					double initialLeftWidth = leftWidth;
					if (isAddingText) {
						finalRightX = rightX;
						initialLeftWidth = _leftLabel.GetCalculatedWidth();
						if (_alignment == TextAlignment.Left)
						{
							// With left alignment, the added part starts one width further left,
							// so it slides right into place.
							finalRightX -= _rightLabel.GetCalculatedWidth();
						}
					}
					else {
						// When text is removed, the left label starts where the old text was
						// drawn.
						MeasureView(_leftLabel, GetLabelX(CurrentWidth, _measureLabel.GetCalculatedWidth()), (CurrentHeight - height) / 2, Math.Min(CurrentWidth, initialLeftWidth), height);
					}
					MeasureView(_rightLabel, finalRightX, (CurrentHeight - height) / 2, Math.Min(CurrentWidth - _leftLabel.GetCalculatedWidth(), _rightLabel.GetCalculatedWidth()), height, rightOpacity);

					// Stored before the animation, so a SetText call during the animation compares
					// against the newest text.
					_text = newText;
					Animate(CurrentTheme.AnimationDuration, new ExecutionBlock(delegate() {
						_isAnimating = true;
						if (isAddingText) {
							rightOpacity = 1;
						}
						else {
							rightOpacity = 0;
						}
						MeasureView(_leftLabel, leftX, (CurrentHeight - height) / 2, Math.Min(CurrentWidth, initialLeftWidth), height);
						// Both labels move to their final positions, and the right label's opacity
						// moves to its end value.
						MeasureView(_rightLabel, rightX, (CurrentHeight - height) / 2, Math.Min(CurrentWidth - _leftLabel.GetCalculatedWidth() - leftX, _rightLabel.GetCalculatedWidth()), height, rightOpacity);

					}), delegate(bool finished) {
						// On completion the split is dropped. The left label shows the whole new
						// text with wrapping, centred vertically within the current width.
						_rightLabel.IsHidden = true;
						_leftLabel.SetTextWrapping(true);
						_leftLabel.SetText(newText);
						_leftLabel.CalculateSizeToFit(CurrentWidth);
						double newH = Math.Min(CurrentWidth, _leftLabel.GetCalculatedHeight());
						MeasureView(_leftLabel, leftX, (CurrentHeight - newH) / 2, Math.Min(CurrentWidth, _leftLabel.GetCalculatedWidth()), newH);
						_isAnimating = false;
					});
					return;
				}
			}

			_leftLabel.SetTextAlignment(_alignment);
			_leftLabel.SetTextWrapping(true);
			_leftLabel.SetText(newText);
			Layout();
			_text = newText;
		}

		public override void CalculateSizeToFit() {
			// we want actual height to center correctly
			_measureLabel.SetText(_text);
			_measureLabel.IsHidden = false;
			_measureLabel.CalculateSizeToFit();
			_measureLabel.IsHidden = true;
		}

		public override double GetCalculatedHeight()
		{
			return _measureLabel.GetCalculatedHeight();
		}

		public override double GetCalculatedWidth()
		{
			return _measureLabel.GetCalculatedWidth();
		}

		/// <summary>
		/// Left alignment returns 0; any other alignment centres the text, clamped at 0. Example: a
		/// total width of 200 and a label width of 50 give 75; a label width of 250 gives 0.
		/// </summary>
		double GetLabelX(double totalWidth, double labelWidth) {
			if (_alignment == TextAlignment.Left) {
				return 0;
			}
			return Math.Max(0, (totalWidth - labelWidth) / 2);
		}

		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);
			if (!_isAnimating) {
				_leftLabel.CalculateSizeToFit(w);

				double width = _leftLabel.GetCalculatedWidth();
				double height = Math.Min(h, _leftLabel.GetCalculatedHeight());
				MeasureView(_leftLabel, GetLabelX(w, width), (h - height) / 2, Math.Min(width, w), height);

				_rightLabel.CalculateSizeToFit();

				width = _rightLabel.GetCalculatedWidth();
				height = _rightLabel.GetCalculatedHeight();
				// The right label is laid out with opacity 0 so it stays invisible until an
				// animation uses it.
				MeasureView(_rightLabel, GetLabelX(w, width), (h - height) / 2, System.Math.Min(width, w), height, 0);
			}
		}

	}
}
