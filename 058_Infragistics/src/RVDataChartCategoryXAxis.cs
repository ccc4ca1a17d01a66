/*
 * Wraps the charting library's horizontal category axis behind setters that take plain values and
 * wrapper objects. SetupNativeElement fixes the interval, label-measurement and zoom defaults
 * once, at construction. The setters convert int colors to solid brushes, cast wrapper objects to
 * native types and forward each value to the axis.
 */
using System.Windows.Media;

namespace Infragistics
{
    public class RVDataChartCategoryXAxis : IRVDataVisualizationNativeElement
    {
        private Reveal.Controls.Charts.CategoryXAxis _categoryAxis;

        public RVDataChartCategoryXAxis()
        {
            _categoryAxis = new Reveal.Controls.Charts.CategoryXAxis();
            SetupNativeElement(_categoryAxis);
        }

		public object GetNativeElement()
        {
            return _categoryAxis;
        }

        public void SetupNativeElement(object nativeElement)
        {
            // Favors more category labels, measures each label's height individually and sets
            // ZoomMaximumItemSpan to 200.
            _categoryAxis.EnhancedIntervalPreferMoreCategoryLabels = true;
			_categoryAxis.UsePerLabelHeightMeasurement = true;
			_categoryAxis.ZoomMaximumItemSpan = 200;
		}

		public void SetGap(double gap)
		{
			_categoryAxis.Gap = gap;
		}

        public void SetItemsSource(CPList dataItems)
        {
			// The list is handed to the axis directly as its ItemsSource.
			_categoryAxis.ItemsSource = dataItems;
        }

        public void SetLabelMemberPath(string memberPath)
        {
            // Builds a label template; for example, member path "Month" becomes "{Month}", which
            // the axis fills in from each item.
            _categoryAxis.Label = "{" + memberPath + "}";
        }

        public void SetLabelSettings(RVDataChartAxisLabelSettings settings)
        {
            // The cast throws InvalidCastException if the wrapper does not hold a native
            // AxisLabelSettings.
            _categoryAxis.LabelSettings = (Reveal.Controls.Charts.AxisLabelSettings)settings.GetNativeElement();
        }

        public void SetMajorStrokeThickness(double thickness)
        {
            _categoryAxis.MajorStrokeThickness = thickness;
        }

		public void SetOverlap(double overlap)
		{
			_categoryAxis.Overlap = overlap;
		}

		public void SetStroke(int color)
        {
            // Each call converts the int color through NativeColorUtility into a new solid brush.
            _categoryAxis.Stroke = new System.Windows.Media.SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(color));
        }

        public void SetTickStroke(int color)
        {
            _categoryAxis.TickStroke = new System.Windows.Media.SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(color));
        }

        public void SetUseEnhancedIntervalManagement(bool enable)
        {
            _categoryAxis.UseEnhancedIntervalManagement = enable;
        }
    }
}
