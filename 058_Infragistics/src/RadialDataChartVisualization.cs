/*
 * Draws radial line charts. AddSeries runs once per series: it checks whether any label has text,
 * creates visible label settings the first time for each axis and hidden ones after that, and
 * builds items through ProcessCategoryDataColumn. It then gets the angle and radius axes, creating
 * them on first use, and adds a radial line series to the chart. The HasCreated flags and the
 * CategoryAxis and NumericAxisLeft values stored on the instance keep later series on the same
 * axes, and zoom is turned off.
 */
using System;
using Infragistics;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.Elements;

namespace Infragistics
{
	/// <summary>
	/// Core view for rendering Radial Charts
	/// </summary>
	public class RadialDataChartVisualization : CategoryDataChartVisualization
	{

		#region PublicProperties

		protected bool HasCreatedAngleAxis { get; set; }
	    protected bool HasCreatedValueAxis { get; set; }

        protected RVDataChartAxisLabelSettings ValueAxisLabelSettings { get; set; }
        protected RVDataChartAxisLabelSettings AngleAxisLabelSettings { get; set; }

		#endregion

		public RadialDataChartVisualization ( string contextId ) : base( contextId )
		{

		}

		#region DataUpdate

		/// <summary>
		/// An existing CategoryAxis is reused while axes are shared; a new one is built only when
		/// sharing is off or none exists yet. The stored axis is cast to an angle axis.
		/// </summary>
		protected virtual RVDataChartCategoryAngleAxis CreateCategoryAngleAxis ( CPList dataItems, string labelMemberPath )
		{
			// First let's determine if we have the axis to use
			var angleAxis = (RVDataChartCategoryAngleAxis)this.CategoryAxis;

			if ( !this.UseSharedXAxis || angleAxis == null)
			{
				angleAxis = new RVDataChartCategoryAngleAxis();

			    // When ShowAxisX is off, the opacity is 0, so the axis still exists but its lines
			    // are invisible.
			    var axisXOpacity = this.Settings.ShowAxisX ? DashboardTheme.OPACITY_60 : 0.0;
                var strokeColor = ColorUtility.TransitionAlpha(Theme.ForegroundColor, axisXOpacity);
				angleAxis.SetStroke (strokeColor);
				angleAxis.SetMajorStroke (strokeColor);
				angleAxis.SetTickStroke (Theme.WidgetBackgroundColor);
				angleAxis.SetLabelSettings (this.AngleAxisLabelSettings);
				angleAxis.SetAngleOffset(15);
				angleAxis.SetLabelMode(RVDataChartAxisAngleLabelMode.ClosestPoint);
                // Labels bind to the item property named here, "Title" when called from AddSeries.
                angleAxis.SetLabelMemberPath(NativeReflectorUtility.FixPropertyName(labelMemberPath));
				angleAxis.SetItemsSource (dataItems);
				this.CategoryAxis = angleAxis;
			}
			return angleAxis;
		}

		protected virtual RVDataChartNumericRadiusAxis CreateNumericRadiusAxis ( FormattingSpec formatting, RVDataChartNumericAxisLocation numericAxisLocation )
		{
			VisualizationType nativeVizType = this.WidgetWrapper.WidgetType;
			// For a composite chart, the radius axis takes the type resolved from the combo column
			// type instead of CompositeChart.
			if (this.WidgetWrapper.WidgetType == VisualizationType.CompositeChart)
			{
				nativeVizType = VisualizationHelper.ConvertTolVisualizationType (this.GetComboColumnType ());
			}

			// First let's determine if we have the axis to use
			var valueAxis = (RVDataChartNumericRadiusAxis)this.NumericAxisLeft;

			// The first call creates the axis and stores its format; later calls reuse that axis
			// and keep the first format.
			if ( this.NumericAxisLeft == null )
			{
				this.NumericAxisLeftFormattingSpec = formatting;

				valueAxis = new RVDataChartNumericRadiusAxis();
				valueAxis.SetVisualization (nativeVizType);
                var axisYOpacity = this.Settings.ShowAxisY ? DashboardTheme.OPACITY_20 : 0.0;
				valueAxis.SetStroke (ColorUtility.TransitionAlpha (Theme.ForegroundColor, axisYOpacity));
				valueAxis.SetIsLogarithmic (this.Settings.LeftAxisLogarithmic);
				valueAxis.SetLabelSettings (this.ValueAxisLabelSettings);

				this.NumericAxisLeft = valueAxis;
			}

			// Each series' format is recorded under the running series count as a string: the
			// first series under "0", the second under "1". TotalSeries then moves on for the next
			// call.
			this.NumericAxisFormattingSpecs[this.TotalSeries.ToString()] = formatting;

			this.TotalSeries++;

			valueAxis.SetFormattingSpec (this.NumericAxisLeftFormattingSpec);

			return valueAxis;
		}

