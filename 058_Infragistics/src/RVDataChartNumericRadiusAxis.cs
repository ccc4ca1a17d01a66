/*
 * Wraps a NumericRadiusAxis so callers configure it through plain setters and hand the native axis
 * to a chart through GetNativeElement. The constructor creates the axis and applies fixed defaults
 * once. Most setters write one value straight onto the axis. SetFormattingSpec stores a spec in a
 * field and, for decimal, currency-decimal and abbreviated number types, attaches
 * GetFormattedNumber to the axis's FormatLabel event, so every later label is built from that
 * stored spec.
 */
using System;
using Infragistics.Reveal.Controls.Charts;
using Infragistics.ReportPlus.DashboardModel;
using System.Windows;
using System.Windows.Media;

namespace Infragistics
{
   public class RVDataChartNumericRadiusAxis : IRVDataVisualizationNativeElement
   {
      private NumericRadiusAxis _numericRadiusAxis;

      /// <summary>
      /// Stays null until SetFormattingSpec runs; while it is null, GetFormattedNumber falls back
      /// to a plain string conversion.
      /// </summary>
      private FormattingSpec _formatting;

      public RVDataChartNumericRadiusAxis()
      {
         _numericRadiusAxis = new NumericRadiusAxis();
         // The field has to be assigned first, because SetupNativeElement ignores its argument and
         // configures _numericRadiusAxis directly.
         SetupNativeElement( _numericRadiusAxis );
      }

      public object GetNativeElement()
      {
         return _numericRadiusAxis;
      }

      public void SetupNativeElement(object nativeElement)
      {
         _numericRadiusAxis.AutoRangeBufferMode = AxisRangeBufferMode.None;

         // When UseEnhancedIntervalManagement was false, the radius axis could have a huge interval
         // in which no labels were being shown (these labels are not communicated with the renderer so
         // can't be skipped as annotations). Thus no suggested value can ever be dragged (blank flyout).
         _numericRadiusAxis.UseEnhancedIntervalManagement = true;
         _numericRadiusAxis.ShouldAvoidAnnotationCollisions = true;

         _numericRadiusAxis.InnerRadiusExtentScale = 0.15;
         _numericRadiusAxis.FavorLabellingScaleEnd = true;
      }

      /// <summary>
      /// FormatLabel handler: it ignores sender and formats the label value with the stored spec,
      /// which the cast requires to be a NumberFormattingSpec.
      /// </summary>
      private string GetFormattedNumber(object sender, object number)
      {
         if (_formatting == null)
            return NativeStringUtility.ToString(number);

         return BaseVisualization.GetFormattedNumberValueWithPrecision(number, (NumberFormattingSpec)_formatting, true);
      }

      /// <summary>
      /// Returns the range the axis actually resolved, which can differ from what was passed to
      /// SetMaximumValue.
      /// </summary>
      public double GetMaximumValue()
      {
         return this._numericRadiusAxis.ActualMaximumValue;
      }

      public double GetMinimumValue()
      {
         return this._numericRadiusAxis.ActualMinimumValue;
      }

      /// <summary>
      /// formatting must be a non-null NumberFormattingSpec: a null spec fails at the DecimalDigits
      /// read and any other type fails at the cast. For number types other than the ones tested
      /// below, no handler is attached and labels keep the axis's default text.
      /// </summary>
      public void SetFormattingSpec(FormattingSpec formatting)
      {
         this._formatting = formatting;
         NumberFormattingSpec numberFormatting = (NumberFormattingSpec)_formatting;
         FormatSettingsNumberType formatType = BaseVisualization.GetFormatValueType(numberFormatting);
         int decimalDigits = numberFormatting.DecimalDigits;
         if (formatType == FormatSettingsNumberType.Decimal || formatType == FormatSettingsNumberType.CurrencyDecimal)
         {
            _numericRadiusAxis.FormatLabel += GetFormattedNumber;
         }
         else if (formatType == FormatSettingsNumberType.AbbreviatedNumber)
         {
            // This changes the caller's spec object and also turns off the axis's own
            // abbreviation, so the label text comes only from GetFormattedNumber.
            numberFormatting.MKFormat = CPMKFormattingType.None;
            _numericRadiusAxis.AbbreviateLargeNumbers = false;
            _numericRadiusAxis.FormatLabel += GetFormattedNumber;
         }
      }

      public void SetInterval(double interval)
      {
         _numericRadiusAxis.Interval = interval;
      }

      public void SetIsLogarithmic(bool logarithmic)
      {
         _numericRadiusAxis.IsLogarithmic = logarithmic;
      }

      public void SetLabelSettings(RVDataChartAxisLabelSettings settings)
      {
         _numericRadiusAxis.LabelSettings = (AxisLabelSettings)settings.GetNativeElement();
      }

      public void SetMajorStrokeThickness(double thickness)
      {
         _numericRadiusAxis.MajorStrokeThickness = thickness;
      }

      public void SetMaximumValue(double value)
      {
         _numericRadiusAxis.MaximumValue = value;
      }

      public void SetMinimumValue(double value)
      {
         _numericRadiusAxis.MinimumValue = value;
      }

      public void SetStroke(int color)
      {
         _numericRadiusAxis.Stroke = new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(color));
      }

      public void SetTitle(string title, int color)
      {
         _numericRadiusAxis.Title = title;
         TitleSettings titleSettings = new TitleSettings();
         titleSettings.Foreground = new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(color));
         _numericRadiusAxis.TitleSettings = titleSettings;
      }

      /// <summary>
      /// Only bubble and scatter charts change anything here; for any other type the constructor
      /// defaults stay as they are.
      /// </summary>
      public void SetVisualization(VisualizationType vizType)
      {
         if (vizType == VisualizationType.BubbleChart || vizType == VisualizationType.ScatterChart)
         {
            _numericRadiusAxis.ShouldAvoidAnnotationCollisions = false;
            _numericRadiusAxis.ShouldKeepAnnotationsInView = false;
         }
      }
   }
}
