/*
 * Builds the native chart series for category-style chart widgets, one data column at a time. Each
 * AddSeries call runs the base step, resolves a composite chart to its per-column chart type, and
 * uses the instance flags HasCreatedXAxis, HasCreatedYAxisLeft and HasCreatedYAxisRight so that
 * only the first call for an axis creates its label settings and registers it with DataChart. The
 * call then adapts the values into a CPList, builds axes and the matching series, and adds them to
 * the chart. Stacked types keep one StackedParent across calls, and each call adds a fragment to
 * it. The other overrides add forecast, outlier and range series, block drilling for time series,
 * and filter tooltips by vertical distance.
 */
using System;

using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.PragmaManagedModel;
using Infragistics.ReportPlus.DataEngine;
using Infragistics.ReportPlus.DrillingEngine;
using Reveal.Sdk;


namespace Infragistics
{
    /// <summary>
    /// Chart visualization whose series are laid out along a category or ordinal time axis, plus
    /// scatter and bubble charts. Axis state, the shared stacked parent and ActiveMarkerSeries live
    /// on the instance and persist between AddSeries calls, so one object should build one chart in
    /// sequence.
    /// </summary>
    public class CategoryDataChartVisualization : DataChartVisualization
    {
        // --------------------------------------------------------------------
        //  Public Methods
        // --------------------------------------------------------------------
        public CategoryDataChartVisualization(string contextId) : base(contextId)
        {
        }

