/*
 * Wraps a NumericYAxis and forwards setter calls to it, exposing the native axis through
 * GetNativeElement. The constructor applies defaults, including keeping annotations in view.
 * SetVisualization turns that setting off again for bubble and scatter charts. SetFormattingSpec
 * stores a spec and, for decimal, currency-decimal and abbreviated types, hooks GetFormattedNumber
 * into FormatLabel so each label is formatted from the stored spec.
 */
using System;
using Infragistics.Reveal.Controls.Charts;
using Infragistics.ReportPlus.DashboardModel;
using System.Windows;
using System.Windows.Media;

namespace Infragistics
{
   public class RVDataChartNumericYAxis : IRVDataVisualizationNativeElement
   {
      private NumericYAxis _numericYAxis;

      /// <summary>
      /// While this is null, labels are converted with NativeStringUtility.ToString.
      /// </summary>
      private FormattingSpec _formatting;

      public RVDataChartNumericYAxis()
      {
         _numericYAxis = new NumericYAxis();
         // The axis field must be set before this call, because SetupNativeElement configures the
         // field and not its argument.
         SetupNativeElement( _numericYAxis );
      }

      public object GetNativeElement()
      {
         return _numericYAxis;
      }

      public void SetupNativeElement(object nativeElement)
      {
         _numericYAxis.UseEnhancedIntervalManagement = true;
         _numericYAxis.ShouldAvoidAnnotationCollisions = true;
         _numericYAxis.ShouldKeepAnnotationsInView = true;
         _numericYAxis.FavorLabellingScaleEnd = true;

         _numericYAxis.UsePerLabelHeightMeasurement = true;
      }

      private string GetFormattedNumber(object sender, object number)
      {
         if (_formatting == null)
            return NativeStringUtility.ToString(number);

         return BaseVisualization.GetFormattedNumberValueWithPrecision(number, (NumberFormattingSpec)_formatting, true);
      }

      public double GetMaximumValue()
      {
         return this._numericYAxis.ActualMaximumValue;
      }

      public double GetMinimumValue()
      {
         return this._numericYAxis.ActualMinimumValue;
      }

      /// <summary>
      /// Precondition: a non-null NumberFormattingSpec, or the cast or the DecimalDigits access
      /// throws. Types other than the three tested below attach no handler.
      /// </summary>
      public void SetFormattingSpec(FormattingSpec formatting)
      {
         this._formatting = formatting;
         NumberFormattingSpec numberFormatting = (NumberFormattingSpec)_formatting;
         FormatSettingsNumberType formatType = BaseVisualization.GetFormatValueType(numberFormatting);
         int decimalDigits = numberFormatting.DecimalDigits;
         if (formatType == FormatSettingsNumberType.Decimal || formatType == FormatSettingsNumberType.CurrencyDecimal)
         {
            _numericYAxis.FormatLabel += GetFormattedNumber;
         }
         else if (formatType == FormatSettingsNumberType.AbbreviatedNumber)
         {
            // Writes None into the caller's spec and disables the axis's abbreviation, so labels
            // come only from GetFormattedNumber.
            numberFormatting.MKFormat = CPMKFormattingType.None;
            _numericYAxis.AbbreviateLargeNumbers = false;
            _numericYAxis.FormatLabel += GetFormattedNumber;
         }
      }

      public void SetInterval(double interval)
      {
         _numericYAxis.Interval = interval;
      }

      /// <summary>
      /// Maps the flag onto ScaleMode: true selects Logarithmic and false selects Linear.
      /// </summary>
      public void SetIsLogarithmic(bool logarithmic)
      {
         _numericYAxis.ScaleMode = logarithmic ? NumericScaleMode.Logarithmic : NumericScaleMode.Linear;
      }

      public void SetAutoRangeBuffering(bool isEnabled)
      {
         // true applies PositiveAndNegative buffering; false sets None.
         _numericYAxis.AutoRangeBufferMode = isEnabled ? AxisRangeBufferMode.PositiveAndNegative : AxisRangeBufferMode.None;
      }

      public void SetLabelSettings(RVDataChartAxisLabelSettings settings)
      {
         _numericYAxis.LabelSettings = (AxisLabelSettings)settings.GetNativeElement();
      }

      public void SetMajorStrokeThickness(double thickness)
      {
         _numericYAxis.MajorStrokeThickness = thickness;
      }

      public void SetMaximumValue(double value)
      {
         _numericYAxis.MaximumValue = value;
      }

      public void SetMinimumValue(double value)
      {
         _numericYAxis.MinimumValue = value;
      }

      public void SetStroke(int color)
      {
         _numericYAxis.Stroke = new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(color));
      }

      /// <summary>
      /// Each call builds new TitleSettings, which replace any earlier ones. The -90 angle rotates
      /// the title, and the margin leaves 10 units on its right.
      /// </summary>
      public void SetTitle(string title, int color)
      {
         _numericYAxis.Title = title;
         TitleSettings titleSettings = new TitleSettings();
         titleSettings.Foreground = new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(color));
         titleSettings.Angle = -90.0;
         titleSettings.Margin = new Thickness(0, 0, 10, 0);
         _numericYAxis.TitleSettings = titleSettings;
      }

      /// <summary>
      /// Bubble and scatter charts undo the annotation defaults set in SetupNativeElement; other
      /// types keep them.
      /// </summary>
      public void SetVisualization(VisualizationType vizType)
      {
         if (vizType == VisualizationType.BubbleChart|| vizType == VisualizationType.ScatterChart)
         {
            _numericYAxis.ShouldAvoidAnnotationCollisions = false;
            _numericYAxis.ShouldKeepAnnotationsInView = false;
         }
      }
   }
}
