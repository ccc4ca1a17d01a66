/*
 * Wraps a PointSeries for a marker-series base class and exposes it as both the native element and
 * the series element. A series is either created and configured here or adopted from an existing
 * object. Setters map dashboard settings onto the series, including trendline type and value
 * member path. They also attach a category X axis and an RVDataChartNumericYAxis Y axis by
 * unwrapping each wrapper's native element.
 */
using System;
using Infragistics.Reveal.Controls.Charts;
using System.Windows;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
   public class RVDataChartPointSeries : RVDataChartMarkerSeries, IRVDataVisualizationNativeElement
   {
      private PointSeries _pointSeries = null;

      public RVDataChartPointSeries(string contextId) : base( contextId )
      {
         _pointSeries = new PointSeries();
         SetupNativeElement( _pointSeries );
      }

      /// <summary>
      /// A non-PointSeries or null argument falls back to a new series. An adopted series skips
      /// SetupNativeElement, so it keeps its own markers and transition settings.
      /// </summary>
      public RVDataChartPointSeries(string contextId, object pointSeries) : base( contextId )
      {
         if (pointSeries != null && pointSeries is PointSeries)
         {
            _pointSeries = (PointSeries)pointSeries;
         }
         else
         {
            _pointSeries = new PointSeries();
            SetupNativeElement(_pointSeries);
         }
      }

      public object GetNativeElement()
      {
         return _pointSeries;
      }

      /// <summary>
      /// The argument is ignored and _pointSeries is configured directly. SetMarkerType comes from
      /// the base class. Transitions are enabled first, because enabling does not set a duration;
      /// the duration is then read in seconds from the theme for this ContextId.
      /// </summary>
      public void SetupNativeElement(object nativeElement)
      {
         SetMarkerType(RVDataChartMarkerShape.None);

         SetIsTransitionInEnabled( true );
         _pointSeries.TransitionInDuration = TimeSpan.FromSeconds(ThemeManager.Theme(ContextId).VisualizeAnimationDuration);
         _pointSeries.TransitionInMode = CategoryTransitionInMode.None;
      }

      public override object GetSeriesElement()
      {
         return _pointSeries;
      }

      /// <summary>
      /// Converts the NativePoint to a Point to hit-test the series in pixels. The result is cast
      /// to DataVisualizationItemData.
      /// </summary>
      protected override DataVisualizationItemData GetDataChartItemFromPoint(NativePoint point)
      {
         return (DataVisualizationItemData)((Series)_pointSeries).GetItemFromSeriesPixel(new Point((double)point.X, (double)point.Y));
      }

      public object GetXAxis()
      {
         return ((HorizontalAnchoredCategorySeries)_pointSeries).XAxis;
      }

      public object GetYAxis()
      {
         return ((HorizontalAnchoredCategorySeries)_pointSeries).YAxis;
      }

      /// <summary>
      /// Disabling also zeroes the duration, so re-enabling later needs the duration set again, as
      /// SetupNativeElement does.
      /// </summary>
      public void SetIsTransitionInEnabled(bool enabled)
      {
         _pointSeries.IsTransitionInEnabled = enabled;
         if (!enabled)
         {
            _pointSeries.TransitionInDuration = TimeSpan.FromSeconds(0.0);
         }
      }

      /// <summary>
      /// Maps each dashboard trendline value to the native value of the same name. A value not
      /// listed leaves the current trendline unchanged.
      /// </summary>
      public void SetTrendline(DashboardTrendlineType trendlineType)
      {
         switch (trendlineType)
         {
            case DashboardTrendlineType.None:
               _pointSeries.TrendLineType = TrendLineType.None;
               break;
            case DashboardTrendlineType.LinearFit:
               _pointSeries.TrendLineType = TrendLineType.LinearFit;
               break;
            case DashboardTrendlineType.QuadraticFit:
               _pointSeries.TrendLineType = TrendLineType.QuadraticFit;
               break;
            case DashboardTrendlineType.CubicFit:
               _pointSeries.TrendLineType = TrendLineType.CubicFit;
               break;
            case DashboardTrendlineType.QuarticFit:
               _pointSeries.TrendLineType = TrendLineType.QuarticFit;
               break;
            case DashboardTrendlineType.LogarithmicFit:
               _pointSeries.TrendLineType = TrendLineType.LogarithmicFit;
               break;
            case DashboardTrendlineType.ExponentialFit:
               _pointSeries.TrendLineType = TrendLineType.ExponentialFit;
               break;
            case DashboardTrendlineType.PowerLawFit:
               _pointSeries.TrendLineType = TrendLineType.PowerLawFit;
               break;
            case DashboardTrendlineType.SimpleAverage:
               _pointSeries.TrendLineType = TrendLineType.SimpleAverage;
               break;
            case DashboardTrendlineType.ExponentialAverage:
               _pointSeries.TrendLineType = TrendLineType.ExponentialAverage;
               break;
            case DashboardTrendlineType.ModifiedAverage:
               _pointSeries.TrendLineType = TrendLineType.ModifiedAverage;
               break;
            case DashboardTrendlineType.CumulativeAverage:
               _pointSeries.TrendLineType = TrendLineType.CumulativeAverage;
               break;
            case DashboardTrendlineType.WeightedAverage:
               _pointSeries.TrendLineType = TrendLineType.WeightedAverage;
               break;
         }
      }

      public void SetValueMemberPath(string memberPath)
      {
         _pointSeries.ValueMemberPath = memberPath;
      }

      /// <summary>
      /// Accepts any wrapper whose native element is a CategoryAxisBase; any other native type
      /// makes the cast throw.
      /// </summary>
      public void SetXAxis(IRVDataVisualizationNativeElement xaxis)
      {
         ((HorizontalAnchoredCategorySeries)_pointSeries).XAxis = (CategoryAxisBase)xaxis.GetNativeElement();
      }

      public void SetYAxis(RVDataChartNumericYAxis yaxis)
      {
         ((HorizontalAnchoredCategorySeries)_pointSeries).YAxis = (NumericYAxis)yaxis.GetNativeElement();
      }
   }
}