        /// <summary>
        /// Adds one data column to the chart as a series of the widget's type. The first call for
        /// each axis creates and registers that axis. Later calls build their own axis objects for
        /// binding but only register axes whose flag they set themselves. For stacked types, the
        /// first call creates the stacked parent and every call adds a fragment. Types with no case
        /// below add nothing, and their series stays null.
        /// </summary>
        protected override void AddSeries(IDataTable table, double[] data, object[] additionalData, object[] labels, FormattingSpec formatting, RVDataChartNumericAxisLocation numericAxisLocation, string key, string title, int color, int strokeColor, double strokeWidth, bool animate, double[] highlightedValues)
        {
            // The base step runs first, so the work below builds on whatever state it sets up for
            // this column.
            base.AddSeries(table, data, additionalData, labels, formatting, numericAxisLocation, key, title, color, strokeColor, strokeWidth, animate, highlightedValues);

            // These locals record whether this call created an axis. The matching properties stay
            // true across calls, so only these locals tell the switch below whether to register
            // the axis now.
            bool hasCreatedXAxis = false;
            bool hasCreatedYAxisLeft = false;
            bool hasCreatedYAxisRight = false;
            IRVDataVisualizationNativeElement series = null;

            // The flag becomes true as soon as one label is non-null and non-blank. For example,
            // labels {null, "  ", "Q1"} set it to true, and an all-blank array leaves it false.
            // ToggleAxisVisibility uses it to hide category labels when there is no text to show.
            bool axisLabelsAreNull = false;
            for (int index = 0; index < labels.Length; index++)
            {
                // The direct cast expects every label to be a string or null; any other type
                // throws InvalidCastException.
                string label = (string)labels[index];
                if (label != null && NativeStringUtility.Trim(label).Length > 0)
                {
                    // One non-blank label is enough, so the scan stops at the first one.
                    axisLabelsAreNull = true;
                    break;
                }
            }

            // NOTE: Handle composite widget type.
            VisualizationType widgetType = this.WidgetWrapper.WidgetType;
            // A composite chart holds several chart types, so the type of the current column
            // decides which case below builds the series.
            if (widgetType == VisualizationType.CompositeChart)
            {
                widgetType = VisualizationHelper.ConvertTolVisualizationType(this.GetComboColumnType());
            }

            // NOTE: Determine whether to create x and y axis.
            if (!HasCreatedXAxis)
            {
                // Only the first series creates the X label settings. The Y settings below receive
                // the same four values with the pairs swapped.
                XAxisLabelSettings = CreateAxisLabelSettings(2, 5, 2, 5);
                HasCreatedXAxis = true;
                hasCreatedXAxis = true;
            }
            else
            {
                // Every later series replaces XAxisLabelSettings with a new, hidden settings
                // object.
                XAxisLabelSettings = new RVDataChartAxisLabelSettings();
                XAxisLabelSettings.SetIsVisible(false);
            }

            // Left and Bottom locations both go to the left Y axis. For example, a bar chart
            // column with location Bottom creates the left settings, right-aligned.
            if (!HasCreatedYAxisLeft)
            {
                // A Right location never sets the left flag, so a chart whose first column is on
                // the right leaves YAxisLabelSettingsLeft as it was.
                if (numericAxisLocation == RVDataChartNumericAxisLocation.Left || numericAxisLocation == RVDataChartNumericAxisLocation.Bottom)
                {
                    YAxisLabelSettingsLeft = CreateAxisLabelSettings(5, 2, 5, 2);
                    YAxisLabelSettingsLeft.SetNumericAxisLocation(RVDataChartNumericAxisLocation.Left);
                    YAxisLabelSettingsLeft.SetHorizontalAlignment(RVDataChartHorizontalAlignment.Right);
                    HasCreatedYAxisLeft = true;
                    hasCreatedYAxisLeft = true;
                }
            }

            // The right Y axis is created independently of the left one, so a composite chart can
            // end up with both, one per side.
            if (!HasCreatedYAxisRight && numericAxisLocation == RVDataChartNumericAxisLocation.Right)
            {
                YAxisLabelSettingsRight = CreateAxisLabelSettings(5, 2, 5, 2);
                YAxisLabelSettingsRight.SetNumericAxisLocation(RVDataChartNumericAxisLocation.Right);
                YAxisLabelSettingsRight.SetHorizontalAlignment(RVDataChartHorizontalAlignment.Left);
                HasCreatedYAxisRight = true;
                hasCreatedYAxisRight = true;
            }

            // Line thickness follows the screen density. A density of 2.0 gives a thickness of 2.0
            // for area, line, spline and step series below.
            double screenDensity = 1.0f * NativeUtility.Utility().GetScreenDensity();

            // This runs after the axis blocks, so it acts on whichever label settings objects they
            // left in place.
            this.ToggleAxisVisibility(axisLabelsAreNull);

            // Every category case follows the same sequence: set the zoom direction, adapt the
            // values and highlight values through the same labels, build the axes, create the
            // series, register axes per the local flags, add the series, then enable enhanced
            // interval management.
            switch (widgetType)
            {
                // Area: the categories run along X, so only horizontal zoom is allowed.
                case VisualizationType.AreaChart:
                    {
                        UseSharedXAxis = true;
                        UseSharedYAxis = true;

                        AllowVerticalZoom = false;
                        AllowHorizontalZoom = true;

                        // The values and the highlighted values are adapted with the same labels,
                        // so the highlight items line up with the data items category for
                        // category.
                        CPList adaptedData = this.ProcessCategoryDataColumn(data, additionalData, labels, key, title, color, numericAxisLocation);
                        CPList adaptedHighlightData = this.ProcessCategoryDataColumn(highlightedValues, additionalData, labels, key, title, color, numericAxisLocation);

                        // The numeric Y axis uses this column's formatting and location, so
                        // composite charts can place values left or right.
                        RVDataChartNumericYAxis yAxis = CreateNumericYAxis(formatting, numericAxisLocation);
                        // The category axis reads its labels from the "Title" member of each
                        // adapted item, and the series reads "Value".
                        RVDataChartCategoryXAxis xAxis = this.CreateCategoryXAxis(adaptedData, "Title");

                        RVDataChartAreaSeries areaSeries = CreateAreaSeries(adaptedData, xAxis, yAxis, "Value", title, color, Theme.WidgetBackgroundColor, animate, adaptedHighlightData);
                        areaSeries.SetThickness(screenDensity);

                        // With a single value there is no segment to draw an area or line between,
                        // so markers are turned on to keep the point visible.
                        if (this.ContainsOnlyOneValue(adaptedData))
                        {
                            this.ToggleMarkersForSeries(areaSeries, color);
                        }

                        // A later series binds to its own xAxis object, but only the series that
                        // created the shared X axis adds one to the chart.
                        if (hasCreatedXAxis)
                        {
                            DataChart.AddAxis(DashboardChartType.Area, xAxis);
                        }

                        // The Y axis is registered if this call created either the left or the
                        // right axis.
                        if (hasCreatedYAxisLeft || hasCreatedYAxisRight)
                        {
                            DataChart.AddAxis(DashboardChartType.Area, yAxis);
                        }

                        DataChart.AddSeries(areaSeries);
                        // This is set after AddSeries, once the axis is attached to the chart.
                        xAxis.SetUseEnhancedIntervalManagement(true);
                        // Series in ActiveMarkerSeries are the ones tracked for marker handling.
                        // Bar, column, bubble and stacked bar or column series are never added
                        // here.
                        this.ActiveMarkerSeries.Add(areaSeries);

                        series = areaSeries;

                        break;
                    }

                // Bar: the axes are swapped, with the categories along Y and the values along X,
                // so zoom is vertical only.
                case VisualizationType.BarChart:
                    {
                        UseSharedXAxis = true;
                        UseSharedYAxis = true;

                        AllowVerticalZoom = true;
                        AllowHorizontalZoom = false;

                        CPList adaptedData = this.ProcessCategoryDataColumn(data, additionalData, labels, key, title, color, numericAxisLocation);
                        CPList adaptedHighlightData = this.ProcessCategoryDataColumn(highlightedValues, additionalData, labels, key, title, color, numericAxisLocation);

                        RVDataChartNumericXAxis xAxis = this.CreateNumericXAxis(formatting, numericAxisLocation);
                        RVDataChartCategoryYAxis yAxis = this.CreateCategoryYAxis(adaptedData, "Title");

                        // Overlap and gap come from the chart settings and set how the bars of one
                        // category share their slot.
                        yAxis.SetOverlap(Settings.CategoryAxisOverlap);
                        yAxis.SetGap(Settings.CategoryAxisGap);

                        RVDataChartBarSeries barSeries = CreateBarSeries(adaptedData, xAxis, yAxis, "Value", title, color, animate, adaptedHighlightData);

                        // Both bar axes are registered only by the call that created the X axis.
                        // The category Y axis is tied to the X flag here, not to the Y flags.
                        if (hasCreatedXAxis)
                        {
                            DataChart.AddAxis(DashboardChartType.Bar, xAxis);
                            DataChart.AddAxis(DashboardChartType.Bar, yAxis);
                        }

                        DataChart.AddSeries(barSeries);
                        // Enhanced interval management goes on the category axis, which is Y in a
                        // bar chart.
                        yAxis.SetUseEnhancedIntervalManagement(true);

                        series = barSeries;

                        break;
                    }

                // Scatter and bubble charts ignore data, labels and highlightedValues. Each point
                // comes from additionalData, with its fields read by member name.
                case VisualizationType.BubbleChart:
                case VisualizationType.ScatterChart:
                    {
                        UseSharedXAxis = true;
                        UseSharedYAxis = true;

                        AllowVerticalZoom = true;
                        AllowHorizontalZoom = true;

                        // The items of additionalData are copied one by one into a CPList, which
                        // is the type the series binding takes.
                        CPList adaptedData = new CPList();

                        for (int i = 0; i < additionalData.Length; i++)
                        {
                            adaptedData.Add(additionalData[i]);
                        }

                        // The positions of these axes are fixed at Bottom and Left whatever
                        // numericAxisLocation says, and their formatting comes from the scatter
                        // axis specs rather than from the column formatting.
                        RVDataChartNumericXAxis xAxis = CreateNumericXAxis(this.GetScatterXAxisSpec(), RVDataChartNumericAxisLocation.Bottom);
                        RVDataChartNumericYAxis yAxis = CreateNumericYAxis(this.GetScatterYAxisSpec(), RVDataChartNumericAxisLocation.Left);

                        xAxis.SetTitle(GetXAxisTitle(), Theme.ForegroundColor);
                        yAxis.SetTitle(GetYAxisTitle(), Theme.ForegroundColor);

                        // With auto range buffering off, the axis ranges are not padded beyond the
                        // data.
                        xAxis.SetAutoRangeBuffering(false);
                        yAxis.SetAutoRangeBuffering(false);

                        // Each item supplies its position ("XValue", "YValue"), its label
                        // ("Title") and its bubble size ("RadiusValue").
                        RVDataChartBubbleSeries bubbleSeries = CreateBubbleSeries(adaptedData, xAxis, yAxis, "XValue", "YValue", "Title", "RadiusValue", title, color, animate);

                        if (hasCreatedXAxis)
                        {
                            DataChart.AddAxis(DashboardChartType.Scatter, xAxis);
                            DataChart.AddAxis(DashboardChartType.Scatter, yAxis);
                        }

                        DataChart.AddSeries(bubbleSeries);

                        series = bubbleSeries;

                        break;
                    }

                // Column: the same as the area case, plus the overlap and gap settings on the
                // category X axis.
                case VisualizationType.ColumnChart:
                    {
                        UseSharedXAxis = true;
                        UseSharedYAxis = true;

                        AllowVerticalZoom = false;
                        AllowHorizontalZoom = true;

                        CPList adaptedData = this.ProcessCategoryDataColumn(data, additionalData, labels, key, title, color, numericAxisLocation);
                        CPList adaptedHighlightData = this.ProcessCategoryDataColumn(highlightedValues, additionalData, labels, key, title, color, numericAxisLocation);

                        RVDataChartNumericYAxis yAxis = CreateNumericYAxis(formatting, numericAxisLocation);
                        RVDataChartCategoryXAxis xAxis = this.CreateCategoryXAxis(adaptedData, "Title");

                        xAxis.SetOverlap(Settings.CategoryAxisOverlap);
                        xAxis.SetGap(Settings.CategoryAxisGap);

                        RVDataChartColumnSeries columnSeries = this.CreateColumnSeries(adaptedData, xAxis, yAxis, "Value", title, color, animate, adaptedHighlightData);

                        if (hasCreatedXAxis)
                        {
                            DataChart.AddAxis(DashboardChartType.Column, xAxis);
                        }

                        if (hasCreatedYAxisLeft || hasCreatedYAxisRight)
                        {
                            DataChart.AddAxis(DashboardChartType.Column, yAxis);
                        }

                        DataChart.AddSeries(columnSeries);
                        xAxis.SetUseEnhancedIntervalManagement(true);

                        series = columnSeries;

                        break;
                    }

                // Line: the highlight data is adapted before the values here. Both calls take the
                // same arguments apart from the value array.
                case VisualizationType.LineChart:
                    {
                        UseSharedXAxis = true;
                        UseSharedYAxis = true;

                        AllowVerticalZoom = false;
                        AllowHorizontalZoom = true;

                        CPList adaptedHighlightData = this.ProcessCategoryDataColumn(highlightedValues, additionalData, labels, key, title, color, numericAxisLocation);
                        CPList adaptedData = this.ProcessCategoryDataColumn(data, additionalData, labels, key, title, color, numericAxisLocation);

                        RVDataChartNumericYAxis yAxis = CreateNumericYAxis(formatting, numericAxisLocation);
                        RVDataChartCategoryXAxis xAxis = this.CreateCategoryXAxis(adaptedData, "Title");

                        RVDataChartLineSeries lineSeries = this.CreateLineSeries(adaptedData, xAxis, yAxis, "Value", title, color, Theme.WidgetBackgroundColor, animate, adaptedHighlightData);
                        lineSeries.SetThickness(screenDensity);

                        if (this.ContainsOnlyOneValue(adaptedData))
                        {
                            this.ToggleMarkersForSeries(lineSeries, color);
                        }

                        if (hasCreatedXAxis)
                        {
                            DataChart.AddAxis(DashboardChartType.Line, xAxis);
                        }

                        if (hasCreatedYAxisLeft || hasCreatedYAxisRight)
                        {
                            DataChart.AddAxis(DashboardChartType.Line, yAxis);
                        }

                        DataChart.AddSeries(lineSeries);
                        xAxis.SetUseEnhancedIntervalManagement(true);
                        this.ActiveMarkerSeries.Add(lineSeries);

                        series = lineSeries;

                        break;
                    }

                // Spline: like the line case, except that both axes are registered together when
                // this call created the X axis.
                case VisualizationType.SplineChart:
                    {
                        UseSharedXAxis = true;
                        UseSharedYAxis = true;

                        AllowVerticalZoom = false;
                        AllowHorizontalZoom = true;

                        CPList adaptedData = this.ProcessCategoryDataColumn(data, additionalData, labels, key, title, color, numericAxisLocation);
                        CPList adaptedHighlightData = this.ProcessCategoryDataColumn(highlightedValues, additionalData, labels, key, title, color, numericAxisLocation);

                        RVDataChartNumericYAxis yAxis = CreateNumericYAxis(formatting, numericAxisLocation);
                        RVDataChartCategoryXAxis xAxis = this.CreateCategoryXAxis(adaptedData, "Title");

                        RVDataChartSplineSeries splineSeries = this.CreateSplineSeries(adaptedData, xAxis, yAxis, "Value", title, color, Theme.WidgetBackgroundColor, animate, adaptedHighlightData);
                        splineSeries.SetThickness(screenDensity);

                        if (this.ContainsOnlyOneValue(adaptedData))
                        {
                            this.ToggleMarkersForSeries(splineSeries, color);
                        }

                        // The Y axis is tied to the X flag here, so a spline series that created
                        // only a Y axis registers no axes.
                        if (hasCreatedXAxis)
                        {
                            DataChart.AddAxis(DashboardChartType.Spline, xAxis);
                            DataChart.AddAxis(DashboardChartType.Spline, yAxis);
                        }

                        DataChart.AddSeries(splineSeries);
                        xAxis.SetUseEnhancedIntervalManagement(true);
                        this.ActiveMarkerSeries.Add(splineSeries);

                        series = splineSeries;

                        break;
                    }

                // Spline area: like the area case, with separate registration of the X axis and
                // the Y axis.
                case VisualizationType.SplineAreaChart:
                    {
                        UseSharedXAxis = true;
                        UseSharedYAxis = true;

                        AllowVerticalZoom = false;
                        AllowHorizontalZoom = true;

                        CPList adaptedData = this.ProcessCategoryDataColumn(data, additionalData, labels, key, title, color, numericAxisLocation);
                        CPList adaptedHighlightData = this.ProcessCategoryDataColumn(highlightedValues, additionalData, labels, key, title, color, numericAxisLocation);

                        RVDataChartNumericYAxis yAxis = CreateNumericYAxis(formatting, numericAxisLocation);
                        RVDataChartCategoryXAxis xAxis = this.CreateCategoryXAxis(adaptedData, "Title");

                        RVDataChartSplineAreaSeries splineAreaSeries = this.CreateSplineAreaSeries(adaptedData, xAxis, yAxis, "Value", title, color, Theme.WidgetBackgroundColor, animate, adaptedHighlightData);
                        splineAreaSeries.SetThickness(screenDensity);

                        if (this.ContainsOnlyOneValue(adaptedData))
                        {
                            this.ToggleMarkersForSeries(splineAreaSeries, color);
                        }

                        if (hasCreatedXAxis)
                        {
                            DataChart.AddAxis(DashboardChartType.SplineArea, xAxis);
                        }

                        if (hasCreatedYAxisLeft || hasCreatedYAxisRight)
                        {
                            DataChart.AddAxis(DashboardChartType.SplineArea, yAxis);
                        }

                        DataChart.AddSeries(splineAreaSeries);
                        xAxis.SetUseEnhancedIntervalManagement(true);
                        this.ActiveMarkerSeries.Add(splineAreaSeries);

                        series = splineAreaSeries;

                        break;
                    }

                // Stacked area: this case leaves UseSharedXAxis and UseSharedYAxis untouched. All
                // columns stack into one parent series.
                case VisualizationType.StackedAreaChart:
                    {
                        AllowVerticalZoom = false;
                        AllowHorizontalZoom = true;

                        CPList adaptedData = this.ProcessCategoryDataColumn(data, additionalData, labels, key, title, color, numericAxisLocation);
                        CPList adaptedHighlightData = this.ProcessCategoryDataColumn(highlightedValues, additionalData, labels, key, title, color, numericAxisLocation);
                        // The stacking mode (plain or 100 percent) is read on every call. It must
                        // give the same answer for every call that shares one StackedParent, or
                        // the casts below throw.
                        bool is100Enabled = IsStackMode100Enabled(Settings.IsPercentageDistributed, widgetType);

                        // Only the first stacked column builds the axes and the parent. Later
                        // columns skip straight to adding their fragment.
                        if (this.StackedParent == null)
                        {
                            RVDataChartNumericYAxis yAxis = CreateNumericYAxis(formatting, numericAxisLocation);
                            RVDataChartCategoryXAxis xAxis = this.CreateCategoryXAxis(adaptedData, "Title");

                            IRVDataVisualizationNativeElement areaParent = null;
                            if (is100Enabled)
                            {
                                // The 100 percent parent and the plain parent are set up the same
                                // way. Only the series type differs.
                                RVDataChartStacked100AreaSeries stackedParent = new RVDataChartStacked100AreaSeries(this.ContextId);
                                stackedParent.SetIsTransitionInEnabled(animate);
                                stackedParent.SetMarkerThickness(2.25);
                                stackedParent.SetXAxis(xAxis);
                                stackedParent.SetYAxis(yAxis);
                                areaParent = stackedParent;
                            }
                            else
                            {
                                RVDataChartStackedAreaSeries stackedParent = new RVDataChartStackedAreaSeries(this.ContextId);
                                stackedParent.SetIsTransitionInEnabled(animate);
                                stackedParent.SetMarkerThickness(2.25);
                                stackedParent.SetXAxis(xAxis);
                                stackedParent.SetYAxis(yAxis);
                                areaParent = stackedParent;
                            }

                            // The first stacked area call always registers its X axis, whatever
                            // hasCreatedXAxis says.
                            DataChart.AddAxis(DashboardChartType.StackedArea, xAxis);

                            // Only a left Y axis is registered here, so a first column placed on
                            // the right adds no Y axis.
                            if (hasCreatedYAxisLeft)
                            {
                                DataChart.AddAxis(DashboardChartType.StackedArea, yAxis);
                            }

                            DataChart.AddSeries(areaParent);
                            xAxis.SetUseEnhancedIntervalManagement(true);

                            // The parent gets its own highlight and crosshair layers. The fragment
                            // gets another pair after the switch.
                            this.AddCategoryHighlightLayer(areaParent, color);
                            this.AddCrosshairLayer(areaParent, color);

                            // The parent types must derive from RVDataChartSeries for this cast to
                            // succeed.
                            this.StackedParent = (RVDataChartSeries)areaParent;
                            // The parent keeps the first column's adapted data as its items
                            // source. Later columns only add fragments and do not replace it.
                            this.StackedParent.SetItemsSource(adaptedData);
                            this.StackedParent.SetHighlightedSource(adaptedHighlightData);
                        }

                        // The fragment gets null axes because it is drawn through its parent's
                        // axes.
                        RVDataChartStackedFragmentSeries fragmentSeries = this.CreateStackedFragmentSeries(adaptedData, null, null, "Value", title, color, animate, adaptedHighlightData);
                        fragmentSeries.SetThickness(screenDensity);
                        fragmentSeries.SetMarkerOutline(Theme.WidgetBackgroundColor);

                        // Single-value stacked series get markers through the stacked variant of
                        // the toggle.
                        if (this.ContainsOnlyOneValue(adaptedData))
                        {
                            this.ToggleMarkersForStackedSeries(fragmentSeries, color);
                        }

                        // The cast has to match the parent type built by the first call, which is
                        // why is100Enabled must stay the same across calls.
                        if (is100Enabled)
                        {
                            ((RVDataChartStacked100AreaSeries)this.StackedParent).AddSeries(fragmentSeries);
                        }
                        else
                        {
                            ((RVDataChartStackedAreaSeries)this.StackedParent).AddSeries(fragmentSeries);
                        }
                        // Stacked area fragments are tracked for markers, unlike stacked bar and
                        // stacked column fragments.
                        this.ActiveMarkerSeries.Add(fragmentSeries);

                        series = fragmentSeries;

                        break;
                    }

                // Stacked bar: the categories run along Y, so zoom is vertical only, and no
                // shared-axis flags are set.
                case VisualizationType.StackedBarChart:
                    {
                        AllowVerticalZoom = true;
                        AllowHorizontalZoom = false;

                        CPList adaptedData = this.ProcessCategoryDataColumn(data, additionalData, labels, key, title, color, numericAxisLocation);
                        CPList adaptedHighlightData = this.ProcessCategoryDataColumn(highlightedValues, additionalData, labels, key, title, color, numericAxisLocation);
                        bool is100Enabled = IsStackMode100Enabled(Settings.IsPercentageDistributed, widgetType);

                        if (this.StackedParent == null)
                        {
                            RVDataChartNumericXAxis xAxis = this.CreateNumericXAxis(formatting, numericAxisLocation);
                            RVDataChartCategoryYAxis yAxis = this.CreateCategoryYAxis(adaptedData, "Title");

                            IRVDataVisualizationNativeElement barParent = null;
                            if (is100Enabled)
                            {
                                RVDataChartStacked100BarSeries stackedParent = new RVDataChartStacked100BarSeries(this.ContextId);
                                stackedParent.SetIsTransitionInEnabled(animate);
                                stackedParent.SetMarkerThickness(2.25);
                                stackedParent.SetYAxis(yAxis);
                                stackedParent.SetXAxis(xAxis);
                                barParent = stackedParent;
                            }
                            else
                            {
                                RVDataChartStackedBarSeries stackedParent = new RVDataChartStackedBarSeries(this.ContextId);
                                stackedParent.SetIsTransitionInEnabled(animate);
                                stackedParent.SetMarkerThickness(2.25);
                                stackedParent.SetYAxis(yAxis);
                                stackedParent.SetXAxis(xAxis);
                                barParent = stackedParent;
                            }

                            // The category Y axis is always registered by the call that builds the
                            // parent.
                            DataChart.AddAxis(DashboardChartType.StackedBar, yAxis);

                            if (hasCreatedXAxis)
                            {
                                // The numeric X axis is registered only if this call created the X
                                // label settings.
                                DataChart.AddAxis(DashboardChartType.StackedColumn, xAxis);
                            }

                            DataChart.AddSeries(barParent);
                            yAxis.SetUseEnhancedIntervalManagement(true);

                            // The stacked bar parent gets only a crosshair layer here, with no
                            // category highlight layer.
                            this.AddCrosshairLayer(barParent, color);

                            this.StackedParent = (RVDataChartSeries)barParent;
                            this.StackedParent.SetItemsSource(adaptedData);
                            this.StackedParent.SetHighlightedSource(adaptedHighlightData);
                        }

                        // Stacked bar fragments get no thickness, marker outline or single-value
                        // markers, and they are not added to ActiveMarkerSeries.
                        RVDataChartStackedFragmentSeries fragmentSeries = this.CreateStackedFragmentSeries(adaptedData, null, null, "Value", title, color, animate, adaptedHighlightData);

                        if (is100Enabled)
                        {
                            ((RVDataChartStacked100BarSeries)this.StackedParent).AddSeries(fragmentSeries);
                        }
                        else
                        {
                            ((RVDataChartStackedBarSeries)this.StackedParent).AddSeries(fragmentSeries);
                        }

                        series = fragmentSeries;

                        break;
                    }

                // Stacked column: like stacked bar, with the axes swapped back to categories along
                // X.
                case VisualizationType.StackedColumnChart:
                    {
                        AllowVerticalZoom = false;
                        AllowHorizontalZoom = true;

                        // This test reads the original widget type, because the local type is
                        // already mapped to StackedColumnChart at this point.
                        if (this.WidgetWrapper.WidgetType == VisualizationType.CompositeChart)
                        {
                            UseSharedXAxis = true;
                            UseSharedYAxis = true;
                        }

                        CPList adaptedData = this.ProcessCategoryDataColumn(data, additionalData, labels, key, title, color, numericAxisLocation);
                        CPList adaptedHighlightData = this.ProcessCategoryDataColumn(highlightedValues, additionalData, labels, key, title, color, numericAxisLocation);
                        // As in the other stacked cases, this must match the mode of the existing
                        // parent.
                        bool is100Enabled = IsStackMode100Enabled(Settings.IsPercentageDistributed, widgetType);

                        if (this.StackedParent == null)
                        {
                            RVDataChartNumericYAxis yAxis = CreateNumericYAxis(formatting, numericAxisLocation);
                            RVDataChartCategoryXAxis xAxis = this.CreateCategoryXAxis(adaptedData, "Title");

                            IRVDataVisualizationNativeElement columnParent = null;
                            if (is100Enabled)
                            {
                                RVDataChartStacked100ColumnSeries stackedParent = new RVDataChartStacked100ColumnSeries(this.ContextId);
                                stackedParent.SetIsTransitionInEnabled(animate);
                                stackedParent.SetMarkerThickness(2.25);
                                stackedParent.SetXAxis(xAxis);
                                stackedParent.SetYAxis(yAxis);
                                columnParent = stackedParent;
                            }
                            else
                            {
                                RVDataChartStackedColumnSeries stackedParent = new RVDataChartStackedColumnSeries(this.ContextId);
                                stackedParent.SetIsTransitionInEnabled(animate);
                                stackedParent.SetMarkerThickness(2.25);
                                stackedParent.SetXAxis(xAxis);
                                stackedParent.SetYAxis(yAxis);
                                columnParent = stackedParent;
                            }

                            // widgetType is already mapped here, so this test always holds: the
                            // first series adds the shared x axis, in a composite chart too.
                            if (widgetType != VisualizationType.CompositeChart && hasCreatedXAxis)
                            {
                                DataChart.AddAxis(DashboardChartType.StackedColumn, xAxis);
                            }

                            // The Y axis is registered when this call created either side, so a
                            // right-located first column still adds its axis.
                            if (hasCreatedYAxisLeft || hasCreatedYAxisRight)
                            {
                                DataChart.AddAxis(DashboardChartType.StackedColumn, yAxis);
                            }

                            DataChart.AddSeries(columnParent);
                            xAxis.SetUseEnhancedIntervalManagement(true);

                            this.AddCrosshairLayer(columnParent, color);

                            this.StackedParent = (RVDataChartSeries)columnParent;
                            this.StackedParent.SetItemsSource(adaptedData);
                            this.StackedParent.SetHighlightedSource(adaptedHighlightData);
                        }

                        RVDataChartStackedFragmentSeries fragmentSeries = this.CreateStackedFragmentSeries(adaptedData, null, null, "Value", title, color, animate, adaptedHighlightData);

                        if (is100Enabled)
                        {
                            ((RVDataChartStacked100ColumnSeries)this.StackedParent).AddSeries(fragmentSeries);
                        }
                        else
                        {
                            ((RVDataChartStackedColumnSeries)this.StackedParent).AddSeries(fragmentSeries);
                        }

                        series = fragmentSeries;

                        break;
                    }

                // Step area: like the area case, but no markers are turned on for a single value.
                case VisualizationType.StepAreaChart:
                    {
                        UseSharedXAxis = true;
                        UseSharedYAxis = true;

                        AllowVerticalZoom = false;
                        AllowHorizontalZoom = true;

                        CPList adaptedData = this.ProcessCategoryDataColumn(data, additionalData, labels, key, title, color, numericAxisLocation);
                        CPList adaptedHighlightData = this.ProcessCategoryDataColumn(highlightedValues, additionalData, labels, key, title, color, numericAxisLocation);

                        RVDataChartNumericYAxis yAxis = CreateNumericYAxis(formatting, numericAxisLocation);
                        RVDataChartCategoryXAxis xAxis = this.CreateCategoryXAxis(adaptedData, "Title");

                        RVDataChartStepAreaSeries stepAreaSeries = this.CreateStepAreaSeries(adaptedData, xAxis, yAxis, "Value", title, color, Theme.WidgetBackgroundColor, animate, adaptedHighlightData);
                        stepAreaSeries.SetThickness(screenDensity);

                        if (hasCreatedXAxis)
                        {
                            DataChart.AddAxis(DashboardChartType.StepArea, xAxis);
                        }

                        if (hasCreatedYAxisLeft || hasCreatedYAxisRight)
                        {
                            DataChart.AddAxis(DashboardChartType.StepArea, yAxis);
                        }

                        DataChart.AddSeries(stepAreaSeries);
                        xAxis.SetUseEnhancedIntervalManagement(true);
                        this.ActiveMarkerSeries.Add(stepAreaSeries);

                        series = stepAreaSeries;

                        break;
                    }

                // Step line: like the line case, with its own chart type key for axis
                // registration.
                case VisualizationType.StepLineChart:
                    {
                        UseSharedXAxis = true;
                        UseSharedYAxis = true;

                        AllowVerticalZoom = false;
                        AllowHorizontalZoom = true;

                        CPList adaptedData = this.ProcessCategoryDataColumn(data, additionalData, labels, key, title, color, numericAxisLocation);
                        CPList adaptedHighlightData = this.ProcessCategoryDataColumn(highlightedValues, additionalData, labels, key, title, color, numericAxisLocation);

                        RVDataChartNumericYAxis yAxis = CreateNumericYAxis(formatting, numericAxisLocation);
                        RVDataChartCategoryXAxis xAxis = this.CreateCategoryXAxis(adaptedData, "Title");

                        RVDataChartStepLineSeries stepLineSeries = this.CreateStepLineSeries(adaptedData, xAxis, yAxis, "Value", title, color, Theme.WidgetBackgroundColor, animate, adaptedHighlightData);
                        stepLineSeries.SetThickness(screenDensity);

                        if (this.ContainsOnlyOneValue(adaptedData))
                        {
                            this.ToggleMarkersForSeries(stepLineSeries, color);
                        }

                        if (hasCreatedXAxis)
                        {
                            DataChart.AddAxis(DashboardChartType.StepLine, xAxis);
                        }

                        if (hasCreatedYAxisLeft || hasCreatedYAxisRight)
                        {
                            DataChart.AddAxis(DashboardChartType.StepLine, yAxis);
                        }

                        DataChart.AddSeries(stepLineSeries);
                        xAxis.SetUseEnhancedIntervalManagement(true);
                        this.ActiveMarkerSeries.Add(stepLineSeries);

                        series = stepLineSeries;

                        break;
                    }

                // Time series: the values are placed by date on an ordinal time axis rather than
                // by category label.
                case VisualizationType.TimeSeriesChart:
                    {
                        UseSharedXAxis = true;
                        UseSharedYAxis = true;

                        AllowVerticalZoom = false;
                        AllowHorizontalZoom = true;

                        // Time series data uses its own adapter, which takes no axis location.
                        CPList adaptedData = this.ProcessTimeSeriesDataColumn(data, additionalData, labels, key, title, color);
                        // Unlike the category cases, this case checks the highlight array for
                        // null, and adaptedHighlightData stays null when it is.
                        CPList adaptedHighlightData = null;
                        if (highlightedValues != null)
                        {
                            adaptedHighlightData = this.ProcessTimeSeriesDataColumn(highlightedValues, additionalData, labels, key, title, color);
                        }

                        RVDataChartNumericYAxis yAxis = CreateNumericYAxis(formatting, numericAxisLocation);
                        // The time axis reads the "Date" member of each adapted item.
                        RVDataChartOrdinalTimeXAxis xAxis = this.CreateOrdinalTimeXAxis(adaptedData, "Date");

                        RVDataChartLineSeries lineSeries = this.CreateLineSeries(adaptedData, xAxis, yAxis, "Value", title, color, Theme.WidgetBackgroundColor, animate, adaptedHighlightData);
                        lineSeries.SetThickness(screenDensity);

                        if (this.ContainsOnlyOneValue(adaptedData))
                        {
                            this.ToggleMarkersForSeries(lineSeries, color);
                        }

                        // Both time axes are registered only when this call created the left Y
                        // axis, so a first column on the right registers neither of them.
                        if (hasCreatedYAxisLeft)
                        {
                            DataChart.AddAxis(DashboardChartType.Line, xAxis);
                            DataChart.AddAxis(DashboardChartType.Line, yAxis);
                        }

                        DataChart.AddSeries(lineSeries);
                        xAxis.SetUseEnhancedIntervalManagement(true);
                        this.ActiveMarkerSeries.Add(lineSeries);

                        series = lineSeries;

                        break;
                    }

                // These types build nothing here. series stays null, and the layer calls after the
                // switch receive null.
                case VisualizationType.CandlestickChart:
                    {
                        break;
                    }

                // A composite chart reaches this case only if the column type converts back to
                // CompositeChart.
                case VisualizationType.CompositeChart:
                    {
                        break;
                    }

                case VisualizationType.DoughnutChart:
                    {
                        break;
                    }

                case VisualizationType.FunnelChart:
                    {
                        break;
                    }

                case VisualizationType.OHLC_Chart:
                    {
                        break;
                    }

                case VisualizationType.PieChart:
                    {
                        break;
                    }

                case VisualizationType.PolarLineChart:
                    {
                        break;
                    }

                case VisualizationType.RadialLineChart:
                    {
                        break;
                    }
            }

            ((System.Windows.Controls.NativePanel)DataChart).IsHidden = false;

            // These layers attach to the series just built: the fragment in the stacked cases, or
            // null when no case built anything.
            this.AddCategoryHighlightLayer(series, color);
            this.AddCrosshairLayer(series, color);
            // The zoom flags may have changed in the switch, so the zoom settings are applied
            // again after each series.
            this.UpdateChartZoomSettings();
        }

