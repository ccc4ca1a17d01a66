/*
 * Converts a WorksheetChart from the extended chart family (box-and-whisker, funnel, Pareto,
 * histogram, waterfall, treemap, sunburst, region map) into a CT_ChartSpaceEx object graph and
 * writes it through the given part manager and XML writer. Save first checks that the series match
 * the chart type, then builds the chart data block. In that block each series with explicitly set
 * values gets a numbered CT_Data, whose formulas come from the save manager's
 * ChartExNamedReferenceMap. Each series is then converted and linked to its data block by that
 * number, and to any owner series by collection position. Titles, legend, area fills and axes are
 * added last, and then the root element is saved. The helpers are static and share no state beyond
 * that map and the sheet, which is passed on to the ChartSerializer shape and text helpers.
 */
using System;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.Excel.Charts;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
	/// <summary>
	/// You can use this class to serialize a <see cref="WorksheetChart"/> into 
	/// the provided XML serialization wrapper.
	/// </summary>
	internal class ChartExSerializer
	{
		/// <summary>
		/// Stores the sheet that owns the chart; Save reads its Workbook and passes it to every
		/// shape and text helper.
		/// </summary>
		public ChartExSerializer(Sheet sheet)
		{
			this.Sheet = sheet;
        }

        #region Properties

        /// <summary>
        /// May be null; in that case Save returns after validation without writing anything,
        /// because no workbook can be found.
        /// </summary>
        public Sheet Sheet { get; private set; }

        #endregion  // Properties

        #region Methods

        #region Save

        /// <summary>
        /// Builds the whole chartEx document in a fixed order: validate series, build the data
        /// block, then title, fills, legend, series, axes, and finally save. The data block must
        /// exist before the series are converted, because each series looks itself up in
        /// DataBySeries to get its DataId.
        /// </summary>
        public void Save(WorksheetChart igChart, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer)
        {
            // A null chart writes nothing and is not validated.
            if (igChart == null)
            {
                return;
            }
            // Runs before the workbook check, so a chart whose series do not fit its type throws
            // even when the sheet or workbook is missing.
            VerifySeries(igChart);

            Sheet sheet = this.Sheet;
            Workbook workbook = sheet != null ? sheet.Workbook : null;
            if (workbook == null)
            {
                return;
            }

            #region New
            CT_ChartSpaceEx chartSpace = new CT_ChartSpaceEx();
            // The map is read here and not filled. A series formula that has no entry in it is
            // silently left out of the data block and the series text.
            Dictionary<Formula, string> namedReferenceMap = saveManager.ChartExNamedReferenceMap;
            chartSpace.ChartData = To_CT_ChartData(igChart, namedReferenceMap);


            chartSpace.Chart = new CT_ChartEx();
            if (igChart.ChartTitle != null)
            {
                chartSpace.Chart.Title = To_CT_ChartTitle(igChart.ChartTitle, sheet);
            }
            chartSpace.Chart.PlotArea = new CT_PlotAreaEx();
            chartSpace.Chart.PlotArea.PlotAreaRegion = new CT_PlotAreaRegion();
            // Chart area formatting goes on the chart space itself; shape properties are written
            // only when a fill or a border is present.
            ChartFillBase fill1 = igChart.ChartArea.Fill;
            ChartBorder border1 = igChart.ChartArea.Border;
            if (fill1 != null || border1 != null)
            {
                chartSpace.SpPr = ChartSerializer.To_CT_ShapeProperties_DML(sheet, fill1, border1, null);
            }

            // Plot area formatting is placed on a PlotSurface inside the plot area region, and
            // only when a fill or a border exists.
            ChartFillBase fill = igChart.PlotArea.Fill;
            ChartBorder border = igChart.PlotArea.Border;
            if (fill != null || border != null)
            {
                CT_PlotSurface plotSurface = new CT_PlotSurface()
                {
                    SpPr = ChartSerializer.To_CT_ShapeProperties_DML(sheet, fill, border, null)
                };
                chartSpace.Chart.PlotArea.PlotAreaRegion.PlotSurface = plotSurface;
            }
            if (igChart.Legend != null)
            {
                chartSpace.Chart.Legend = To_CT_LegendEx(igChart.Legend, sheet);
            }


            // Series are added after the legend. Each series carries the DataId assigned in
            // To_CT_ChartData and the OwnerIdx resolved against the other series.
            IEnumerable<CT_Series> series = To_CT_Series_List(igChart, chartSpace.ChartData, sheet, saveManager);
            foreach (CT_Series series1 in series)
            {
                chartSpace.Chart.PlotArea.PlotAreaRegion.Series.Add(series1);
            }

            // Axes are filled in after the series are in place. The axis ids a series references
            // (see GetAxisId) come from the same chart axes.
            ChartExExtensions.InitializeFrom(chartSpace.Chart.PlotArea.Axes, igChart, sheet, saveManager);
            // Serialize the root ChartSpace element.
            chartSpace.Save(partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2014/chartex/chartSpace");

            #endregion New
        }
        #endregion // Save

        #region HELPERS

        #region To_CT_Series_List

        /// <summary>
        /// Converts every series in collection order, passing its position as the serialization
        /// index. It then makes a second pass to set owner links, because an owner may come later
        /// in the collection than the series that points to it. A series that appears twice in the
        /// collection makes the dictionary Add throw.
        /// </summary>
        private static IEnumerable<CT_Series> To_CT_Series_List(WorksheetChart igChart,
             CT_ChartData chartData,
             Sheet sheet, WorkbookSaveManager saveManager)
        {
            Dictionary<Series, CT_Series> serResults = new Dictionary<Series, CT_Series>();

            // First pass: every series must be converted before any owner link can be resolved.
            for (int i = 0; i < igChart.SeriesCollection.Count; i++)
            {
                Series igSeries = igChart.SeriesCollection[i];

                CT_Series toReturn = To_CT_Series(igSeries, i,
                    chartData,
                    sheet,
                    saveManager);

                serResults.Add(igSeries, toReturn);
            }

            // Second pass: a series with an OwningSeries gets OwnerIdx set to the owner's
            // collection position. For example, a Pareto line series owned by the column series at
            // position 0 gets OwnerIdx 0. The link is skipped when either side has no serialized
            // result.
            foreach (Series igSeries in igChart.SeriesCollection)
            {
                if (igSeries.OwningSeries != null)
                {
                    CT_Series serializedSeries = null;
                    CT_Series serializedOwningSeries = null;
                    serResults.TryGetValue(igSeries, out serializedSeries);
                    serResults.TryGetValue(igSeries.OwningSeries, out serializedOwningSeries);

                    if (serializedSeries != null && serializedOwningSeries != null)
                        serializedSeries.OwnerIdx = (uint)serializedOwningSeries.SerializationIndex;
                }
            }
            return serResults.Values;
        }

        #endregion // To_CT_Series_List

        #region To_CT_Series 
        /// <summary>
        /// Builds one series element. It sets the layout id from the series chart type and the link
        /// to its data block, then adds the axis id, name formula, outline and fill, per-point
        /// formatting, data labels and layout properties. Region map settings are added last
        /// because they write into LayoutPr, which is created earlier in this method.
        /// </summary>
        private static CT_Series To_CT_Series(Series igSeries, int index, CT_ChartData chartData, Sheet sheet, WorkbookSaveManager saveManager)
        {
            if (igSeries == null)
            {
                return null;
            }

            WorksheetChart chart = igSeries.Chart;

            uint? dataId = null;
            CT_Data data = null;
            // Series without explicitly set X values or values get no CT_Data in To_CT_ChartData,
            // so they are written without a DataId.
            if (chartData.DataBySeries.TryGetValue(igSeries, out data))
            {
                dataId = data.Id;
            }

            CT_Series series = new CT_Series()
            {
                LayoutId = igSeries.ChartType.To_ST_SeriesLayout(),
                SerializationIndex = index
            };
            if (dataId != null)
                series.DataId = new CT_DataId() { Val = dataId.Value };

            // Only some chart types yield an axis id; otherwise the series lists no axis.
            ST_AxisId? axisId = GetAxisId(igSeries, chart);
            if (axisId != null)
                series.AxisIds.Add(axisId.Value);

            // series name, x-values, values
            SeriesName igSeriesName = igSeries.Name;
            if (igSeriesName != null)
            {
                // The name is written as a column-direction formula pointing at the named
                // reference. A name without a formula, or whose formula is not in the map, leaves
                // Tx unset.
                if (igSeriesName._formula != null)
                {
                    string namedRef = null;
                    if (saveManager.ChartExNamedReferenceMap.TryGetValue((Formula)igSeriesName._formula, out namedRef))
                    {
#pragma warning disable 436
                        series.Tx = new CT_Text()
                        {
                            TxData = new CT_TextData()
                            {
                                F =
                               new CT_Formula()
                               {
                                   Dir = ST_FormulaDirection.col,
                                   Value = namedRef
                               }
                            }
                        };
#pragma warning restore 436                        
                    }
                }
            }

            // serialize ChartFillBase properties referenced via <c:spPr>
            ChartFillBase igFill = igSeries.Fill;
            ChartLineBase igBorder;
            // Chart types that use a line fill take their outline from Line; the others take it
            // from Border.
            if (ChartExDeserializer.UsesLineFill(igSeries.ChartType))
                igBorder = igSeries.Line;
            else
                igBorder = igSeries.Border;
            if (igFill != null || igBorder != null)
            {
                series.SpPr = ChartSerializer.To_CT_ShapeProperties_DML(sheet, igFill, igBorder, null);
            }

            // serialize Series Layout Props
            series.LayoutPr = To_CT_SeriesLayoutProperties(igSeries, chart.ChartType, sheet);

            // Only points with their own fill or border get a CT_DataPoint, and Idx keeps the
            // point's position. For example, with five points and formatting only on points 1 and
            // 3, the entries are Idx 1 and Idx 3.
            for (int i = 0; i < igSeries.DataPointCollection.Count; i++)
            {
                DataPoint igDataPoint = igSeries.DataPointCollection[i];

                // Serialize ChartFillBase properties referenced via <c:spPr>
                if (igDataPoint.Fill != null ||
                    igDataPoint.Border != null)
                {
                    CT_DataPoint dataPoint = new CT_DataPoint()
                    {
                        Idx = (uint)i,
                        SpPr = ChartSerializer.To_CT_ShapeProperties_DML(sheet, igDataPoint.Fill, igDataPoint.Border, null)
                    };

                    series.DataPoints.Add(dataPoint);
                }
            }

            // Series-level labels, the hidden-label list and the per-point label overrides are all
            // written only when ShowDataLabels is set. Otherwise per-point labels are dropped as
            // well.
            if (igSeries.ShowDataLabels)
            {
                SeriesDataLabels igDataLabel = igSeries.DataLabels;

                // The label position is first resolved against the series chart type and then
                // mapped to the schema's position value.
                series.DataLabels = new CT_DataLabels()
                {
                    Pos = DMLChartExtensions
                    .ResolveForChartType(igSeries.DataLabels.LabelPosition, igSeries.ChartType)
                    .To_ST_DataLabelPos(),
                    NumFmt = To_CT_NumberFormat(igDataLabel.NumberFormat, igDataLabel.NumberFormatLinked),
                    Visibility = To_CT_DataLabelVisibilities(igDataLabel),
                    Separator = igDataLabel.Separator
                };

                CT_TextBodyProperties_DML bodyProps = ChartSerializer.To_CT_TextBodyProperties_DML(sheet,
                    igDataLabel.Rotation,
                    igDataLabel.HorizontalOverflow,
                    igDataLabel.VerticalOverflow,
                    igDataLabel.TextDirection,
                    igDataLabel.WrapText,
                    igDataLabel.VerticalAlignment);

                series.DataLabels.TxPr = ChartSerializer.To_CT_TxPr(sheet,
                    bodyProps,
                    igDataLabel.DefaultFont,
                    null,
                    igDataLabel.ReadingOrder);

                // serialize ChartFillBase properties referenced via <c:spPr>
                ChartFillBase labelFill = igDataLabel.Fill;
                ChartBorder labelBorder = igDataLabel.Border;
                if (labelFill != null || labelBorder != null)
                {
                    series.DataLabels.SpPr = ChartSerializer.To_CT_ShapeProperties_DML(sheet, labelFill, labelBorder, null);
                }

                // Scan all the datapoints for any deleted data labels and record them 
                // as hidden labels in the series
                List<int> hiddenList = null;
                // Collects the positions of points whose own label is marked deleted. For example,
                // deleted labels on points 0 and 4 yield hidden entries 0 and 4.
                for (int i = 0; i < igSeries.DataPointCollection.Count; i++)
                {
                    DataPoint point = igSeries.DataPointCollection[i];

                    DataLabel label = point.DataLabel;

                    if (label != null && label.IsDeleted)
                    {
                        if (hiddenList == null)
                            hiddenList = new List<int>();

                        hiddenList.Add(i);
                    }
                }

                if (hiddenList != null &&
                    hiddenList.Count > 0)
                {
                    foreach (int idx in hiddenList)
                    {
                        series.DataLabels.HiddenDataLabels.Add(new CT_DataLabelHidden() { Idx = (uint)idx });
                    }
                }

                // Every point that has a DataLabel object gets its own label entry, including
                // points whose label was also listed as hidden above.
                for (int i = 0; i < igSeries.DataPointCollection.Count; i++)
                {
                    DataPoint point = igSeries.DataPointCollection[i];
                    DataLabel igLabel = point.DataLabel;

                    if (igLabel != null)
                    {
                        CT_DataLabel dataLabel = To_CT_DataLabel(igLabel, igSeries, i, sheet);
                        series.DataLabels.DataLabels.Add(dataLabel);
                    }
                }
            }

            // ********** We support Geo map only right now.
            if (igSeries.ChartType == ChartType.RegionMap)
            {
                SerializeGeoMapSettings(igSeries, series, sheet, saveManager);
            }

            return series;
        }
        #endregion // To_CT_Series

        #region SerializeGeoMapSettings
        /// <summary>
        /// Writes region map options into the series. When the series has no map settings,
        /// GeographicMapSettings.CreateDefault supplies the values. This requires series.LayoutPr
        /// to be non-null, which holds for RegionMap series because To_CT_SeriesLayoutProperties
        /// returns a fresh object for that type.
        /// </summary>
        private static void SerializeGeoMapSettings(
            Series igSeries,
            CT_Series series, Sheet sheet, WorkbookSaveManager saveManager)
        {
            if (igSeries == null || series == null)
                return;

            GeographicMapSettings ms = igSeries.GeographicMapSettings;
            if (ms == null)
            {
                ms = GeographicMapSettings.CreateDefault();
            }

            series.LayoutPr.RegionLabelLayout = new CT_RegionLabelLayout()
            {
                Val = ChartExExtensions.To_ST_RegionLabelLayout(ms.Labels)
            };

            // Without a Colors object, no colour positions or value colours are written.
            if (ms.Colors != null)
            {
                // A diverging colour scheme is marked by a position count of 3; other schemes
                // write no position element.
                if (ms.Colors.SeriesColor == GeographicMapSeriesColor.Diverging)
                {
                    series.ValueColorPositions = new CT_ValueColorPositions()
                    {
                        Count = 3
                    };
                }

                WorkbookColorInfo minColor = ms.Colors.Minimum;
                WorkbookColorInfo midColor = ms.Colors.Midpoint;
                WorkbookColorInfo maxColor = ms.Colors.Maximum;

                // ValueColors is created only if at least one of the three colours is set, and
                // each colour is then written on its own. For example, a scheme with only minimum
                // and maximum colours has no MidColor.
                if (minColor != null || midColor != null || maxColor != null)
                {
                    series.ValueColors = new CT_ValueColors();

                    if (minColor != null)
                    {
                        series.ValueColors.MinColor = new CT_SolidColorFillProperties();
                        series.ValueColors.MinColor.Group.InitializeFrom(minColor, sheet);
                    }
                    if (midColor != null)
                    {
                        series.ValueColors.MidColor = new CT_SolidColorFillProperties();
                        series.ValueColors.MidColor.Group.InitializeFrom(midColor, sheet);
                    }
                    if (maxColor != null)
                    {
                        series.ValueColors.MaxColor = new CT_SolidColorFillProperties();
                        series.ValueColors.MaxColor.Group.InitializeFrom(maxColor, sheet);
                    }
                }
            }

            // The geo cache is written with no binary data, an empty Clear element and the
            // provider name from the settings.
            series.LayoutPr.Geography = new CT_Geography()
            {
                Attribution = ms.Attribution,
                CultureLanguage = ms.CultureLanguage,
                CultureRegion = ms.CultureRegion,
                GeoCache = new CT_GeoCache()
                {
                    Binary = null,
                    Clear = new CT_Clear(),
                    Provider = ms.Provider
                }
            };

            // Projection and viewed area are optional and are written only when the settings hold
            // a value.
            if (ms.Projection.HasValue)
                series.LayoutPr.Geography.ProjectionType = ChartExExtensions.To_ST_GeoProjectionType(ms.Projection.Value);
            if (ms.Area.HasValue)
                series.LayoutPr.Geography.ViewedRegionType = ChartExExtensions.To_ST_GeoMappingLevel(ms.Area.Value);
        }
        #endregion  // SerializeGeoMapSettings

        #region GetAxisId

        /// <summary>
        /// Chooses an axis id from the chart's type, not the series type. Box-and-whisker, funnel,
        /// Pareto, histogram and waterfall charts use the id of the series' own Axis. Region maps
        /// and every type not listed return null, so no axis id is written.
        /// </summary>
        private static ST_AxisId? GetAxisId(Series igSeries, WorksheetChart igChart)
        {
            int? axisId = null;
            switch (igChart.ChartType)
            {
                case ChartType.BoxAndWhisker:
                case ChartType.Funnel:
                case ChartType.Pareto:
                case ChartType.Histogram:
                case ChartType.Waterfall:
                    axisId = igSeries.Axis.AxisID;
                    break;
                case ChartType.RegionMap:
                    break;
            }

            if (axisId != null)
                return new ST_AxisId() { Value = (uint)axisId };
            return null;
        }
        #endregion // GetAxisId

        #region To/From XLDoc

        #region To_CT_NumberFormat
        /// <summary>
        /// Wraps a format code and its linked flag; a null format code is passed through as is.
        /// </summary>
        private static CT_NumberFormat To_CT_NumberFormat(string format, bool sourceLinked)
        {
            return new CT_NumberFormat()
            {
                FormatCode = format,
                SourceLinked = sourceLinked
            };
        }
        #endregion // To_CT_NumberFormat

        #region To_DataLabel
        /// <summary>
        /// Builds the override for the label of the point at the given index. It has the same
        /// position, number format, visibility and separator fields as the series-level labels,
        /// plus its own text, fill and border.
        /// </summary>
        private static CT_DataLabel To_CT_DataLabel(DataLabel igDataLabel, Series igSeries, int index, Sheet sheet)
        {
            if (igDataLabel == null)
            {
                return null;
            }

            CT_DataLabel label = new CT_DataLabel()
            {
                Idx = (uint)index,
                Pos = DMLChartExtensions
                .ResolveForChartType(igDataLabel.LabelPosition, igSeries.ChartType)
                .To_ST_DataLabelPos(),
                NumFmt = To_CT_NumberFormat(igDataLabel.NumberFormat, igDataLabel.NumberFormatLinked),
                Visibility = To_CT_DataLabelVisibilities(igDataLabel),
                Separator = igDataLabel.Separator
            };

            // serialize ChartFillBase properties referenced via <c:spPr>
            ChartFillBase igFill = igDataLabel.Fill;
            ChartBorder igBorder = igDataLabel.Border;
            if (igFill != null || igBorder != null)
            {
                label.SpPr = ChartSerializer.To_CT_ShapeProperties_DML(sheet, igFill, igBorder, null);
            }

            CT_TextBodyProperties_DML bodyProps = ChartSerializer.To_CT_TextBodyProperties_DML(sheet, igDataLabel.Rotation, igDataLabel.HorizontalOverflow, igDataLabel.VerticalOverflow, igDataLabel.TextDirection, igDataLabel.WrapText, igDataLabel.VerticalAlignment);
            // When the body properties exist, shape autofit is switched on in them before the text
            // body is built.
            if (bodyProps != null)
            {
                bodyProps.Group1.SpAutoFit = new CT_TextShapeAutofit();
            }
            // Unlike the series-level labels, this passes the label's own Text, so a point label
            // can carry custom text.
            label.TxPr = ChartSerializer.To_CT_TextBody_DML(bodyProps, igDataLabel.DefaultFont, igDataLabel.Text, igDataLabel.ReadingOrder, sheet, null, false);

            // Need to initialize lstStyle
            if (label.TxPr != null)
                label.TxPr.LstStyle = new CT_TextListStyle_DML();

            return label;
        }
        #endregion // To_CT_DataLabel

        #region To_CT_DataLabelVisibilities
        /// <summary>
        /// Maps the three show flags to the schema booleans. A flag at its zero value is left
        /// unset, any other value is written as true only when it equals True. For a per-point
        /// label with all three flags at zero, the method returns null and no visibility element is
        /// written. Series-level labels always get an object, even if it is empty.
        /// </summary>
        private static CT_DataLabelVisibilities To_CT_DataLabelVisibilities(DataLabel igDataLabel)
        {
            if (igDataLabel == null)
            {
                return null;
            }

            SeriesDataLabels seriesLabel = igDataLabel as SeriesDataLabels;

            if (null == seriesLabel && igDataLabel.ShowCategoryName == 0 &&
                igDataLabel.ShowSeriesName == 0 &&
                igDataLabel.ShowValue == 0)
                return null;

            CT_DataLabelVisibilities visibilities = new CT_DataLabelVisibilities();

            if (igDataLabel.ShowCategoryName != 0)
                visibilities.CategoryName = igDataLabel.ShowCategoryName == ExcelDefaultableBoolean.True;

            if (igDataLabel.ShowSeriesName != 0)
                visibilities.SeriesName = igDataLabel.ShowSeriesName == ExcelDefaultableBoolean.True;

            if (igDataLabel.ShowValue != 0)
                visibilities.Value = igDataLabel.ShowValue == ExcelDefaultableBoolean.True;

            return visibilities;
        }
        #endregion // To_CT_DataLabelVisibilities

        #region To_CT_SeriesLayoutProperties 
        /// <summary>
        /// Creates layout properties according to the series type. Box-and-whisker gets visibility
        /// and quartile settings, clustered columns get binning or aggregation, treemap gets parent
        /// label layout, and waterfall gets connector and subtotal settings. Funnel returns null.
        /// Pareto, histogram, sunburst and all other types get an empty object.
        /// </summary>
        private static CT_SeriesLayoutProperties To_CT_SeriesLayoutProperties(Series igSeries, ChartType chartChartType, Sheet sheet)
        {
            WorksheetChart.IsChartEx(chartChartType);

            CT_SeriesLayoutProperties layoutProperties = new CT_SeriesLayoutProperties();

            ChartType seriesType = igSeries.ChartType;
            switch (seriesType)
            {
                case ChartType.BoxAndWhisker:
                    // When the series has no box settings, the defaults are no mean line, mean
                    // markers shown, inner points hidden and outliers shown.
                    BoxAndWhiskerSettings boxSettings = igSeries.BoxAndWhiskerSettings;
                    bool showMeanLine = boxSettings != null ? boxSettings.ShowMeanLine : false;
                    bool showMeanMarker = boxSettings != null ? boxSettings.ShowMeanMarkers : true;
                    bool showInnerPoints = boxSettings != null ? boxSettings.ShowInnerPoints : false;
                    bool showOutlierPoints = boxSettings != null ? boxSettings.ShowOutlierPoints : true;
                    layoutProperties.Visibility = new CT_SeriesElementVisibilities()
                    {
                        MeanLine = showMeanLine,
                        MeanMarker = showMeanMarker,
                        Nonoutliers = showInnerPoints,
                        Outliers = showOutlierPoints
                    };
                    // Only InclusiveMedian maps to inclusive; every other choice, including
                    // missing settings, is written as exclusive.
                    ST_QuartileMethod quartileMethod = boxSettings != null && boxSettings.QuartileCalculation == QuartileCalculation.InclusiveMedian
                        ? ST_QuartileMethod.inclusive
                        : ST_QuartileMethod.exclusive;
                    layoutProperties.Statistics = new CT_Statistics()
                    {
                        QuartileMethod = quartileMethod
                    };

                    break;
                case ChartType.ColumnClustered:
                    // A clustered column series with binning settings is written as a binned
                    // histogram series. Without them it gets an empty Aggregation element instead.
                    CategoryAxisBinning igBinning = igSeries.AxisBinning;
                    if (igBinning != null)
                    {
                        layoutProperties.Binning = new CT_Binning();

                        // Any side other than Left is written as right-closed.
                        layoutProperties.Binning.IntervalClosed = igBinning.IntervalClosedSide == IntervalClosedSide.Left
                            ? ST_IntervalClosedSide.l
                            : ST_IntervalClosedSide.r;

                        if (igBinning.BinWidth != null)
                            layoutProperties.Binning.BinSize = (double)(igBinning.BinWidth);

                        if (igBinning.NumberOfBins != null)
                            layoutProperties.Binning.BinCount = (uint)igBinning.NumberOfBins.Value;

                        // An explicit overflow threshold is written as a value. If there is no
                        // threshold but the overflow bin is on, an ST_DoubleOrAutomatic without a
                        // value is written. With neither, the element is omitted. Underflow below
                        // follows the same rule.
                        if (igBinning.OverflowThreshold != null)
                            layoutProperties.Binning.Overflow = new ST_DoubleOrAutomatic()
                            {
                                Value = igBinning.OverflowThreshold
                            };
                        else if (igBinning.Overflow)
                            layoutProperties.Binning.Overflow = new ST_DoubleOrAutomatic();

                        if (igBinning.UnderflowThreshold != null)
                            layoutProperties.Binning.Underflow = new ST_DoubleOrAutomatic()
                            {
                                Value = igBinning.UnderflowThreshold
                            };
                        else if (igBinning.Underflow)
                            layoutProperties.Binning.Underflow = new ST_DoubleOrAutomatic();
                    }
                    else
                    {
                        layoutProperties.Aggregation = new CT_Aggregation();
                    }
                    break;
                case ChartType.Treemap:
                    layoutProperties.ParentLabelLayout = new CT_ParentLabelLayout()
                    {
                        Val = igSeries.DataLabels.ParentLabelLayout.To_ST_ParentLabelLayout()
                    };
                    break;
                case ChartType.Waterfall:
                    layoutProperties.Visibility = new CT_SeriesElementVisibilities()
                    {
                        ConnectorLines = igSeries.ShowWaterfallConnectorLines
                    };
                    // First checks whether any point is a total, so that the Subtotals element is
                    // created only when at least one index will be added.
                    bool hasTotals = false;
                    for (int i = 0; i < igSeries.DataPointCollection.Count; i++)
                    {
                        DataPoint igDataPoint = igSeries.DataPointCollection[i];
                        if (igDataPoint.SetAsTotal)
                        {
                            hasTotals = true;
                            break;
                        }
                    }
                    if (hasTotals)
                    {
                        layoutProperties.Subtotals = new CT_Subtotals();

                        // Add indexes now since the first element may be omitted
                        for (int i = 0; i < igSeries.DataPointCollection.Count; i++)
                        {
                            DataPoint igDataPoint = igSeries.DataPointCollection[i];
                            if (igDataPoint.SetAsTotal)
                                layoutProperties.Subtotals.Idx.Add((uint)i);
                        }
                    }

                    break;
                case ChartType.Funnel:
                    layoutProperties = null;
                    break;
                case ChartType.Pareto:
                    break;
                case ChartType.Histogram:
                    break;
                case ChartType.Sunburst:
                    break;
            }

            return layoutProperties;
        }
        #endregion // To_CT_SeriesLayoutProperties

        #region To_CT_ChartTitle 
        /// <summary>
        /// Chart titles carry overlay, side position and alignment. Position and alignment are
        /// always set, falling back to top/centre for positions that have no mapping.
        /// </summary>
        private static CT_ChartTitle To_CT_ChartTitle(ChartTitle igTitle, Sheet sheet)
        {
            if (igTitle == null)
            {
                return null;
            }
            CT_ChartTitle title = new CT_ChartTitle() { Overlay = igTitle.Overlay };
            ST_SidePos pos;
            ST_PosAlign align;
            FromElementPosition(igTitle.Position, out pos, out align);
            title.Pos = new ST_SidePos?(pos);
            title.Align = new ST_PosAlign?(align);
            InitializeTitle(title, igTitle, sheet, false);
            return title;
        }
        #endregion // To_CT_ChartTitle 

        #region To_CT_AxisTitle 
        /// <summary>
        /// Axis titles carry no position or overlay; only the shared text and shape properties from
        /// InitializeTitle are written.
        /// </summary>
        public static CT_AxisTitle To_CT_AxisTitle(ChartTitle igTitle, Sheet sheet)
        {
            if (igTitle == null)
            {
                return null;
            }
            CT_AxisTitle title = new CT_AxisTitle();
            InitializeTitle(title, igTitle, sheet, true);
            return title;
        }
        #endregion // To_CT_AxisTitle

        #region InitializeTitle
        /// <summary>
        /// Fills in shape properties and rich text for a chart or axis title. A title whose
        /// ShouldSerialize returns false keeps only what the caller already set.
        /// </summary>
        private static void InitializeTitle(ChartExTitleBase title, ChartTitle igTitle, Sheet sheet, bool isAxisTitle)
        {
            if (title == null || igTitle == null)
                return;

            if (!igTitle.ShouldSerialize())
                return;

            title.SpPr = ChartSerializer.To_CT_ShapeProperties_DML(sheet, igTitle.Fill, igTitle.Border, null);

            CT_TextBodyProperties_DML bodyProps = ChartSerializer.To_CT_TextBodyProperties_DML(sheet, igTitle.Rotation, igTitle.HorizontalOverflow, igTitle.VerticalOverflow, igTitle.TextDirection, igTitle.WrapText, igTitle.VerticalAlignment);
            // Uses the resolved default font rather than a raw font setting, so the rich text
            // always receives a font object to write from.
            IWorkbookFont defaultFont = igTitle.DefaultFontResolved;
            title.Tx = new CT_Text()
            {
                // Populate the Rich property.
                Rich = ChartSerializer.To_CT_TextBody_DML(bodyProps, defaultFont, igTitle.Text, igTitle.ReadingOrder, sheet, null, false)
            };

            return;
        }
        #endregion // InitializeTitle

        #region FromElementPosition
        /// <summary>
        /// Splits one ElementPosition into a side and an alignment along that side. For example,
        /// BottomRight becomes bottom/max and LeftTop becomes left/min. Automatic, Custom, Top and
        /// any value not listed all give top/centre.
        /// </summary>
        private static void FromElementPosition(ElementPosition value, out ST_SidePos pos, out ST_PosAlign align)
        {
            pos = ST_SidePos.t;
            align = ST_PosAlign.ctr;

            switch (value)
            {
                case ElementPosition.Automatic:
                case ElementPosition.Custom:
                case ElementPosition.Top:
                    pos = ST_SidePos.t;
                    align = ST_PosAlign.ctr;
                    break;
                case ElementPosition.Bottom:
                    pos = ST_SidePos.b;
                    align = ST_PosAlign.ctr;
                    break;
                case ElementPosition.Left:
                    pos = ST_SidePos.l;
                    align = ST_PosAlign.ctr;
                    break;
                case ElementPosition.Right:
                    pos = ST_SidePos.r;
                    align = ST_PosAlign.ctr;
                    break;
                case ElementPosition.TopLeft:
                    pos = ST_SidePos.t;
                    align = ST_PosAlign.min;
                    break;
                case ElementPosition.TopRight:
                    pos = ST_SidePos.t;
                    align = ST_PosAlign.max;
                    break;
                case ElementPosition.BottomLeft:
                    pos = ST_SidePos.b;
                    align = ST_PosAlign.min;
                    break;
                case ElementPosition.BottomRight:
                    pos = ST_SidePos.b;
                    align = ST_PosAlign.max;
                    break;
                case ElementPosition.LeftTop:
                    pos = ST_SidePos.l;
                    align = ST_PosAlign.min;
                    break;
                case ElementPosition.LeftBottom:
                    pos = ST_SidePos.l;
                    align = ST_PosAlign.max;
                    break;
                case ElementPosition.RightTop:
                    pos = ST_SidePos.r;
                    align = ST_PosAlign.min;
                    break;
                case ElementPosition.RightBottom:
                    pos = ST_SidePos.r;
                    align = ST_PosAlign.max;
                    break;
            }
        }
        #endregion // FromElementPosition



        #endregion // To/From XLDoc

        #region To/From IG

        #region To_CT_ChartData 
        /// <summary>
        /// Builds the data block. Every series whose X values or values were explicitly set gets
        /// one CT_Data, and its id equals its position in chartData.Data. For example, with series
        /// A and C set and B not set, A gets id 0, C gets id 1, and B gets no entry. Each entry is
        /// also recorded in DataBySeries so that To_CT_Series can find it. A series that appears
        /// twice makes the dictionary Add throw.
        /// </summary>
        private static CT_ChartData To_CT_ChartData(WorksheetChart igChart,
             Dictionary<Formula, string> namedRefs)
        {
            SeriesCollection igCollection = igChart.SeriesCollection;

            CT_ChartData chartData = new CT_ChartData()
            {
                DataBySeries = new Dictionary<Series, CT_Data>()
            };

            foreach (Series series in igCollection)
            {
                // Values that were not explicitly set are treated as absent, even though the
                // series property itself returns something.
                XValues igXValues = series.IsXValuesExplicitlySet ?
                    series.XValues : null;

                SeriesValues igValues = series.IsValuesExplicitlySet ?
                    series.Values : null;

                if (igXValues != null ||
                    igValues != null)
                {
                    CT_Data data = new CT_Data();

                    if (igXValues != null)
                    {
                        string namedRef = null;
                        // Category values become a string dimension of type cat. Their formula
                        // direction is row only when plot-by-rows is explicitly true; otherwise it
                        // is col.
                        if (namedRefs.TryGetValue((Formula)igXValues._formula, out namedRef))
                        {
                            data.StrDim = new CT_StringDimension()
                            {
                                Type = ST_StringDimensionType.cat,
                                F =
                                new CT_Formula()
                                {
                                    Dir = igXValues._plotByRows.HasValue && igXValues._plotByRows.Value ? ST_FormulaDirection.row : ST_FormulaDirection.col,
                                    Value = namedRef
                                }
                            };
                        }
                    }

                    if (igValues != null)
                    {
                        string namedRef = null;
                        if (namedRefs.TryGetValue((Formula)igValues._formula, out namedRef))
                        {
                            ST_FormulaDirection formulaDirection = ST_FormulaDirection.col;
                            // Values coloured by secondary category are written as a colour string
                            // dimension instead of a numeric one, so NumDim stays empty for such a
                            // series.
                            if (igValues._colorBySecondaryCategoryValues)
                            {
                                data.StrDimColor = new CT_StringDimension()
                                {
                                    Type = ST_StringDimensionType.colorStr,
                                    F =
                                    new CT_Formula()
                                    {
                                        Dir = formulaDirection,
                                        Value = namedRef
                                    }
                                };
                            }
                            else
                            {
                                ST_NumericDimensionType type = GetNumericDimensionType(series.ChartType);

                                data.NumDim = new CT_NumericDimension()
                                {
                                    Type = type,
                                    F =
                                    new CT_Formula()
                                    {
                                        Dir = formulaDirection,
                                        Value = namedRef
                                    }
                                };
                            }
                        }
                    }

                    // Reads the count before the Add below, so ids start at 0 and rise by one for
                    // each series that has data.
                    int index = (int)chartData.Data.Count;
                    data.Id = (uint)index;

                    // A CT_Data is added even when neither formula was found in the map. The
                    // series then still gets a DataId, but the data entry has no dimensions.
                    chartData.DataBySeries.Add(series, data);
                    chartData.Data.Add(data);
                }
            }

            return chartData;
        }

        #region GetNumericDimensionType

        /// <summary>
        /// Sunburst and treemap values are sizes, region map values are colour values, and every
        /// other type uses plain values.
        /// </summary>
        private static ST_NumericDimensionType GetNumericDimensionType(ChartType seriesChartType)
        {
            switch (seriesChartType)
            {
                case ChartType.Sunburst:
                case ChartType.Treemap:
                    return ST_NumericDimensionType.size;
                case ChartType.RegionMap:
                    return ST_NumericDimensionType.colorVal;
                case ChartType.BoxAndWhisker:
                case ChartType.Funnel:
                case ChartType.Pareto:
                case ChartType.Histogram:
                case ChartType.Waterfall:
                default:
                    return ST_NumericDimensionType.val;
            }
        }
        #endregion  // GetNumericDimensionType

        #endregion // To_CT_SerData

        #region To_CT_LegendEx
        /// <summary>
        /// Builds the legend element. Position and alignment are written only when
        /// ChartExExtensions.FromLegendPosition returns a pair, and overlay is always written.
        /// </summary>
        public static CT_LegendEx To_CT_LegendEx(Legend igLegend, Sheet sheet)
        {
            if (igLegend == null)
            {
                return null;
            }

            CT_LegendEx result = new CT_LegendEx();

            var tuple = ChartExExtensions.FromLegendPosition(igLegend.Position);
            if (tuple != null)
            {
                result.Pos = tuple.Item1;
                result.Align = tuple.Item2;
            }
            result.Overlay = igLegend.Overlay;
            // Shape properties are written only when the legend has a fill or a border.
            if (igLegend.Fill != null || igLegend.Border != null)
                result.SpPr = ChartSerializer.To_CT_ShapeProperties_DML(sheet, igLegend.Fill, igLegend.Border, null);
            // Legend text properties use fixed settings: clip overflow, no wrapping, centre
            // alignment and context reading order. The only values taken from the legend are
            // rotation, text direction, default font and font fill.
            if (igLegend.ShouldSerializeFont())
            {
                CT_TextBodyProperties_DML bodyProps = ChartSerializer.To_CT_TextBodyProperties_DML(sheet, igLegend.Rotation, TextHorizontalOverflow.Clip, TextVerticalOverflow.Clip, igLegend.TextDirection, false, VerticalTitleAlignment.Center);
                result.TxPr = ChartSerializer.To_CT_TextBody_DML(bodyProps, igLegend.DefaultFontResolved, null, Excel.Charts.ReadingOrder.Context, sheet, igLegend.DefaultFontFill, false);
            }

            return result;
        }
        #endregion  // To_CT_LegendEx
        #endregion // To/From IG

        #region To/From ReadOnly


        #region VerifySeries
        /// <summary>
        /// Verify that the Series being serialized is consistent with the chart type.
        /// </summary>
        /// <param name="chart" />
        private static void VerifySeries(WorksheetChart chart)
        {
            // Only the first two series are checked; any further series are ignored here.
            ChartType chartType = chart.ChartType; // this is a ChartEx chart
            Series series1 = chart.SeriesCollection.Count > 0 ? chart.SeriesCollection[0] : null;
            Series series2 = chart.SeriesCollection.Count > 1 ? chart.SeriesCollection[1] : null;
            ChartType[] types = series1 != null && series2 != null
                 ? new ChartType[] { series1.ChartType, series2.ChartType }
                : series1 != null
                    ? new ChartType[] { series1.ChartType }
                    : new ChartType[0]; ;

            string errorMessage = null;
            switch (chartType)
            {
                // A Pareto chart needs at least two series, with one clustered column series and
                // one Pareto series among the first two, in either order. For example, [Pareto,
                // ColumnClustered] passes, while [ColumnClustered, ColumnClustered] fails because
                // no Pareto series is present.
                case ChartType.Pareto:
                    if (types.Length < 2)
                    {
                        errorMessage = Utilities.GetString("LE_WorksheetChart_Save_Series_Pareto");
                    }

                    else
                    {


                        bool missingClustered = types[0] != ChartType.ColumnClustered && types[1] != ChartType.ColumnClustered;
                        bool missingPareto = types[0] != ChartType.Pareto && types[1] != ChartType.Pareto;
                        if (missingClustered || missingPareto)
                        {
                            errorMessage = Utilities.GetString("LE_WorksheetChart_Save_Series_Pareto");
                        }
                    }
                    break;
                // A histogram is stored as a clustered column series, so its first series must
                // have that type and not Histogram.
                case ChartType.Histogram:
                    if (types.Length < 1 || types[0] != ChartType.ColumnClustered)
                    {
                        errorMessage = Utilities.GetString("LE_WorksheetChart_Save_Series", chartType);
                    }
                    break;
                // For all other chart types the first series must have the chart's own type. An
                // empty series collection fails for every chart type.
                default:
                    if (types.Length < 1 || types[0] != chartType)
                    {
                        errorMessage = Utilities.GetString("LE_WorksheetChart_Save_Series", chartType);
                    }
                    break;
            }

            if (errorMessage != null)
            {
                // Raised as a plain System.Exception carrying the localized message, which stops
                // Save before anything is written.
                throw new System.Exception(errorMessage);
            }
            return;
        }
        #endregion  // VerifySeries
        #endregion // To/From ReadOnly



        #endregion // HELPERS

        #endregion  // Methods
    }
}
