/*
 * Wraps a native radial gauge in a panel view and keeps its own copies of the minimum and maximum,
 * so the pair stays ordered and set values are clamped. A user-set interval is kept between one
 * twelfth of the range and the whole range. The constructor enables optical scaling, applies fixed
 * geometry and colours in SetupNativeElement, then adds the gauge as a subview. Label text comes
 * back through a callback that formats each number with the current spec and records the widest
 * label measured so far. SetValue also redraws a filled range from the minimum to the value shown.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Media;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
	public class RVRadialGauge : CPViewBase, IRVDataVisualizationVisualElement, IRVDataVisualizationNativeElement
	{
		private RVRadialGaugeNative _gauge;
        public DashboardTheme Theme { get { return this._theme; } set { this._theme = value; this.ApplyStyling(); } }
        private FormattingSpec _formatting;
		private bool _hideScaleLabels;

		/// <summary>
		/// The widest label width measured since the last SetFormattingSpec; it only grows, because
		/// each new width is compared with it.
		/// </summary>
		private double _longestLabelWidth = 0;
		/// <summary>
		/// The minimum and maximum are copies of the gauge bounds, used to keep the minimum below
		/// the maximum and to clamp SetValue; both start at 0.
		/// </summary>
		private double _minimumValue;

		private double _maximumValue;
		private DashboardTheme _theme;
		/// <summary>
		/// NaN means no user interval, so ValidateInterval uses an eighth of the range instead.
		/// </summary>
		private Double _userIntervalValue = Double.NaN;

		public RVRadialGauge(string contextId) : base(contextId)
		{
			this._gauge = new RVRadialGaugeNative(this.ContextId);

			this._gauge.SetOpticalScalingEnabled(true);

			SetupNativeElement(this._gauge);

			this.AddSubview(this._gauge);
		}


		public void AddElementToView(BaseVisualization visualization)
		{
			((NativePanel)visualization).AddSubview(this);
		}


		public void RemoveElementFromView(BaseVisualization visualization)
		{
			((NativePanel)visualization).RemoveSubview(this);
		}


		public Object GetNativeElement()
		{
			return this._gauge;
		}

		// Initial native element setup
		public void SetupNativeElement(Object nativeElement)
		{
			CPTheme theme = this.CurrentTheme;

			this._gauge.SetOpticalScalingEnabled(true);
			this._gauge.SetFont(theme.RegularFont, theme.RegularFontName, theme.FontSizeBody);

			// Tick thickness scales with screen density; at density 2, ticks are 3 units thick.
			Double tickThickness = 1.5 * NativeUtility.Utility().GetScreenDensity();
			this._gauge.TickStrokeThickness = tickThickness;
			this._gauge.MinorTickStrokeThickness = tickThickness;
			this._gauge.LabelExtent = 0.825;
			this._gauge.ScaleStartAngle = 135;
			this._gauge.ScaleEndAngle = 45;
			// The scale band spans extents 0.5 to 0.65. Major ticks fill its outer part from 0.55,
			// and minor ticks start only at 0.6125, so they are shorter. Labels at 0.825 sit
			// beyond the band.
			this._gauge.ScaleStartExtent = 0.5;
			this._gauge.ScaleEndExtent = 0.65;
			this._gauge.TickEndExtent = 0.65;
			this._gauge.TickStartExtent = 0.55;
			this._gauge.MinorTickEndExtent = 0.65;
			this._gauge.MinorTickStartExtent = 0.6125;
			this._gauge.SetShape();

			this._gauge.SetNeedleBrush(NativeColorUtility.ConvertHexStringToColorInt("#000000"));
			this._gauge.SetTickBrush(NativeColorUtility.ConvertHexStringToColorInt("#000000"));
			this._gauge.SetMinorTickBrush(NativeColorUtility.ConvertHexStringToColorInt("#262626"));

			this._gauge.NeedleStartExtent = 0.05;
            this._gauge.NeedleEndExtent = 0.525;
            this._gauge.ScaleOversweep = 0;


           // The native gauge calls this for each scale label; GetFormattedNumber expects a list
           // holding a string and a boxed double.
           this._gauge.FormatLabel = new StringForObjectBlock((Object argObject) =>
			{
				return this.GetFormattedNumber(argObject);
			});
		}

		// Currently using this to respond to widget themes only (not app themes)
		public void ApplyStyling()
		{
			this._gauge.SetStyling(this.Theme);
		}


		private String GetFormattedNumber(Object argObject)
		{
			List<Object> list = (List<Object>)argObject;
			String text = (String)list[0];
			double num = (double)list[1];
			// Any spec that is not a NumberFormattingSpec, null included, keeps the gauge's own
			// text; in both branches the returned text is measured to update _longestLabelWidth.
			if (!(this._formatting is NumberFormattingSpec))
			{
				this._longestLabelWidth = this.GetLongestLabelWidth(text);
				return text;
			}
			text = BaseVisualization.GetFormattedNumberValueWithPrecision(num, (NumberFormattingSpec)this._formatting,
			true);
			this._longestLabelWidth = this.GetLongestLabelWidth(text);
			return text;
		}

		private double GetLongestLabelWidth(String textValue)
		{
			// Measures the text in the theme's regular font at body size and returns the larger of
			// that width and the stored maximum, so the stored width never shrinks here.
			return Math.Max((double)NativeUtility.Utility().MeasureText(textValue, this.CurrentTheme.RegularFontName,
				(float)this.CurrentTheme.FontSizeBody).Width, this._longestLabelWidth);
		}


		public void SetFont(FontFamily font, String fontName, double fontSize)
		{
			this._gauge.SetFont(font, fontName, fontSize);
		}


		public void SetTitleFont(FontFamily font, String fontName, double fontSize)
		{
			this._gauge.SetTitleFont(font, fontName, fontSize);
		}


		public void SetSubtitleFont(FontFamily font, String fontName, double fontSize)
		{
			this._gauge.SetSubtitleFont(font, fontName, fontSize);
		}


		public void SetFormattingSpec(FormattingSpec formatting)
		{
			// The measured label width is reset because labels will be reformatted with the new
			// spec.
			this._longestLabelWidth = 0;
			this._formatting = formatting;
			if (this._formatting is NumberFormattingSpec)
			{
				NumberFormattingSpec numberFormattingSpec = (NumberFormattingSpec)this._formatting;
				if (numberFormattingSpec.FormatType == DashboardNumberFormattingType.Percentage)
				{
					// Percentage formats get zero decimal digits. This changes the spec object
					// passed in, so the caller's object changes too.
					numberFormattingSpec.DecimalDigits = 0;
				}
			}
		}


		public void SetHideScaleLabels(Boolean hidden)
		{
			this._hideScaleLabels = hidden;
		}


		public void SetMaximumValue(double value)
		{
			this._maximumValue = value;
			// If the new maximum is below the stored minimum, the minimum moves to one below it;
			// for example, min 10 with a new max of 5 gives min 4. The nested SetMinimumValue then
			// sees 4 < 5 and does not call back, so the recursion stops after one step.
			if (this._maximumValue < this._minimumValue)
			{
				this._minimumValue = this._maximumValue - 1;
				SetMinimumValue(this._minimumValue);
			}
			this._gauge.MaximumValue = value;

			ValidateInterval();
		}


		public void SetMinimumValue(double value)
		{
			this._minimumValue = value;
			// This mirrors SetMaximumValue: a new min of 10 with a stored max of 5 raises the
			// maximum to 11, and the nested call stops because 11 is not below 10.
			if (this._minimumValue > this._maximumValue)
			{
				this._maximumValue = this._minimumValue + 1;
				SetMaximumValue(this._maximumValue);
			}
			this._gauge.MinimumValue = value;


			ValidateInterval();
		}


		private void ValidateInterval()
		{
			if (Double.IsNaN(this._userIntervalValue))
			{
				// With no user interval, the range read from the native gauge is split into eight
				// steps; min 0 and max 100 give an interval of 12.5.
				Double interval = (this._gauge.MaximumValue - this._gauge.MinimumValue) / 8;
				this._gauge.Interval = interval;
            this._gauge.LabelInterval = interval;
            return;
			}

			// A user interval is reapplied unchanged after the bounds change; it is not clamped
			// again to the new range.
			this._gauge.Interval = this._userIntervalValue;
			this._gauge.LabelInterval = this._userIntervalValue;
		}


		public void SetInterval(double value)
		{
         // The range is read from the native gauge, so set the bounds first. With a range of 120,
         // a value of 0 or anything above 120 becomes 120, and anything below 10 becomes 10, so 4
         // becomes 10.
         Double range = this._gauge.MaximumValue - this._gauge.MinimumValue;

			if (range < value || value == 0)
			{
				value = range;
			}

			if (value < range / 12.0)
			{
				value = range / 12.0;
			}

			this._userIntervalValue = value;

         ValidateInterval();
		}


		public void SetRadiusMultiplier(Double multiplier)
		{
			// We don't need to set the radius multiplier in .NET, so don't do anything
		}


		public void SetRangeBrush(Int32 color)
		{
         this._gauge.SetRangeBrush(color);
      }


		public void SetScaleColor(Int32 color)
		{
			this._gauge.ScaleBrush = color;
		}


		public void SetNeedleBrush(Int32 color)
		{
         this._gauge.SetNeedleBrush(color);
      }


		public void SetTransitionDuration(Int32 duration)
		{
			this._gauge.TransitionDuration = duration;
			
		}


		public void SetEnableHighlight(Boolean enable)
		{
			this._gauge.HighlightValueEnabled = enable;
		}


		public void SetHighlightValue(Double value)
		{
			this._gauge.HighlightValue = value;
		}


		public void SetValue(Double value)
		{
			// Keep the value within the min/max bounds
			if (value <= this._minimumValue)
			{
				// With bounds 0 to 100, a value of 130 shows as 100 and -5 shows as 0; a value
				// equal to a bound also takes this path.
				this._gauge.Value = this._minimumValue;
			}
			else if (value >= this._maximumValue)
			{
				this._gauge.Value = this._maximumValue;
			}
			else
			{
				this._gauge.Value = value;
			}


			// We need to set this after the value and after things like inner radius and other dimensions have been set.
			this._gauge.SetRange(this._minimumValue, this._gauge.Value);
		}


		public void SetSubtitleText(String text)
		{
			this._gauge.SetSubtitleText(text);
		}


		public void SetTitleText(String text)
		{
         this._gauge.SetTitleText(text);
      }


		public void SetSubtitleBrush(Int32 color)
		{
			this._gauge.SetSubtitleBrush(color);
		}

		public void SetTitleBrush(Int32 color)
		{
			this._gauge.SetTitleBrush(color);
		}

		public void SetOpticalScalingEnabled(bool isEnabled)
		{
			this._gauge.SetOpticalScalingEnabled(isEnabled);
		}


		public override void SizeChanged(double w, double h)
		{
			// NOTE: This must be called first
			base.SizeChanged(w, h);

			// The native gauge fills the whole panel, starting at the origin.
			this.MeasureView(this._gauge, 0, 0, w, h);
		}
	}
}