        /// <summary>
        /// Sets label visibility from the ShowAxisX and ShowAxisY settings. The category axis also
        /// requires labelsAreNull to be true, which means some label has text. This switch reads
        /// the widget's own type, not the per-column type. For example, a column chart with
        /// ShowAxisX on and all labels blank hides its X labels.
        /// </summary>
        protected void ToggleAxisVisibility(bool labelsAreNull)
        {
            switch (this.WidgetWrapper.WidgetType)
            {
                // All of these types place categories along X, so the label test applies to X.
                case VisualizationType.AreaChart:
                case VisualizationType.CandlestickChart:
                case VisualizationType.ColumnChart:
                case VisualizationType.LineChart:
                case VisualizationType.OHLC_Chart:
                case VisualizationType.SplineChart:
                case VisualizationType.SplineAreaChart:
                case VisualizationType.StackedAreaChart:
                case VisualizationType.StackedColumnChart:
                case VisualizationType.StepAreaChart:
                case VisualizationType.StepLineChart:
                    {
                        // Non-composite cases use YAxisLabelSettingsLeft without a null check, so
                        // the left settings must already exist.
                        this.XAxisLabelSettings.SetIsVisible(Settings.ShowAxisX && labelsAreNull);
                        this.YAxisLabelSettingsLeft.SetIsVisible(Settings.ShowAxisY);
                        break;
                    }

                // In a composite chart, either Y side may be missing depending on where its
                // columns sit, so each one is checked before use.
                case VisualizationType.CompositeChart:
                    {
                        this.XAxisLabelSettings.SetIsVisible(Settings.ShowAxisX && labelsAreNull);

                        if (this.YAxisLabelSettingsLeft != null)
                        {
                            this.YAxisLabelSettingsLeft.SetIsVisible(Settings.ShowAxisY);
                        }

                        if (this.YAxisLabelSettingsRight != null)
                        {
                            this.YAxisLabelSettingsRight.SetIsVisible(Settings.ShowAxisY);
                        }
                        break;
                    }

                // Time series X labels are dates, so they ignore the category label test.
                case VisualizationType.TimeSeriesChart:
                    {
                        this.XAxisLabelSettings.SetIsVisible(Settings.ShowAxisX);
                        this.YAxisLabelSettingsLeft.SetIsVisible(Settings.ShowAxisY);
                        break;
                    }

                // Bar types place categories along Y, so the label test moves to the Y axis.
                case VisualizationType.BarChart:
                case VisualizationType.StackedBarChart:
                    {
                        this.XAxisLabelSettings.SetIsVisible(Settings.ShowAxisX);
                        this.YAxisLabelSettingsLeft.SetIsVisible(Settings.ShowAxisY && labelsAreNull);
                        break;
                    }

                // Scatter and bubble axes are both numeric, so only the settings flags apply.
                case VisualizationType.BubbleChart:
                case VisualizationType.ScatterChart:
                    {
                        this.XAxisLabelSettings.SetIsVisible(Settings.ShowAxisX);
                        this.YAxisLabelSettingsLeft.SetIsVisible(Settings.ShowAxisY);
                        break;
                    }

                // These types have no axis labels to change here.
                case VisualizationType.DoughnutChart:
                case VisualizationType.FunnelChart:
                case VisualizationType.PieChart:
                case VisualizationType.PolarLineChart:
                case VisualizationType.RadialLineChart:
                    {
                        break;
                    }
            }
        }

