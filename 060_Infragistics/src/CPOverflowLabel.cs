/*
 * Wraps a CPLabel and adds measurement that keeps both the unconstrained (preferred) size and the
 * size under given limits, so callers can ask whether the text overflows its current bounds. Font,
 * colour, alignment, clipping and wrapping are cached as they are set, so a second, struck-through
 * label can be styled the same way for AnimateStrikethrough. CalcSizes briefly measures this view
 * in its parent while SizeChanged is suppressed, then refits the inner label for the requested
 * limits.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using Core;
namespace Infragistics
{
	public class CPOverflowLabel : CPViewBase
	{
		private CPLabel _label;

		private CPLabel _strikethroughLabel;

		private CPView _strikethroughContainer;

		private Color _textColor;

		private bool _clipping;

		private FontFamily _font;

		private TextAlignment _alignment;

		private float _fontSize;

		private bool _wrap;

		/// <summary>
		/// Decides whether SizeChanged gives the strikethrough container full width or zero width.
		/// </summary>
		private bool _showingStrikethrough;

		/// <summary>
		/// Set only during the parent measurement in CalcSizes, so that pass does not lay out the
		/// inner labels.
		/// </summary>
		private bool _ignoreSizeChanged;

		private double _limitingWidth;

		private double _limitingHeight;

		private double _preferredWidth;

		private double _preferredHeight;

		/// <summary>
		/// Width the label takes under the last limits given, as opposed to _preferredWidth, which
		/// is its unconstrained width.
		/// </summary>
		private double _actualCaclulatedWidth;

		public bool IgnoreCalculatingDefaultSize
		{
			get;
			set;
		}

        public StringBlock TextChanged
        {
            get;
            set;
        }

		public CPOverflowLabel(string contextId) : base(contextId)
		{
			SetupLabel();
		}

		private void SetupLabel()
		{
			_label = new CPLabel(ContextId);
			_label.ClipToBounds = true;
			SetTextClipping(true);
			SetTextWrapping(false);
			SetTextColor(CurrentTheme.ForegroundColor.Native);
			SetTextAlignment(TextAlignment.Left);
			AddSubview(_label);
		}

		public void SetText(string text)
		{
			_label.SetText(text);

            if (TextChanged != null)
            {
                // The callback gets the text as passed, which can be null. The null is replaced by
                // an empty string only for the accessibility name below.
                TextChanged(text);
            }
            
            if(text == null)
            {
            	text = "";
            }
            
            // A name this view generated earlier, which contains the section label prefix, is
            // replaced on each new text. Any other existing name is kept.
            if (AccessibilityName != null && AccessibilityName.Contains("section_label_text"))
            {
            	UIUtility.SetAccessibilityName(this, "section_label_text_" + text);
            }
            else
            {
            	UIUtility.SetAccessibilityNameIfNotSet(this, "section_label_text_" + text);
            }
		}
		
		public void SetStyledText(CPList styledText)
		{
			_label.SetStyledText(styledText);
		}
		
		public virtual void SetTextWrapping(bool wrap)
		{
			_wrap = wrap;
			_label.SetTextWrapping(wrap);
		}
		
		public void SetNumberOfLinesToClipBy(int numberOfLines)
		{
			_label.SetNumberOfLinesToClipBy(numberOfLines);
		}

		public void SetStrikethrough(bool val)
		{
			_label.SetStrikethrough(val);
		}

		public void AnimateStrikethrough(double duration, bool val)
		{
			// The container and its label are created on first use and reused. The container
			// clips, so narrowing it hides the struck text.
			if (_strikethroughLabel == null)
			{
				_strikethroughContainer = new CPView(ContextId);
                _strikethroughContainer.ClipToBounds = true;
				AddSubview(_strikethroughContainer);

				_strikethroughLabel = new CPLabel(ContextId);
				_strikethroughLabel.SetStrikethrough(true);
				_strikethroughLabel.ClipToBounds = true;
				_strikethroughContainer.AddSubview(_strikethroughLabel);
			}

			_strikethroughLabel.SetFont(_fontSize, _font);
			_strikethroughLabel.SetTextClipping(_clipping);
			_strikethroughLabel.SetTextWrapping(_wrap);
			_strikethroughLabel.SetText(GetText());
			_strikethroughLabel.SetTextAlignment(_alignment);
			_strikethroughLabel.SetTextColor(_textColor);
			
			// The main label's own strikethrough is turned off while the overlay animates. The
			// completion block applies the final state.
			SetStrikethrough(false);
			
			_strikethroughContainer.IsHidden = false;
			// Layout runs once with the opposite state to set the start width, then the animated
			// layout moves to the final state. Switching on, the container grows from width 0 to
			// full width, so the line appears to sweep across. Switching off, it shrinks back to
			// 0.
			_showingStrikethrough = !val;
			TriggerSizeChanged();
			_showingStrikethrough = val;

			Animate(duration, 
				delegate()
				{
					TriggerSizeChanged();
				},
				delegate(bool x)
				{
					SetStrikethrough(val);
					
					_strikethroughContainer.IsHidden = true;
				});
		}

		public virtual void SetPreserveWhitespace(bool preserve)
		{
		}

		public void SetTextClipping(bool clip)
		{
			_clipping = clip;
			_label.SetTextClipping(clip);
		}

		public void SetTextAlignment(TextAlignment alignment)
		{
			_alignment = alignment;
			_label.SetTextAlignment(alignment);
		}

		public void SetTextColor(Color color)
		{
			_textColor = color;
			_label.SetTextColor(color);
		}

		public void SetFont(float fontSize, FontFamily font)
		{
			_font = font;
			_fontSize = fontSize;
			_label.SetFont(fontSize, font);
		}

		public string GetText()
		{
			return _label.GetText();
		}
		
		public bool HasText()
		{
			return _label.HasText();
		}

		public double CalculateSize(double limitingWidth)
		{
			// A height limit of -1 means no height limit and selects the last two branches of
			// CalcSizes.
			return CalcSizes(limitingWidth, -1);
		}

		protected double CalcSizes(double limitingWidth, double limitingHeight)
		{
			_limitingHeight = limitingHeight;
			_ignoreSizeChanged = true;
			
			var parent = (CPViewBase)GetParent();
			
			if (parent != null)
			{
				// The 1 by 1 parent measurement runs while _ignoreSizeChanged is set and marks the
				// size dirty, so the inner label is not laid out during this pass.
				parent.MeasureView(this, 0, 0, 1, 1);
				MarkSizeDirty();
			}
			
			_ignoreSizeChanged = false;
			
			_limitingWidth = limitingWidth;
			
			if (_limitingHeight >= 0)
			{
				// With a height limit, the preferred sizes are the unconstrained fit, or the
				// width-limited fit when wrapping. They are left untouched when
				// IgnoreCalculatingDefaultSize is set.
				if (IgnoreCalculatingDefaultSize == false)
				{
					if (_wrap == false)
					{
						_label.CalculateSizeToFit();
					}
					else
					{
						_label.CalculateSizeToFit(_limitingWidth);
					}
					
					_preferredWidth = _label.GetCalculatedWidth();
					_preferredHeight = _label.GetCalculatedHeight();
				}
				
				_label.CalculateSizeToFit(_limitingWidth, _limitingHeight);
				_actualCaclulatedWidth = _label.GetCalculatedWidth();
			}
			else if (IgnoreCalculatingDefaultSize && _wrap == true && _limitingWidth >= 0)
			{
				_label.CalculateSizeToFit(_limitingWidth);
				_actualCaclulatedWidth = _label.GetCalculatedWidth();
				_preferredHeight = _label.GetCalculatedHeight();
			}
			else
			{
				_label.CalculateSizeToFit();

				_preferredWidth = _label.GetCalculatedWidth();
				_actualCaclulatedWidth = _preferredWidth;
				
				// Without wrapping, the label is not refitted, so the actual width stays the
				// unconstrained width even when that exceeds the limit.
				if (_limitingWidth >= 0)
				{
					if (_wrap == true)
					{
						_label.CalculateSizeToFit(_limitingWidth);
					}
					
					_actualCaclulatedWidth = _label.GetCalculatedWidth();
					_preferredHeight = _label.GetCalculatedHeight();
				}
			}
			
			// Returns the height from whichever fit ran last.
			return _label.GetCalculatedHeight();
		}

		public override void CalculateSizeToFit()
		{
			base.CalculateSizeToFit();
			_label.CalculateSizeToFit();
			_preferredWidth = _label.GetCalculatedWidth();
			_preferredHeight = _label.GetCalculatedHeight();
		}
		
		public double ActualCaclulatedWidth
		{
			get
			{
				return _actualCaclulatedWidth;
			}
		}

		/// <summary>
		/// Both getters return the cached preferred size, not the label's latest calculated size.
		/// </summary>
		public override double GetCalculatedWidth()
		{
			return _preferredWidth;
		}

		public override double GetCalculatedHeight()
		{
			return _preferredHeight;
		}
		
		public double CalculateSize(double limitingWidth, double limitingHeight)
		{
			// With wrapping off, an unconstrained height of 20 under a limit of 14 returns 14.
			return Math.Min(CalcSizes(limitingWidth, limitingHeight), limitingHeight);
		}

		public bool IsOverflow()
		{
			// A single-line label overflows by width, and a wrapping label overflows by height,
			// each checked against the view's current size.
			if (_wrap == false)
			{
				return _preferredWidth > CurrentWidth;
			}
			else
			{
				return _preferredHeight > CurrentHeight;
			}
		}

		public void LayoutLabel()
		{
			TriggerSizeChanged();
		}

		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);
			
			if (_ignoreSizeChanged) return;

			MeasureView(_label, 0, 0, w, h, 1);

			if (_strikethroughLabel != null)
			{
				if (_showingStrikethrough)
				{
					MeasureView(_strikethroughContainer, 0, 0, w, h, 1);
				}
				else
				{
					MeasureView(_strikethroughContainer, 0, 0, 0, h, 1);
				}

				MeasureView(_strikethroughLabel, 0, 0, w, h, 1);
			}
		}

		public void SetLabelAccessibilityName(string accessibilityName)
		{
			UIUtility.SetAccessibilityName(_label, accessibilityName);
		}
	}
}
