/*
 * A TextBlock label that takes its font size and color from the theme for its context and holds
 * either plain text or a list of styled runs. The parameterless CalculateSizeToFit caches its
 * result. It remeasures only when the font, size, plain text or wrapping changed, and it measures
 * a shared static TextBlock rather than the label itself. The overloads with limits measure the
 * label directly and clear the cached text, so the next parameterless call measures again.
 * GetCalculatedWidth and GetCalculatedHeight return whatever measurement ran last.
 */
using System;
using System.Windows;
using System.Windows.Media;
using System.Windows.Controls;
using System.Windows.Documents;
using Core.NetStandard;

namespace Infragistics
{
    public class CPLabel : TextBlock
    {
		/// <summary>
		/// Static, so one measuring TextBlock is shared by every CPLabel. It is created on the
		/// first parameterless measure.
		/// </summary>
		public static TextBlock _measureLabel;
        private double _lastMeasuredWidth;
        private double _lastMeasuredHeight;
        private float _lastMeasuredFontSize;
        private FontFamily _lastMeasuredFont;
        private string _lastMeasuredText;
        private TextWrapping _lastTextWrapping;
		private string _contextId;
		public CPLabel(string contextId)
		{
			_contextId = contextId;
            // Mouse hit testing ignores the label, so clicks reach whatever lies beneath it.
            IsHitTestVisible = false;
	        FontSize = (double)CurrentTheme.FontSizeBody;
			SetTextColor(CurrentTheme.ForegroundColor.Native);
		}
		public string ContextId { get { return _contextId; } }
		public CPTheme CurrentTheme { get { return ThemeManager.Theme(_contextId); } }

		/// <summary>
		/// Plain text clears the styled state, so GetText and measuring go back to using Text.
		/// </summary>
		public void SetText(string text)
		{
			Text = text;
			_hasStyledText = false;
			_tbs = null;
		}
		public string GetText()
		{
			// With styled text, returns the run texts joined together, as built in
			// SetStyledTextToTextBlock.
			if (_hasStyledText)
			{
				return _currentStyledText;
			}
			return Text;
		}
		public bool HasText()
		{
			return !CPStringUtility.IsNullOrEmpty(Text) || _hasStyledText;
		}
		private CPList _tbs;
		private bool _hasStyledText;
		private string _currentStyledText;
		/// <summary>
		/// A null or empty list clears the inlines and the styled flag but does not restore any
		/// earlier Text.
		/// </summary>
		public void SetStyledText(CPList text)
		{
			_tbs = null;
			Inlines.Clear ();
			if (text != null && text.Count > 0)
			{
				_tbs = text;
				_hasStyledText = true;
				SetStyledTextToTextBlock (this, text);
			} else {
				_hasStyledText = false;
			}
		}
		/// <summary>
		/// Every item must be a CPLabelTextStyle, or the cast throws. Styled items become Runs with
		/// an optional font and colors, where a color value of 0 leaves that color unset. Unstyled
		/// items are added as plain strings. _currentStyledText is rebuilt on every call, including
		/// calls for the measuring block.
		/// </summary>
		private void SetStyledTextToTextBlock(TextBlock tb, CPList text) {
			_currentStyledText = "";
			for (int i = 0; i < text.Count; i++) {
				CPLabelTextStyle style = (CPLabelTextStyle)text [i];
				_currentStyledText += style.Text;
				if (style.HasStyle) {
					Run r = new Run (style.Text);
					if (style.Font != null) {
						r.FontFamily = style.Font;
					}
					if (style.Foreground != 0) {
						r.Foreground = new SolidColorBrush (ColorUtility.ConvertToNative (style.Foreground));
					}
					if (style.Background != 0) {
						r.Background = new SolidColorBrush (ColorUtility.ConvertToNative (style.Background));
					}
					tb.Inlines.Add (r);
				} else {
					tb.Inlines.Add (style.Text);
				}
			}
		}
		private bool _isActuallyHidden = false;

		public virtual string AccessibilityName { get { return base.Name; } set { base.Name = value; } }

		public void SetFont(float fontSize, FontFamily font) {
            FontSize           = fontSize;
            FontFamily         = font;
		}

		public void SetTextColor(Color textColor) {
			Foreground = new SolidColorBrush(textColor);
		}

		public Color GetTextColor() {
			// Relies on Foreground being a SolidColorBrush, as SetTextColor and the constructor
			// set it.
			return (Foreground as SolidColorBrush).Color;
		}

		public void SetBackgroundColor(Color background) {
			base.Background = new SolidColorBrush(background);
		}