        /// <summary>
        /// Statistical functions are turned off only for time series widgets.
        /// </summary>
        protected bool AreStatisticalFunctionsEnabled()
        {
            return (this.WidgetWrapper.WidgetType != VisualizationType.TimeSeriesChart);
        }

        private bool IsTimeSeries()
        {
            return (this.WidgetWrapper.WidgetType == VisualizationType.TimeSeriesChart);
        }

        /// <summary>
        /// Drilling is blocked for time series and otherwise decided by the base class. The three
        /// overrides below apply the same rule.
        /// </summary>
        public override bool CanDrillDown()
        {
            return (!this.IsTimeSeries() && base.CanDrillDown());
        }

        protected override bool CanDrillDown(IDataTableResult data, int colIndex, int rowIndex)
        {
            return (!this.IsTimeSeries() && base.CanDrillDown(data, colIndex, rowIndex));
        }

        protected override bool CanDrillUp(IDataTableResult data)
        {
            return (!this.IsTimeSeries() && base.CanDrillUp(data));
        }

        /// <summary>
        /// The tooltip items are collected for the series type that matches the widget's own type.
        /// </summary>
        protected override CPList GetTooltipItemsAtPoint(double x, double y)
        {
            VisualizationType widgetType = this.WidgetWrapper.WidgetType;
            return GetCategoryTooltipItems(x, y, GetTooltipSeriesType(widgetType));
        }

