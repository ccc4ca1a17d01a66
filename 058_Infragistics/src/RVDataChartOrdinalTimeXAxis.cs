/*
 * Wraps an OrdinalTimeXAxis and forwards its setters, exposing the native axis through
 * GetNativeElement. The axis reads date values from the items given to SetItemsSource, using the
 * member named by SetDateTimeMemberPath, so a caller sets both of them.
 */
using System.Windows.Media;
using Infragistics.Reveal.Controls.Charts;

namespace Infragistics
{
   public class RVDataChartOrdinalTimeXAxis : IRVDataVisualizationNativeElement
   {
      private OrdinalTimeXAxis _timeXAxis;

      public RVDataChartOrdinalTimeXAxis()
      {
         _timeXAxis = new OrdinalTimeXAxis();
         // SetupNativeElement ignores its argument and configures the field, so the field must be
         // assigned first.
         SetupNativeElement( _timeXAxis );
      }

      public object GetNativeElement()
      {
         return _timeXAxis;
      }

      public void SetupNativeElement(object nativeElement)
      {
         _timeXAxis.UsePerLabelHeightMeasurement = true;
      }

      public void SetDateTimeMemberPath(string memberPath)
      {
         _timeXAxis.DateTimeMemberPath = memberPath;
      }

      public void SetItemsSource(CPList dataItems)
      {
         _timeXAxis.ItemsSource = dataItems;
      }

      /// <summary>
      /// true selects single-line interval labels; false selects multiline interval labels.
      /// </summary>
      public void SetLabelingMode(bool useCompact)
      {
         _timeXAxis.LabellingMode = useCompact ? TimeAxisLabellingMode.SingleLineIntervalBased : TimeAxisLabellingMode.MultilineIntervalBased;
      }

      public void SetLabelSettings(RVDataChartAxisLabelSettings settings)
      {
         _timeXAxis.LabelSettings = (AxisLabelSettings)settings.GetNativeElement();
      }
      
      public void SetMajorStrokeThickness(double thickness)
      {
         _timeXAxis.MajorStrokeThickness = thickness;
      }

      public void SetStroke(int color)
      {
         _timeXAxis.Stroke = new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(color));
      }

      public void SetTickStroke(int color)
      {
         _timeXAxis.TickStroke = new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(color));
      }

      /// <summary>
      /// Unlike the numeric axis wrappers, which always enable this in their setup, this axis
      /// leaves the choice to the caller.
      /// </summary>
      public void SetUseEnhancedIntervalManagement(bool enable)
      {
         _timeXAxis.UseEnhancedIntervalManagement = enable;
      }
   }
}
