/*
 * Wraps a NumericXAxis behind setters and returns the native axis through GetNativeElement. The
 * constructor creates the axis and applies its defaults. Range, interval, scale, stroke and title
 * calls each forward one value. SetFormattingSpec keeps the spec in a field, and for decimal,
 * currency-decimal and abbreviated types it routes FormatLabel through GetFormattedNumber, which
 * reads that field whenever a label is drawn.
 */
using System;
using Infragistics.Reveal.Controls.Charts;
using Infragistics.ReportPlus.DashboardModel;
using System.Windows;
using System.Windows.Media;

namespace Infragistics
{
   public class RVDataChartNumericXAxis : IRVDataVisualizationNativeElement
   {
      private NumericXAxis _numericXAxis;

      /// <summary>
      /// Null until SetFormattingSpec is called; GetFormattedNumber then uses plain string
      /// conversion instead.
      /// </summary>
      private FormattingSpec _formatting;

      public RVDataChartNumericXAxis()
      {
         _numericXAxis = new NumericXAxis();
         // SetupNativeElement ignores its argument and works on the field, so the axis must
         // already be assigned.
         SetupNativeElement( _numericXAxis );
      }

      public object GetNativeElement()
      {
         return _numericXAxis;
      }

      public void SetupNativeElement(object nativeElement)
      {
         _numericXAxis.UseEnhancedIntervalManagement = true;
         _numericXAxis.ShouldAvoidAnnotationCollisions = true;

         _numericXAxis.UsePerLabelHeightMeasurement = true;
      }

      /// <summary>
      /// Sender is not used; the cast assumes the stored spec is a NumberFormattingSpec.
      /// </summary>
      private string GetFormattedNumber(object sender, object number)
      {
         if (_formatting == null)
            return NativeStringUtility.ToString(number);

         return BaseVisualization.GetFormattedNumberValueWithPrecision(number, (NumberFormattingSpec)_formatting, true);
      }

      public double GetMaximumValue()
      {
         return this._numericXAxis.ActualMaximumValue;
      }

      public double GetMinimumValue()
      {
         return this._numericXAxis.ActualMinimumValue;
      }

      /// <summary>
      /// Requires a non-null NumberFormattingSpec, or the cast or the DecimalDigits read throws.
      /// Other number types leave the default label text in place.
      /// </summary>
      public void SetFormattingSpec(FormattingSpec formatting)
      {
         this._formatting = formatting;
         NumberFormattingSpec numberFormatting = (NumberFormattingSpec)_formatting;
         FormatSettingsNumberType formatType = BaseVisualization.GetFormatValueType(numberFormatting);
         int decimalDigits = numberFormatting.DecimalDigits;
         if (formatType == FormatSettingsNumberType.Decimal || formatType == FormatSettingsNumberType.CurrencyDecimal)
         {
            _numericXAxis.FormatLabel += GetFormattedNumber;
         }
         else if (formatType == FormatSettingsNumberType.AbbreviatedNumber)
         {
            // The spec object itself is changed here, and the axis's own abbreviation is switched
            // off, so labels come only from the callback.
            numberFormatting.MKFormat = CPMKFormattingType.None;
            _numericXAxis.AbbreviateLargeNumbers = false;
            _numericXAxis.FormatLabel += GetFormattedNumber;
         }
      }

      public void SetInterval(double interval)
      {
         _numericXAxis.Interval = interval;
      }

      /// <summary>
      /// This axis takes a scale mode rather than a flag: true maps to Logarithmic and false to
      /// Linear.
      /// </summary>
      public void SetIsLogarithmic(bool logarithmic)
      {
         _numericXAxis.ScaleMode = logarithmic ? NumericScaleMode.Logarithmic : NumericScaleMode.Linear;
      }

      public void SetAutoRangeBuffering(bool isEnabled)
      {
         // true pads the range with PositiveAndNegative buffering; false sets None.
         _numericXAxis.AutoRangeBufferMode = isEnabled ? AxisRangeBufferMode.PositiveAndNegative : AxisRangeBufferMode.None;         
      }

      public void SetLabelSettings(RVDataChartAxisLabelSettings settings)
      {
         _numericXAxis.LabelSettings = (AxisLabelSettings)settings.GetNativeElement();
      }

      public void SetMajorStrokeThickness(double thickness)
      {
         _numericXAxis.MajorStrokeThickness = thickness;
      }

      public void SetMaximumValue(double value)
      {
         _numericXAxis.MaximumValue = value;
      }

      public void SetMinimumValue(double value)
      {
         _numericXAxis.MinimumValue = value;
      }

      public void SetStroke(int color)
      {
         _numericXAxis.Stroke = new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(color));
      }

      public void SetTitle(string title, int color)
      {
         _numericXAxis.Title = title;
         TitleSettings titleSettings = new TitleSettings();
         titleSettings.Foreground = new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(color));
         _numericXAxis.TitleSettings = titleSettings;
      }

      /// <summary>
      /// For bubble and scatter charts, annotation collision avoidance and keeping annotations in
      /// view are both turned off; other types leave the axis unchanged.
      /// </summary>
      public void SetVisualization(VisualizationType vizType)
      {
         if (vizType == VisualizationType.BubbleChart || vizType == VisualizationType.ScatterChart)
         {
            _numericXAxis.ShouldAvoidAnnotationCollisions = false;
            _numericXAxis.ShouldKeepAnnotationsInView = false;
         }
      }
   }
}