		public void SetTextAlignment(TextAlignment alignment)
		{
			TextAlignment = alignment;
		}

		public void SetTextWrapping(bool wrap) {
			if (wrap) {
				TextWrapping = TextWrapping.Wrap;
			} else {
				TextWrapping = TextWrapping.NoWrap;
			}
		}

		public void SetTextClipping(bool clip) {
			if (clip) {
				TextTrimming = System.Windows.TextTrimming.CharacterEllipsis;
			} else {
				TextTrimming = TextTrimming.None;
			}
		}

		public void SetStrikethrough(bool val) {
			if (val) {
				TextDecorations = System.Windows.TextDecorations.Strikethrough;
			} else {
				TextDecorations = null;
			}
		}

        /// <summary>
        /// Clearing Width and Height to NaN lets the desired size follow the content. Width is
        /// limited and height is unbounded. The null text forces the next parameterless call to
        /// remeasure.
        /// </summary>
        public void CalculateSizeToFit(double limitWidth)
        {
			Width = Height = double.NaN;
			Measure(new Size(limitWidth, double.PositiveInfinity));
			_lastMeasuredWidth = DesiredSize.Width;
			_lastMeasuredHeight = DesiredSize.Height;
			_lastMeasuredText = null;
		}

        public void CalculateSizeToFit(double limitWidth, double limitHeight)
		{
            Width = Height = double.NaN;
			Measure (new Size (limitWidth, limitHeight));
			_lastMeasuredWidth = DesiredSize.Width;
			_lastMeasuredHeight = DesiredSize.Height;
			_lastMeasuredText = null;
		}

		public void CalculateSizeToFit()
        {
            // Remeasures when nothing has been measured yet (width 0), when the font family, font
            // size or wrapping changed, or when plain text differs from the last measured text.
            // For styled text the text comparison is skipped, so a new run list alone does not
            // trigger a remeasure.
            if (_lastMeasuredWidth == 0 || _lastMeasuredFont != FontFamily || _lastMeasuredFontSize != FontSize
                || ((_hasStyledText == false) && (_lastMeasuredText == null || _lastMeasuredText.Equals(Text) == false)) || _lastTextWrapping != TextWrapping)
            {
				if (_measureLabel == null) {
					_measureLabel = new TextBlock();
				}
                {
                    // Empty plain text yields 0x0 without updating the cache fields. Width
                    // therefore stays 0, and the next call checks again.
                    if (Text.Length == 0 && !_hasStyledText)
                    {
                        _lastMeasuredWidth = 0;
                        _lastMeasuredHeight = 0;
                        return;
                    }
                    _measureLabel.FontFamily = base.FontFamily;
					if (_hasStyledText) {
						_measureLabel.Inlines.Clear ();
						SetStyledTextToTextBlock(_measureLabel, _tbs);
					} else {
						_measureLabel.Text = this.Text;
					}
                    _measureLabel.TextWrapping = TextWrapping;
                    _measureLabel.TextAlignment = TextAlignment;
                    _measureLabel.FontSize = FontSize;
                    _measureLabel.Width = _measureLabel.Height = double.NaN;
                    // Measured in unlimited space, so lines break only at explicit newlines. Sizes
                    // are rounded up, for example 41.3 x 15.96 becomes 42 x 16.
                    _measureLabel.Measure(new Size(double.PositiveInfinity, double.PositiveInfinity));
                    _lastMeasuredWidth = Math.Ceiling(_measureLabel.DesiredSize.Width);
                    _lastMeasuredHeight = Math.Ceiling(_measureLabel.DesiredSize.Height);
                    _lastMeasuredFont = base.FontFamily;
                    _lastMeasuredFontSize = (float)FontSize;
                    _lastMeasuredText = this.Text;
                    _lastTextWrapping = TextWrapping;
                }
            }
        }

		/// <summary>
		/// Returns 0 before any measurement. Otherwise it returns the width from whichever
		/// CalculateSizeToFit overload ran last.
		/// </summary>
		public double GetCalculatedWidth() {
			return _lastMeasuredWidth;
		}

		public double GetCalculatedHeight() {
			return _lastMeasuredHeight;
		}

		public bool IsHidden {
			get {
				return _isActuallyHidden;
			}
			set {
				_isActuallyHidden = value;
				// Collapsed, so a hidden label also gives up its layout space.
				Visibility = value ? Visibility.Collapsed : Visibility.Visible;
			}
		}

        public void SetNumberOfLinesToClipBy(int val)
        {
        }
	}
}
