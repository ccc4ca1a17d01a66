/*
 * Wraps a slider between zoom-out and zoom-in icon buttons that move its value to the next lower
 * or higher entry of a step array. The buttons, and a separator if SupportsSep is set, stay hidden
 * until SetSteps receives a non-empty array; SizeChanged lays them out left to right. User drags
 * reach SliderValueChanged through the slider's valueChanged delegate, and button steps reach it
 * through UpdateSlider, which calls that same delegate. SliderValueChanged forwards the value to
 * the registered callback and re-evaluates which buttons are enabled.
 */
namespace Infragistics
{
	using System;

	public class CPSliderView : CPViewBase
	{
		private CPIconButton _plusButton;
		private CPIconButton _minusButton;
		private CPSlider _slider;
		private CPViewBase _sep;
		/// <summary>
		/// Null means stepping is off. The step scans stop at the first entry that fails their
		/// test, so they find the nearest neighbour only when the entries are ascending.
		/// </summary>
		private double[] _steps;
		private double _sepSize;
		private AnimationTickBlock _valueChangedCallback;
		
		public CPSliderView(string contextId, string sizingGuide, CPIconButtonStyle buttonStyle) : base(contextId)
		{
			_slider = new CPSlider(contextId, false);
			AddSubview(_slider);
			_plusButton = new CPIconButton(contextId, sizingGuide, buttonStyle);
			_plusButton.SupportsRapidClicks = true;
			_plusButton.IsHidden = true;
			_plusButton.SetIcon(UIPathIcons.Icons().GetZoomInIcon());
			_plusButton.AddClickHandler(delegate(double x, double y) {
				this.StepUp();
			});
			AddSubview(_plusButton);
			_minusButton = new CPIconButton(contextId, sizingGuide, buttonStyle);
			_minusButton.SupportsRapidClicks = true;
			_minusButton.IsHidden = true;
			_minusButton.SetIcon(UIPathIcons.Icons().GetZoomOutIcon());
			_minusButton.AddClickHandler(delegate(double x, double y) {
				this.StepDown();
			});
			AddSubview(_minusButton);
			// The range starts at 0..1 until a caller sets its own bounds.
			this.SetMinMax(0, 1);
			// Drags on the slider come through here; the boolean returned is not read by any code
			// in this class.
			_slider.valueChanged = delegate(object o) {
				this.SliderValueChanged();
				return true;
			};
			_sep = new CPViewBase(contextId);
			_sep.IsHidden = true;
			_sep.SetBackgroundColor(CurrentTheme.ForegroundColor.Native);
			AddSubview(_sep);
			// The separator width is taken once, from the theme's border width at construction
			// time.
			_sepSize = CurrentTheme.BorderWidth1;
			UIUtility.SetAccessibilityName(_plusButton, "plusButton");
			UIUtility.SetAccessibilityName(_minusButton, "minusButton");
		}
		public bool SupportsSep {get;set;}
		