        /// <summary>
        /// Draws a forecast with the source series' brush. The background gets alpha 150 applied,
        /// and the line color applies alpha 255 to that result.
        /// </summary>
        protected override void ProcessForecastColumn(IDataTable dataTable, double[] data, object[] additionalData, object[] labels, FormattingSpec formatting, string key, string title, int index, bool animate)
        {
            var backgroundColor = ColorUtility.ApplyAlphaToColor(150, this.ResolveBrushForSeriesIndex(index));
            var color = ColorUtility.ApplyAlphaToColor(255, backgroundColor);
            ProcessColumnWithColor(dataTable, data, additionalData, labels, formatting, key, title, index, backgroundColor, color, 1, animate);
        }

        /// <summary>
        /// Draws outliers in the theme highlight color. Bar charts go through
        /// ProcessColumnWithColor, with the same color for fill and stroke. Other types get a point
        /// series on a left Y axis.
        /// </summary>
        protected override void ProcessOutliersColumn(double[] data, object[] additionalData, object[] labels, string key, string title, FormattingSpec formatting, int index, bool animate)
        {
            this.UseSharedXAxis = true;
            this.UseSharedYAxis = true;

            VisualizationType widgetType = this.WidgetWrapper.WidgetType;
            int color = Theme.HighlightColor;

            if (widgetType == VisualizationType.BarChart)
            {
                ProcessColumnWithColor(null, data, additionalData, labels, formatting, key, title, index, color, color, 1, animate);
            }
            else
            {
                // This overload takes no axis location, unlike the calls in AddSeries.
                CPList columnData = ProcessCategoryDataColumn(data, additionalData, labels, key, title, color);

                RVDataChartNumericYAxis yAxis = CreateNumericYAxis(formatting, RVDataChartNumericAxisLocation.Left);

                // Time series outliers need an ordinal time X axis so that their points line up
                // with the dated main series.
                if (widgetType != VisualizationType.TimeSeriesChart)
                {
                    RVDataChartCategoryXAxis xAxis = this.CreateCategoryXAxis(columnData, "Title");
                    RVDataChartPointSeries pointSeries = this.CreatePointSeries(columnData, xAxis, yAxis, "Value", title, color, animate);

                    // Only the point series is added; its axes are not registered with AddAxis.
                    this.DataChart.AddSeries(pointSeries);
                    xAxis.SetUseEnhancedIntervalManagement(true);
                }
                else
                {
                    RVDataChartOrdinalTimeXAxis xAxis = this.CreateOrdinalTimeXAxis(columnData, "Title");
                    RVDataChartPointSeries pointSeries = this.CreatePointSeries(columnData, xAxis, yAxis, "Value", title, color, animate);

                    this.DataChart.AddSeries(pointSeries);
                    xAxis.SetUseEnhancedIntervalManagement(true);
                }
            }
        }

