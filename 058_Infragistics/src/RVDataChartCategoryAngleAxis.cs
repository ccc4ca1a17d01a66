/*
 * Wraps the charting library's category angle axis, the category axis of a radial chart, behind
 * setters that take plain doubles, ints and wrapper objects. SetupNativeElement turns on
 * label-friendly interval settings. The other methods convert int colors into solid brushes, cast
 * wrapper objects to native types and forward each value to the axis. The radial-only setters
 * control where the first category starts and how labels are placed around the circle.
 */
namespace Infragistics
{
    public class RVDataChartCategoryAngleAxis : IRVDataVisualizationNativeElement
    {
        private Reveal.Controls.Charts.CategoryAngleAxis _categoryAngleAxis;

        public RVDataChartCategoryAngleAxis()
        {
            _categoryAngleAxis = new Reveal.Controls.Charts.CategoryAngleAxis();
            SetupNativeElement(_categoryAngleAxis);
        }

        public object GetNativeElement()
        {
            return _categoryAngleAxis;
        }

        public void SetupNativeElement(object nativeElement)
        {
            // Asks the axis to favor showing more category labels and to measure each label's
            // height separately when choosing the label interval.
            _categoryAngleAxis.EnhancedIntervalPreferMoreCategoryLabels = true;
			_categoryAngleAxis.UsePerLabelHeightMeasurement = true;
		}

		public void SetGap(double gap)
		{
			_categoryAngleAxis.Gap = gap;
		}

        public void SetItemsSource(CPList dataItems)
        {
			// The list is handed to the axis directly as its ItemsSource.
			_categoryAngleAxis.ItemsSource = dataItems;
        }

        public void SetLabelMemberPath(string memberPath)
        {
            // Builds a label template; for example, member path "Name" becomes "{Name}", which the
            // axis fills in from each category item.
            _categoryAngleAxis.Label = "{" + memberPath + "}";
        }

        public void SetLabelSettings(RVDataChartAxisLabelSettings settings)
        {
            // The cast throws InvalidCastException if the settings wrapper does not hold a native
            // AxisLabelSettings.
            _categoryAngleAxis.LabelSettings = (Reveal.Controls.Charts.AxisLabelSettings)settings.GetNativeElement();
        }

        public void SetMajorStrokeThickness(double thickness)
        {
            _categoryAngleAxis.MajorStrokeThickness = thickness;
        }

		public void SetMajorStroke(int color)
		{
			// Each call converts the int color through NativeColorUtility and assigns a new solid
			// brush.
			_categoryAngleAxis.MajorStroke = new System.Windows.Media.SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(color));
		}

		public void SetOverlap(double overlap)
		{
			_categoryAngleAxis.Overlap = overlap;
		}
		
		public void SetStroke(int color)
        {
            _categoryAngleAxis.Stroke = new System.Windows.Media.SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(color));
        }

        public void SetTickStroke(int color)
        {
            _categoryAngleAxis.TickStroke = new System.Windows.Media.SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(color));
        }

        public void SetUseEnhancedIntervalManagement(bool enable)
        {
            _categoryAngleAxis.UseEnhancedIntervalManagement = enable;
        }

        #region Radial Chart Specific
        public void SetAngleOffset(double offset)
        {
            // Sets the axis' StartAngleOffset, which shifts where the first category sits on the
            // circle.
            _categoryAngleAxis.StartAngleOffset = offset;
        }

        public void SetLabelMode(RVDataChartAxisAngleLabelMode labelMode)
        {
            // Maps the wrapper enum one to one onto the library enum; any value outside the three
            // cases leaves LabelMode unchanged.
            switch (labelMode)
            {
                case RVDataChartAxisAngleLabelMode.Auto:
                    _categoryAngleAxis.LabelMode = Reveal.Controls.Charts.AxisAngleLabelMode.Auto;
                    break;
                case RVDataChartAxisAngleLabelMode.Center:
                    _categoryAngleAxis.LabelMode = Reveal.Controls.Charts.AxisAngleLabelMode.Center;
                    break;
                case RVDataChartAxisAngleLabelMode.ClosestPoint:
                    _categoryAngleAxis.LabelMode = Reveal.Controls.Charts.AxisAngleLabelMode.ClosestPoint;
                    break;
            }
        }
        #endregion
    }
}