		public void AddValueChangedHandler(AnimationTickBlock callback)
		{
			_valueChangedCallback = callback;
		}
		/// <summary>
		/// Unlike UpdateSlider, this does not call the slider's valueChanged delegate itself; it
		/// only relayouts and refreshes the button states.
		/// </summary>
		public void SetSliderValue(double value)
		{
			_slider.value = value;
			_slider.TriggerSizeChanged();
			this.EnsureButonsState();
		}
		private void SliderValueChanged()
		{
			if (_valueChangedCallback != null)
			{
				_valueChangedCallback(_slider.value);
			}
			this.EnsureButonsState();
		}
		/// <summary>
		/// The minus button is disabled at or below the lower of the first step and the slider
		/// minimum, and the plus button at or above the higher of the last step and the maximum.
		/// Example: steps {0.5, 1, 2} with range 0..4 disable minus only at 0 and plus only at 4,
		/// because stepping past the outer entries falls back to the slider bounds.
		/// </summary>
		private void EnsureButonsState()
		{
			if (_steps != null)
			{
				double value = _slider.value;
				double min = _steps[0];
				double max = _steps[_steps.Length - 1];
				if (value <= System.Math.Min(min, _slider.minValue))
				{
					_minusButton.Disable();
				}
				else
				{
					_minusButton.Enable();
				}
				if (value >= System.Math.Max(max, _slider.maxValue))
				{
					_plusButton.Disable();
				}
				else
				{
					_plusButton.Enable();
				}
			}
		}
		/// <summary>
		/// Walks the steps upward and keeps the last one below the current value. Example: steps
		/// {1, 2, 4} and value 3 give 2; value 0.5 fails at i == 0 and gives minValue; value 10
		/// gives 4.
		/// </summary>
		private void StepDown()
		{
			if (_steps != null)
			{
				double value = _slider.value;
				double result = value;
				for (int i = 0; i < _steps.Length; i++)
				{
					double step = _steps[i];
					if (step < value)
					{
						result = step;
					}
					else if (i == 0)
					{
						result = _slider.minValue;
						break;
					}
					else
					{
						break;
					}
				}
				// UpdateSlider fires valueChanged, so the callback and the button states follow a
				// button step just as they follow a drag.
				_slider.value = result;
				UpdateSlider();
			}
		}
		/// <summary>
		/// Mirror of StepDown, walking downward from the last step. Example: steps {1, 2, 4} and
		/// value 3 give 4; value 5 fails at the last index and gives maxValue.
		/// </summary>
		private void StepUp()
		{
			if (_steps != null)
			{
				double value = _slider.value;
				double result = value;
				int count = _steps.Length - 1;
				for (int i = count; i >= 0; i--)
				{
					double step = _steps[i];
					if (step > value)
					{
						result = step;
					}
					else if (i == count)
					{
						result = _slider.maxValue;
						break;
					}
					else
					{
						break;
					}
				}
				_slider.value = result;
				UpdateSlider();
			}
		}
		public void SetSteps(double[] steps)
		{
			_steps = steps;
			// An empty array is treated as null, so later reads of _steps[0] and _steps[Length -
			// 1] always have an element.
			if (_steps != null && _steps.Length == 0)
			{
				_steps = null;
			}
			if (_steps != null)
			{
				_minusButton.IsHidden = false;
				_plusButton.IsHidden = false;
				// SupportsSep is read only here for visibility, so changing it takes effect on the
				// next SetSteps call.
				_sep.IsHidden = !SupportsSep;
				this.EnsureButonsState();
			}
			else
			{
				_minusButton.IsHidden = true;
				_plusButton.IsHidden = true;
				_sep.IsHidden = true;
			}
		}
		private void UpdateSlider()
		{
			_slider.TriggerSizeChanged();
			if (_slider.valueChanged != null)
			{
				_slider.valueChanged(_slider.value);
			}
		}
		
		public void SetMinMax(double min, double max)
		{
			_slider.minValue = min;
			_slider.maxValue = max;
		}
		/// <summary>
		/// The buttons are squares whose side is the minus button's calculated height, centred
		/// vertically; the slider gets the remaining width, clamped at 0. Example: w = 300, button
		/// 40, separator 1 place minus at 0, the slider at 40 (width 219), plus at 259 and the
		/// separator at 299.
		/// </summary>
		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);
			double buttonSize = 0;
			double sepSize = 0;
			if (_steps != null)
			{
				if (this.SupportsSep)
				{
					sepSize = _sepSize;
				}
				_minusButton.CalculateSizeToFit();
				buttonSize = _minusButton.GetCalculatedHeight();
			}
			double sliderWidth = System.Math.Max(w - buttonSize * 2 - sepSize, 0);
			double x = 0;
			if (_steps != null)
			{
				this.MeasureView(_minusButton, x, h / 2 - buttonSize / 2, buttonSize, buttonSize, 1);
				x += buttonSize;
			}
			this.MeasureView(_slider, x, 0, sliderWidth, h, 1);
			if (_steps != null)
			{
				x += sliderWidth;
				this.MeasureView(_plusButton, x, h / 2 - buttonSize / 2, buttonSize, buttonSize, 1);
				x += buttonSize;
				if (this.SupportsSep)
				{
					this.MeasureView(_sep, x, 0, sepSize, h, 1);
				}
			}
		}
		public void ApplyInteractionColorSet(CPThemeColorSet colorSet)
		{
			_plusButton.ApplyInteractionColorSet(colorSet);
			_minusButton.ApplyInteractionColorSet(colorSet);
			_slider.SetTrackBarNotSetColor(colorSet.Foreground);
			_sep.SetBackgroundColor(colorSet.SepColor.Native);
		}
		public override double GetCalculatedWidth()
		{
			_minusButton.CalculateSizeToFit();
			// 150 density-scaled units are reserved for the slider track.
			var thirdWidth = NativeUIUtility.Utility().Densify(150);
			if (_steps == null)
			{
				return thirdWidth;
			}
			double sepSize = 0;
			if (this.SupportsSep)
			{
				sepSize = _sepSize;
			}
			return _minusButton.GetCalculatedWidth() * 2 + thirdWidth + sepSize;
		}
		public override double GetCalculatedHeight()
		{
			// The height follows the button even when the buttons are hidden.
			return _minusButton.GetCalculatedHeight();
		}
	}
}