        /// <summary>
        /// Draws a band between the lower and upper values, in the source series' color with alpha
        /// 150. It does nothing for widget types that do not support forecast ranges.
        /// </summary>
        protected override void ProcessRangeColumn(double[] lowerData, double[] upperData, object[] additionalData, object[] labels, string key, string title, FormattingSpec formatting, int srcSeriesIndex, bool animate)
        {
            if (!this.WidgetWrapper.WidgetType.IsForecastRangeSupportedInVisualization())
            {
                return;
            }

            this.UseSharedXAxis = true;
            this.UseSharedYAxis = true;

            int backgroundColor = ColorUtility.ApplyAlphaToColor(150, this.ResolveBrushForSeriesIndex(srcSeriesIndex));

            // Each adapted item carries the "LowValue" and "HighValue" members that the range
            // series reads below.
            CPList columnData = ProcessRangeDataColumn(lowerData, upperData, additionalData, labels, key, title, backgroundColor);

            RVDataChartNumericYAxis yAxis = CreateNumericYAxis(formatting, RVDataChartNumericAxisLocation.Left);

            // Time series ranges use the "Date" ordinal axis, and all other types use the "Title"
            // category axis, matching AddSeries.
            if (this.WidgetWrapper.WidgetType == VisualizationType.TimeSeriesChart)
            {
                RVDataChartOrdinalTimeXAxis xAxis = this.CreateOrdinalTimeXAxis(columnData, "Date");
                RVDataChartRangeAreaSeries rangeainSeries = this.CreateRangeAreaSeries(columnData, xAxis, yAxis, "LowValue", "HighValue", title, backgroundColor, animate);

                this.DataChart.AddSeries(rangeainSeries);
                xAxis.SetUseEnhancedIntervalManagement(true);
            }
            else
            {
                RVDataChartCategoryXAxis xAxis = this.CreateCategoryXAxis(columnData, "Title");
                RVDataChartRangeAreaSeries rangeainSeries = this.CreateRangeAreaSeries(columnData, xAxis, yAxis, "LowValue", "HighValue", title, backgroundColor, animate);

                this.DataChart.AddSeries(rangeainSeries);
                xAxis.SetUseEnhancedIntervalManagement(true);
            }
        }