		protected virtual RVDataChartRadialLineSeries CreateRadialLineSeries (
			CPList dataItems,
			IRVDataVisualizationNativeElement xAxis,
			RVDataChartNumericRadiusAxis yAxis,
			string valueMemberPath,
			string title,
			int color,
			int outline,
			bool animate
			)
		{
			// DataItemsCount keeps the largest item count seen across all series.
			this.DataItemsCount = Math.Max (this.DataItemsCount, dataItems.Count);

			var dataSeries = new RVDataChartRadialLineSeries (this.ContextId);
			dataSeries.SetTitle (title);
			dataSeries.SetIsTransitionInEnabled (animate);

			dataSeries.SetBrush (color);
			dataSeries.SetMarkerOutline (outline);
			dataSeries.SetMarkerBrush (color);
			dataSeries.SetTrendline (this.Settings.TrendlineType);

            dataSeries.SetValueMemberPath(NativeReflectorUtility.FixPropertyName(valueMemberPath));
			dataSeries.SetItemsSource (dataItems);

			dataSeries.SetAngleAxis (xAxis);
			dataSeries.SetValueAxis (yAxis);

			return dataSeries;
		}

		#endregion

		#region AddSeries
		protected override void AddSeries (
			IDataTable table,
			double[] data, 
			object[] additionalData,
			object[] labels, 
			FormattingSpec formatting,
			RVDataChartNumericAxisLocation numericAxisLocation, 
			string key, 
			string title,
			int color, 
			int strokeColor,
			double strokeWidth,
			bool animate, 
			double[] highlightedValues = null
			)
		{
			bool createdValueAxis = false;
			bool createdAngleAxis = false;
			bool labelValuesFound = false;

			// Labels are cast to string and trimmed; ["", " ", "Q1"] sets the flag at "Q1", while
			// all-null or all-blank labels leave it false.
			for (int i = 0; i < labels.Length; i++)
			{
				if (labels[i] != null && NativeStringUtility.Trim((string)labels[i]).Length > 0)
				{
					labelValuesFound = true;
					break;
				}
			}

			var widgetVisualizationType = this.WidgetWrapper.WidgetType;
			if (this.WidgetWrapper.WidgetType == VisualizationType.CompositeChart)
			{
				widgetVisualizationType = VisualizationHelper.ConvertTolVisualizationType(this.GetComboColumnType ());
			}

			if (!HasCreatedValueAxis)
			{
				this.ValueAxisLabelSettings = this.CreateAxisLabelSettings(2, 5, 2, 5);
                this.ValueAxisLabelSettings.SetNumericAxisLocation(RVDataChartNumericAxisLocation.InsideBottom);
				HasCreatedValueAxis = true;
				createdValueAxis = true;
			}
			else
			{
				this.ValueAxisLabelSettings = new RVDataChartAxisLabelSettings();
				this.ValueAxisLabelSettings.SetIsVisible(false);
			}

			if (!HasCreatedAngleAxis)
			{
                AngleAxisLabelSettings = CreateAxisLabelSettings(5, 2, 5, 2);
                HasCreatedAngleAxis = true;
				createdAngleAxis = true;
			}
			else
			{
                AngleAxisLabelSettings = new RVDataChartAxisLabelSettings();
				this.AngleAxisLabelSettings.SetIsVisible(false);
			}

			// One unit of line width scaled by the screen density.
			float strokeLineWidth = 1f * this.NativeUtility.Utility ().GetScreenDensity ();
			// This replaces the visibility set in either branch above, so angle labels appear only
			// when some label has text.
			this.AngleAxisLabelSettings.SetIsVisible (labelValuesFound);

			this.UseSharedXAxis = true;
			this.UseSharedYAxis = true;
			this.AllowVerticalZoom = false;
			this.AllowHorizontalZoom = false;

            CPList dataItems = ProcessCategoryDataColumn(data, additionalData, labels, key, title, color);
		    var angleAxis = CreateCategoryAngleAxis(dataItems, "Title");
			var numericalAxis = CreateNumericRadiusAxis (formatting, numericAxisLocation);

            RVDataChartRadialLineSeries dataSeries = CreateRadialLineSeries(dataItems,
				angleAxis, numericalAxis, "Value", title, color, Theme.WidgetBackgroundColor, animate);

			dataSeries.SetThickness (strokeLineWidth);

			// When ContainsOnlyOneValue reports a single value, markers are switched on for the
			// series in its color.
			if (ContainsOnlyOneValue (dataItems))
			{
				ToggleMarkersForSeries ( dataSeries, color);
			}

			// On the first call both flags are true and both axes are added; later calls add only
			// the series.
			if (createdValueAxis)
			{
				this.DataChart.AddAxis((DashboardChartType)NativeViz.VisualTypes.ColChart, angleAxis);
			}
			if (createdAngleAxis) 
			{
				this.DataChart.AddAxis((DashboardChartType)NativeViz.VisualTypes.ColChart, numericalAxis);
			}	
			this.DataChart.AddSeries(dataSeries);
			// The series is also recorded in ActiveMarkerSeries.
			this.ActiveMarkerSeries.Add (dataSeries);
			this.DataChart.IsHidden = false;

			// Applies the zoom settings after both zoom flags were turned off above.
			this.UpdateChartZoomSettings ();
		}
		#endregion
	}
}
