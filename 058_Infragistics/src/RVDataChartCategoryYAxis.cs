/*
 * Wraps the charting library's vertical category axis, following the same setter pattern as the X
 * category axis. Its defaults differ: it keeps annotations in view and does not enable per-label
 * height measurement. The setters convert int colors to brushes and cast wrapper objects to native
 * types.
 */
namespace Infragistics
{
    public class RVDataChartCategoryYAxis : IRVDataVisualizationNativeElement
    {
        private Reveal.Controls.Charts.CategoryYAxis _categoryAxis;

        public RVDataChartCategoryYAxis()
        {
            _categoryAxis = new Reveal.Controls.Charts.CategoryYAxis();
            SetupNativeElement(_categoryAxis);
        }

        public object GetNativeElement()
        {
            return _categoryAxis;
        }

        public void SetupNativeElement(object nativeElement)
        {
            // Favors more category labels, keeps axis annotations inside the visible area and sets
            // ZoomMaximumItemSpan to 200.
            _categoryAxis.EnhancedIntervalPreferMoreCategoryLabels = true;
            _categoryAxis.ShouldKeepAnnotationsInView = true;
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
            // Builds a label template; for example, member path "Region" becomes "{Region}", which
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
