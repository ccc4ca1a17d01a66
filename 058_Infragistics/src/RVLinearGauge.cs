/*
 * Wraps a native linear gauge in a panel view and passes each setting straight through to it. The
 * constructor creates the native gauge, applies fixed defaults through SetupNativeElement, then
 * adds it as a subview. SizeChanged later stretches it over the whole panel. Label text comes back
 * from the native gauge through a formatting callback, which reads the visibility flag and
 * formatting spec stored by SetLabelVisible and SetFormattingSpec. Assigning Theme recolours the
 * backing, ticks, needle and font from the widget theme.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Media;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
	public class RVLinearGauge : CPViewBase, IRVDataVisualizationVisualElement, IRVDataVisualizationNativeElement
	{
		/// <summary>
		/// Assigning a theme calls ApplyStyling at once, so its colours reach the native gauge
		/// without a separate call.
		/// </summary>
		public DashboardTheme Theme { get { return this._theme; } set { this._theme = value; this.ApplyStyling(); } }


		RVLinearGaugeNative _gauge;
		/// <summary>
		/// Null until SetFormattingSpec is called; while null, labels keep the text the native
		/// gauge supplies.
		/// </summary>
		FormattingSpec _formatting;

		DashboardTheme _theme;
		/// <summary>
		/// False by default, so every label formats to an empty string until SetLabelVisible(true)
		/// is called.
		/// </summary>
		bool _isLabelVisible;

		public RVLinearGauge(string contextId) : base(contextId)
		{
			this._gauge = new RVLinearGaugeNative(this.ContextId);
			// Setup runs before the gauge is added as a subview; SetupNativeElement ignores its
			// argument and works on the _gauge field.
			this.SetupNativeElement(this._gauge);


			NativePanel panel = this;

			panel.AddSubview(this._gauge);
		}


		/// <summary>
		/// Adds this whole panel, not the inner native gauge, to the visualization; the
		/// visualization must be a NativePanel or the cast throws InvalidCastException.
		/// </summary>
		public void AddElementToView(BaseVisualization visualization)
		{
			((NativePanel)visualization).AddSubview(this);
		}


		public void RemoveElementFromView(BaseVisualization visualization)
		{
			((NativePanel)visualization).RemoveSubview(this);
		}


		/// <summary>
		/// Returns the inner native gauge, not this wrapper panel.
		/// </summary>
		public Object GetNativeElement()
		{
			return this._gauge;
        }


		// Initial native element setup
		public void SetupNativeElement(Object nativeElement)
		{
			CPTheme theme = this.CurrentTheme;

			this._gauge.FontFamily = theme.RegularFont;
			this._gauge.FontSize = theme.FontSizeSecondary;
			this._gauge.NeedleBreadth = 15;
			this._gauge.NeedleBrush = NativeColorUtility.ConvertHexStringToColorInt("#000000");
			this._gauge.NeedleInnerExtent = 0.5;

			// Major ticks span extents 0 to 0.45 and minor ticks 0 to 0.2, so minor ticks are
			// drawn shorter; SetTickExtent and SetMinorTickExtent replace these values.
			this._gauge.TickEndExtent = 0.45;
			this._gauge.TickStartExtent = 0.0;
			
			this._gauge.MinorTickEndExtent = 0.2;
			this._gauge.MinorTickStartExtent = 0.0;
			this._gauge.LabelExtent = 0;
			this._gauge.BackingStrokeThickness = 0;


			// The native gauge calls this for each label and passes its argument unchanged to
			// GetFormattedNumber, which expects a list of the label text and its value.
			this._gauge.FormatLabel = new StringForObjectBlock((Object argObject) =>
			{
				return this.GetFormattedNumber(argObject);
			});
		}


		// Currently using this to respond to widget themes only (not app themes)
		public void ApplyStyling()
		{
			// The background, backing and backing outline all take the widget background colour,
			// so the gauge body blends into the widget.
			this._gauge.BackgroundBrush = this.Theme.WidgetBackgroundColor;
			this._gauge.BackingBrush = this.Theme.WidgetBackgroundColor;
			this._gauge.BackingOutline = this.Theme.WidgetBackgroundColor;
			// The font colour is the theme foreground at the OPACITY_80 alpha; ticks, minor ticks,
			// needle fill and needle outline reuse it, so all gauge marks share one colour.
			this._gauge.FontBrush = ColorUtility.TransitionAlpha(this.Theme.ForegroundColor, DashboardTheme.OPACITY_80);
			this._gauge.TickBrush = this._gauge.FontBrush;
			this._gauge.MinorTickBrush = this._gauge.FontBrush;
			this._gauge.NeedleBrush = this._gauge.FontBrush;
			this._gauge.NeedleOutline = this._gauge.FontBrush;
		}


		private String GetFormattedNumber(Object argObject)
		{
			// While labels are hidden, every label becomes an empty string and the argument is
			// never cast.
			if (this._isLabelVisible)
			{
				// The argument must be a list with a string at index 0 and a boxed double at index
				// 1; any other types throw on these casts.
				List<Object> list = (List<Object>)argObject;
				String text = (String)list[0];
				double num = (double)list[1];
				// With no spec, the gauge's own text is kept. With a spec, the value is formatted
				// with precision, and the cast requires the spec to be a NumberFormattingSpec.
				return this._formatting ==
				null ? text : BaseVisualization.GetFormattedNumberValueWithPrecision(num, (NumberFormattingSpec)this._formatting, true);
			}
			return "";
		}

		public void SetFormattingSpec(FormattingSpec formatting)
		{
			this._formatting = formatting;
		}


		public void SetLabelInterval(double interval)
		{
			// Tick interval and label interval are set to the same value, so ticks and labels stay
			// in step.
			this._gauge.Interval = interval;
			this._gauge.LabelInterval = interval;
		}


		public void SetTickExtent(double start, double end)
		{
			this._gauge.TickStartExtent = start;
			this._gauge.TickEndExtent = end;
		}


		public void SetMinorTickExtent(double start, double end)
		{
			this._gauge.MinorTickStartExtent = start;
			this._gauge.MinorTickEndExtent = end;
		}


		public void SetLabelExtent(double value)
		{
			this._gauge.LabelExtent = value;
		}


		public void SetLabelVisible(bool isVisible)
		{
			this._isLabelVisible = isVisible;
		}


		public void SetTickBrush(Int32 color)
		{
			this._gauge.TickBrush = color;
		}


		public void SetBackingBrush(Int32 color)
		{
			// This also sets the background and the backing outline to the same colour, as
			// ApplyStyling does with the theme colour.
			this._gauge.BackgroundBrush = color;
			this._gauge.BackingOutline = color;
			this._gauge.BackingBrush = color;
		}


		public void SetMaximumValue(double value)
		{
			this._gauge.MaximumValue = value;
		}


		public void SetMinimumValue(double value)
		{
			this._gauge.MinimumValue = value;
		}


		public void SetRanges(MinMaxRange highRange, Int32 highColor, MinMaxRange middleRange, Int32 middleColor, MinMaxRange lowRange, Int32 lowColor)
		{
			// Existing ranges are cleared first, so repeated calls replace the bands rather than
			// add more.
			this._gauge.ClearRanges();

			// Each band runs from its range's Min to its Max, spans extents 0 to 0.8 and is filled
			// with its colour; the three bands differ only in bounds and colour.
			RVLinearGraphRange highSegment = new RVLinearGraphRange();
			highSegment.StartValue = highRange.Min;
			highSegment.EndValue = highRange.Max;
			highSegment.InnerStartExtent = 0;
			highSegment.InnerEndExtent = 0;
			highSegment.OuterStartExtent = 0.8;
			highSegment.OuterEndExtent = 0.8;
			highSegment.Brush = highColor;


			RVLinearGraphRange middleSegment = new RVLinearGraphRange();
			middleSegment.StartValue = middleRange.Min;
			middleSegment.EndValue = middleRange.Max;
			middleSegment.InnerStartExtent = 0;
			middleSegment.InnerEndExtent = 0;
			middleSegment.OuterStartExtent = 0.8;
			middleSegment.OuterEndExtent = 0.8;
			middleSegment.Brush = middleColor;


			RVLinearGraphRange lowSegment = new RVLinearGraphRange();
			lowSegment.StartValue = lowRange.Min;
			lowSegment.EndValue = lowRange.Max;
			lowSegment.InnerStartExtent = 0;
			lowSegment.InnerEndExtent = 0;
			lowSegment.OuterStartExtent = 0.8;
			lowSegment.OuterEndExtent = 0.8;
			lowSegment.Brush = lowColor;

			// Bands are added in the order low, middle, high.
			this._gauge.AddRange(lowSegment);
			this._gauge.AddRange(middleSegment);
			this._gauge.AddRange(highSegment);
		}


		public void SetTransitionDuration(int duration)
		{
			this._gauge.TransitionDuration = duration;
		}

		public void SetValue(Double value)
		{
			this._gauge.Value = value;
		}


		public void SetHighlightValue(Double value)
		{
			this._gauge.HighlightValue = value;
		}


		public void SetEnableHighlight(Boolean enable)
		{
			this._gauge.HighlightValueEnabled = enable;
		}


		// Can use 'w' and 'h' to resize any native controls you need to
		public override void SizeChanged(double w, double h)
		{
			// NOTE: This must be called first
			base.SizeChanged(w, h);

			// The native gauge fills the whole panel, starting at the origin.
			this.MeasureView(this._gauge, 0, 0, w, h);
		}
	}
}