        /// <summary>
        /// The additional data for each series comes from the cells of column 0 of the result.
        /// </summary>
        protected override object[] ResolveAdditionalData(IDataTableResult data)
        {
            return DataTableResultHelper.GetCellsForColumnAtIndex(data, 0);
        }

        /// <summary>
        /// The base state update runs first, and then the zoom settings are reapplied for the new
        /// state.
        /// </summary>
        public override void StateChanged()
        {
            base.StateChanged();

            this.UpdateChartZoomSettings();

            // The chart is flushed only when the widget is both maximized and exporting.
            if (this.IsMaximized && this.IsExporting)
            {
                DataChart.Flush();
            }
        }

        /// <summary>
        /// Decides whether a tooltip should show by finding the smallest vertical distance from the
        /// pointer to any non-spacer item. For example, items at Y 40 and 200 with the pointer at
        /// 150 give distances 110 and 50, so 50 is compared against the densified limit.
        /// </summary>
        protected override bool IsPointerNearDataPoint(double pointerX, double pointerY, Object tooltipItems)
        {
            // Anything that is not a CPList is not filtered, so the tooltip is allowed.
            if (!(tooltipItems is CPList))
            {
                return true;
            }

            CPList dataTooltipItems = (CPList)tooltipItems;
            double minDistance = Double.MaxValue;

            for (int i = 0; i < dataTooltipItems.Count; i++)
            {
                Object tooltipItem = dataTooltipItems[i];
                if (tooltipItem is TooltipItem)
                {
                    TooltipItem dataPointTooltipItem = (TooltipItem)tooltipItem;
                    // Spacer items have no data point and are skipped.
                    if (!dataPointTooltipItem.isSpacer)
                    {
                        double y;

                        VisualizationType type = this.WidgetWrapper.WidgetType;
                        if (type == VisualizationType.StackedColumnChart || type == VisualizationType.ColumnChart)
                        {
                            // Inside of stacked column & standard column chart, it doesn't matter how far away the pointer is from a
                            // datapoint. This will make sure we only show a single tooltip item per column. 
                            if (pointerY > dataPointTooltipItem.point.Y)
                            {
                                // For columns, a pointer whose Y is greater than the point's Y
                                // counts as distance 0. For example, a point at 120 with the
                                // pointer at 300 gives 0, and the pointer at 50 gives 70.
                                y = 0;
                            }
                            else
                            {
                                y = Math.Abs(pointerY - dataPointTooltipItem.point.Y);
                            }
                        }
                        else
                        {
                            y = Math.Abs(pointerY - dataPointTooltipItem.point.Y);
                        }

                        if (y < minDistance)
                        {
                            minDistance = y;
                        }
                    }
                }
            }

            // Max value means we could not find a valid y-distance within the data (null data probably)
            // Otherwise, make sure the user is hovering within 100 of the closest datapoint on the y-axis.
            return minDistance == double.MaxValue || minDistance < NativeUIUtility.Utility().Densify(100);
        }

        /// <summary>
        /// Dedicated callout lanes are used only in embedded mode, for bar or column charts, and
        /// only while the category overlap is still at its default value.
        /// </summary>
        protected override bool CalloutLayerShouldUseDedicatedLanes(VisualizationType type)
        {
            return SdkUtility.IsEmbedded() && (type == VisualizationType.BarChart || type == VisualizationType.ColumnChart) && Settings.CategoryAxisOverlap == ChartVisualizationSettings.CATEGORY_AXIS_OVERLAY_DEFAULT;
        }
    }
}
