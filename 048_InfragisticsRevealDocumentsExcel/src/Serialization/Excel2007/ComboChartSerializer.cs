using DML = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;
using ChartDML = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart;
using System;
using System.Collections.Generic;
using System.Linq;
using Infragistics.Reveal.Documents.Excel.Charts;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
	internal class ComboChartSerializer
	{
		#region Methods

		#region Public

		/// <summary>
		/// Splits the series into one group per chart kind and axis group, in the shape the plot
		/// area needs: one chart element per group.
		/// </summary>
		public static IEnumerable<SeriesGroup> GetSeriesGroups(Charts.SeriesCollection seriesCollection)
		{
			// Groups are keyed by chart kind plus axis group, so the same kind on the primary and
			// secondary axis gives two separate groups.
			Dictionary<string, SeriesGroup> seriesGroupsByKey = new Dictionary<string, SeriesGroup>();

			#region Populate Dictionary

			// Maps each series to its position in the whole collection, so the written index stays
			// the collection position even after series are split into groups. Dictionary.Add
			// throws if the same series instance appears twice.
			Dictionary<Charts.Series, int> seriesIndexes = new Dictionary<Charts.Series, int>();
			for (int i = 0; i < seriesCollection.Count; i++)
				seriesIndexes.Add(seriesCollection[i], i);

			for (int index = 0; index < seriesCollection.Count; index++)
			{
				Charts.Series series = seriesCollection[index];
				SeriesChartTypeGroup chartTypeGroup;
				string key = ComboChartGroup.BuildKey(series.ChartType, series.AxisGroup, out chartTypeGroup);

				// Series whose kind resolves to None get no group and are left out of the output.
				if (chartTypeGroup != SeriesChartTypeGroup.None)
				{
					// Does group for this series already exist
					SeriesGroup seriesGroup = null;
					if (!seriesGroupsByKey.TryGetValue(key, out seriesGroup))
					{
						seriesGroup = new SeriesGroup(chartTypeGroup, series.AxisGroup);
						seriesGroupsByKey.Add(key, seriesGroup);
					}

					// Add the series
					uint? plotOrder = seriesCollection.GetResolvedPlotOrder(series);
					// Plot order falls back to the loop position when none is resolved, but
					// AddSeries stores only the series and its collection index, so the series
					// keep collection order within the group.
					seriesGroup.AddSeries(series, seriesIndexes[series], plotOrder.HasValue ? (int)plotOrder.Value : index);
				}
			}

			# endregion Populate Dictionary

			// The values are returned in the order each key was first met, which in practice
			// follows the first series of each group, though Dictionary does not formally promise
			// that order.
			return seriesGroupsByKey.Values;
		}

		/// <summary>
		/// Writes one group as one chart element in the plot area. Call it once per group returned
		/// by GetSeriesGroups; each call fills the first empty slot for that element kind.
		/// </summary>
		public static void AddChartElement(
			WorksheetChart igChart,
			Sheet sheet,
			List<Charts.Axis> sortedAxes,
			DML.Chart.CT_PlotArea plotArea,
			SeriesGroup seriesGroup,
			WorkbookSaveManagerExcel2007 saveManager
			)
		{
			SeriesChartTypeGroup groupType = seriesGroup.ChartTypeGroup;
			bool isPercentage = false;
			// isPercentage is set only for the 100 groups, and IsStacked also returns true for
			// them, so the percentage check must come first in each grouping choice below.
			bool isStacked = ComboChartSerializer.IsStacked(groupType, out isPercentage);
			// comboGroup may be null, and then gap width, overlap, first slice angle and hole size
			// are left out so the file's defaults apply.
			ComboChartGroup comboGroup = igChart.GetComboChartGroup(groupType, seriesGroup.AxisGroup);

			#region Add Element

			switch (groupType)
			{
				#region BarChart

				case SeriesChartTypeGroup.ColClustered:
				case SeriesChartTypeGroup.ColStacked:
				case SeriesChartTypeGroup.ColStacked100:
				case SeriesChartTypeGroup.BarClustered:
				case SeriesChartTypeGroup.BarStacked:
				case SeriesChartTypeGroup.BarStacked100:
					{
						bool isColumns = ComboChartSerializer.IsColumn(groupType);
						ChartDML.CT_BarChart barChart = new ChartDML.CT_BarChart();
						ChartDML.ST_BarGrouping barGrouping =
							isPercentage ? ChartDML.ST_BarGrouping.percentStacked :
							isStacked ? ChartDML.ST_BarGrouping.stacked :
							ChartDML.ST_BarGrouping.clustered;
						barChart.Group.VaryColors = true;
						barChart.Group.Grouping = new ChartDML.CT_BarGrouping() { Val = barGrouping };
						ChartDML.ST_BarDir barDir = isColumns ? ChartDML.ST_BarDir.col : ChartDML.ST_BarDir.bar;
						barChart.Group.BarDir = new ChartDML.CT_BarDir() { Val = barDir };

						for (int i = 0; i < seriesGroup.Series.Count; i++)
						{
							Charts.Series series = seriesGroup.Series[i];
							uint index = seriesGroup.GetIndex(series);
							var ser = ChartSerializer.To_CT_BarSer(igChart, series, index, false, saveManager);
							barChart.Group.Ser.Add(ser);
						}

						// Axes
						barChart.AxId = ToAxIdList(sortedAxes, seriesGroup.AxisGroup, true);

						if (comboGroup != null)
						{
							if (comboGroup.GapWidth.HasValue)
								barChart.GapWidth = new ChartDML.CT_GapAmount() { Val = (ushort)comboGroup.GapWidth.Value };

							if (comboGroup.SeriesOverlap.HasValue)
								barChart.Overlap = new ChartDML.CT_Overlap() { Val = (sbyte)comboGroup.SeriesOverlap.Value };
						}

						// The plot area has only two slots for each of bar, line, area, pie,
						// doughnut and of-pie. A third group of the same kind fills no slot and is
						// not written.
						if (plotArea.BarChart == null)
							plotArea.BarChart = barChart;

						else if (plotArea.BarChart2 == null)
							plotArea.BarChart2 = barChart;
						else
							//This is used for updates.. it can only save maximum of two chart groups
							//in Excel the plot area specifies the explicit chart type groups it contains
							//(created in order that they are added... itappears to be impossible to add another bar chart for instance without somehow removing the plot area
						{ }
					}
					break;

				#endregion BarChart

				#region Line Chart

				case SeriesChartTypeGroup.Line:
				case SeriesChartTypeGroup.LineStacked:
				case SeriesChartTypeGroup.LineStacked100:
					{
						ChartDML.CT_LineChart lineChart = new ChartDML.CT_LineChart();
						ChartDML.ST_Grouping lineGrouping =
							isPercentage ? ChartDML.ST_Grouping.percentStacked :
							isStacked ? ChartDML.ST_Grouping.stacked :
							ChartDML.ST_Grouping.standard;
						lineChart.Group.VaryColors = true;
						lineChart.Group.Grouping = new ChartDML.CT_Grouping() { Val = lineGrouping };
						// Smooth is forced off because lines are written flat here; smoothing is
						// set per series, not for the whole group.
						lineChart.Smooth = false;

						for (int i = 0; i < seriesGroup.Series.Count; i++)
						{
							Charts.Series series = seriesGroup.Series[i];
							uint index = seriesGroup.GetIndex(series);
							var ser = ChartSerializer.To_CT_LineSer(igChart, series, index, saveManager);
							lineChart.Group.Ser.Add(ser);
						}

						// Axes
						lineChart.AxId = ToAxIdList(sortedAxes, seriesGroup.AxisGroup, true);

						if (plotArea.LineChart == null)
							plotArea.LineChart = lineChart;

						else if (plotArea.LineChart2 == null)
							plotArea.LineChart2 = lineChart;
						else
							//This is used for updates.. it can only save maximum of two chart groups
							//in Excel the plot area specifies the explicit chart type groups it contains
							//(created in order that they are added... itappears to be impossible to add another bar chart for instance without somehow removing the plot area
						{ }
					}

					break;

				#endregion Line Chart

				#region AreaChart

				case SeriesChartTypeGroup.Area:
				case SeriesChartTypeGroup.AreaStacked:
				case SeriesChartTypeGroup.AreaStacked100:
					{
						ChartDML.CT_AreaChart areaChart = new ChartDML.CT_AreaChart();
						ChartDML.ST_Grouping line3DGrouping =
									isPercentage ? ChartDML.ST_Grouping.percentStacked :
									isStacked ? ChartDML.ST_Grouping.stacked :
									ChartDML.ST_Grouping.standard;
						areaChart.Group.Grouping = new ChartDML.CT_Grouping() { Val = line3DGrouping };
						areaChart.Group.VaryColors = true;

						for (int i = 0; i < seriesGroup.Series.Count; i++)
						{
							Charts.Series series = seriesGroup.Series[i];
							uint index = seriesGroup.GetIndex(series);
							var ser = ChartSerializer.To_CT_AreaSer(igChart, series, index, saveManager);
							areaChart.Group.Ser.Add(ser);
						}

						// Axes
						areaChart.AxId = ToAxIdList(sortedAxes, seriesGroup.AxisGroup, true);

						if (plotArea.AreaChart == null)
							plotArea.AreaChart = areaChart;

						else if (plotArea.AreaChart2 == null)
							plotArea.AreaChart2 = areaChart;
						else
							//This is used for updates.. it can only save maximum of two chart groups
							//in Excel the plot area specifies the explicit chart type groups it contains
							//(created in order that they are added... itappears to be impossible to add another bar chart for instance without somehow removing the plot area
						{ }
					}
					break;

				#endregion AreaChart

				#region PieChart

				case SeriesChartTypeGroup.Pie:
					{
						ChartDML.CT_PieChart pieChart = new ChartDML.CT_PieChart();

						pieChart.Group.VaryColors = true;

						for (int i = 0; i < seriesGroup.Series.Count; i++)
						{
							Charts.Series series = seriesGroup.Series[i];
							uint index = seriesGroup.GetIndex(series);
							var ser = ChartSerializer.To_CT_PieSer(igChart, series, index, saveManager);
							pieChart.Group.Ser.Add(ser);
						}

						if (comboGroup != null)
						{
							if (comboGroup.FirstSliceAngle.HasValue)
								pieChart.FirstSliceAng = new ChartDML.CT_FirstSliceAng() { Val = (ushort)comboGroup.FirstSliceAngle.Value };
						}

						if (plotArea.PieChart == null)
							plotArea.PieChart = pieChart;

						else if (plotArea.PieChart2 == null)
							plotArea.PieChart2 = pieChart;
						else
							//This is used for updates.. it can only save maximum of two chart groups
							//in Excel the plot area specifies the explicit chart type groups it contains
							//(created in order that they are added... itappears to be impossible to add another bar chart for instance without somehow removing the plot area
						{ }
					}
					break;

				#endregion PieChart

				#region DoughnutChart

				case SeriesChartTypeGroup.Doughnut:
					{
						ChartDML.CT_DoughnutChart doughnutChart = new ChartDML.CT_DoughnutChart();

						doughnutChart.Group.VaryColors = true;

						for (int i = 0; i < seriesGroup.Series.Count; i++)
						{
							Charts.Series series = seriesGroup.Series[i];
							uint index = seriesGroup.GetIndex(series);
							// Doughnut and of-pie series use the pie series shape because the
							// format shares one series type across the pie family.
							var ser = ChartSerializer.To_CT_PieSer(igChart, series, index, saveManager);
							doughnutChart.Group.Ser.Add(ser);
						}

						if (comboGroup != null)
						{
							if (comboGroup.DoughnutHoleSize.HasValue)
								doughnutChart.HoleSize = new ChartDML.CT_HoleSize() { Val = (byte)comboGroup.DoughnutHoleSize.Value };
						}

						if (plotArea.DoughnutChart == null)
							plotArea.DoughnutChart = doughnutChart;

						else if (plotArea.DoughnutChart2 == null)
							plotArea.DoughnutChart2 = doughnutChart;
						else
							//This is used for updates.. it can only save maximum of two chart groups
							//in Excel the plot area specifies the explicit chart type groups it contains
							//(created in order that they are added... itappears to be impossible to add another bar chart for instance without somehow removing the plot area
						{ }
					}
					break;

				#endregion DoughnutChart

				#region OfPieChart
				//NOTE: We don't introduce a new component type of Excel 2007 component types for the
				//"Pie in Pie" or "Bar in Pie" charts ("c:ofPieChart") a.. though Microsoft does see them that way.
				//Instead we introduce them as new ChartGroups that belong to PieChart v2
				//(my term: the set of building components that make a pie chart: ser's, dLbls, sm etc.)

				case SeriesChartTypeGroup.PieOfPie:
				case SeriesChartTypeGroup.BarOfPie:
					{
						ChartDML.CT_OfPieChart ofPieChart = new ChartDML.CT_OfPieChart();

						// PieOfPie is the default; only BarOfPie gives the bar form.
						ChartDML.ST_OfPieType ofPieType =
							groupType == SeriesChartTypeGroup.BarOfPie ? ChartDML.ST_OfPieType.bar : ChartDML.ST_OfPieType.pie;
						ofPieChart.OfPieType = new ChartDML.CT_OfPieType() { Val = ofPieType };

						ofPieChart.Group.VaryColors = true;

						for (int i = 0; i < seriesGroup.Series.Count; i++)
						{
							Charts.Series series = seriesGroup.Series[i];
							uint index = seriesGroup.GetIndex(series);
							var ser = ChartSerializer.To_CT_PieSer(igChart, series, index, saveManager);
							ofPieChart.Group.Ser.Add(ser);
						}

						if (comboGroup != null)
						{
							if (comboGroup.GapWidth.HasValue)
								ofPieChart.GapWidth = new ChartDML.CT_GapAmount() { Val = (ushort)comboGroup.GapWidth.Value };
						}

						if (plotArea.OfPieChart == null)
							plotArea.OfPieChart = ofPieChart;

						else if (plotArea.OfPieChart2 == null)
							plotArea.OfPieChart2 = ofPieChart;
						else
							//This is used for updates.. it can only save maximum of two chart groups
							//in Excel the plot area specifies the explicit chart type groups it contains
							//(created in order that they are added... itappears to be impossible to add another bar chart for instance without somehow removing the plot area
						{ }
					}
					break;

				#endregion PieInPieChart


				#region Scatter Chart

				case SeriesChartTypeGroup.ScatterSmooth:
				case SeriesChartTypeGroup.ScatterStraight:
					{
						ChartDML.CT_ScatterChart scatterChart = new ChartDML.CT_ScatterChart();
						scatterChart.VaryColors = true;

						scatterChart.ScatterStyle = ChartDML.DMLChartUtils.To_CT_ScatterStyle(groupType);

						// The first series is passed with every scatter series, the first
						// included. This lets later series share its X values. It is null only
						// when the group is empty, and then the loop does not run.
						Charts.Series firstSeries = seriesGroup.Series.Count > 0 ? seriesGroup.Series[0] : null;
						scatterChart.Ser = new List<ChartDML.CT_ScatterSer>();
						for (int i = 0; i < seriesGroup.Series.Count; i++)
						{
							Charts.Series series = seriesGroup.Series[i];
							uint index = seriesGroup.GetIndex(series);
							var ser = ChartSerializer.To_CT_ScatterSer(igChart, series, firstSeries, index, saveManager, true);
							scatterChart.Ser.Add(ser);
						}

						// Axes
						scatterChart.AxId = ToAxIdList(sortedAxes, seriesGroup.AxisGroup, true);

						// Scatter and radar have four slots each. A fifth group of the same kind
						// fills no slot and is not written.
						if (plotArea.ScatterChart == null)
							plotArea.ScatterChart = scatterChart;

						else if (plotArea.ScatterChart2 == null)
							plotArea.ScatterChart2 = scatterChart;

						else if (plotArea.ScatterChart3 == null)
							plotArea.ScatterChart3 = scatterChart;

						else if (plotArea.ScatterChart4 == null)
							plotArea.ScatterChart4 = scatterChart;
						else
							//This is used for updates.. it can only save maximum of four chart groups
							//in Excel the plot area specifies the explicit chart type groups it contains
							//(created in order that they are added... itappears to be impossible to add another bar chart for instance without somehow removing the plot area
						{ }
					}
					break;

				#endregion Scatter Chart

				#region RadarChart

				case SeriesChartTypeGroup.Radar:
				case SeriesChartTypeGroup.RadarFilled:
					{
						ChartDML.CT_RadarChart radarChart = new ChartDML.CT_RadarChart();
						radarChart.VaryColors = true;

						radarChart.RadarStyle = ChartDML.DMLChartUtils.To_CT_RadarStyle(groupType);

						radarChart.Ser = new List<ChartDML.CT_RadarSer>();
						for (int i = 0; i < seriesGroup.Series.Count; i++)
						{
							Charts.Series series = seriesGroup.Series[i];
							uint index = seriesGroup.GetIndex(series);
							var ser = ChartSerializer.To_CT_RadarSer(igChart, series, index, saveManager);
							radarChart.Ser.Add(ser);
						}

						// Axes
						radarChart.AxId = ToAxIdList(sortedAxes, seriesGroup.AxisGroup, true);

						if (plotArea.RadarChart == null)
							plotArea.RadarChart = radarChart;

						else if (plotArea.RadarChart2 == null)
							plotArea.RadarChart2 = radarChart;

						else if (plotArea.RadarChart3 == null)
							plotArea.RadarChart3 = radarChart;

						else if (plotArea.RadarChart4 == null)
							plotArea.RadarChart4 = radarChart;
						else
							//This is used for updates.. it can only save maximum of four chart groups
							//in Excel the plot area specifies the explicit chart type groups it contains
							//(created in order that they are added... itappears to be impossible to add another bar chart for instance without somehow removing the plot area
						{ }
					}
					break;
					#endregion RadarChart
			}

			#endregion Add Element
		}
		#endregion Public

		#region Private

		/// <summary>
		/// Returns true for stacked and 100-stacked groups. isPercentage is true only for the 100
		/// groups, and every non-stacked group returns false with isPercentage false.
		/// </summary>
		private static bool IsStacked(SeriesChartTypeGroup chartTypeGroup, out bool isPercentage)
		{
			//Returns true iff a stacked ChartTypeGroup; isPercentage is set for the ..100 groups
			isPercentage = false;

			bool bRet = false;
			switch (chartTypeGroup)
			{
				case SeriesChartTypeGroup.LineStacked:
				case SeriesChartTypeGroup.BarStacked:
				case SeriesChartTypeGroup.ColStacked:
				case SeriesChartTypeGroup.AreaStacked:
					bRet = true;
					break;

				case SeriesChartTypeGroup.LineStacked100:
				case SeriesChartTypeGroup.BarStacked100:
				case SeriesChartTypeGroup.ColStacked100:
				case SeriesChartTypeGroup.AreaStacked100:
					bRet = true;
					isPercentage = true;
					break;

				default:
					return false;
			}

			return bRet;
		}

		private static bool IsColumn(SeriesChartTypeGroup chartTypeGroup)
		{
			return chartTypeGroup == SeriesChartTypeGroup.ColClustered ||
				chartTypeGroup == SeriesChartTypeGroup.ColStacked ||
					chartTypeGroup == SeriesChartTypeGroup.ColStacked100;
		}

		/// <summary>
		/// Turns a chart type into one that can be saved. Types the format holds directly are
		/// returned as they are. 3D and other types fall to the nearest 2D form that keeps their
		/// stacking, and anything unknown falls back to clustered bar.
		/// </summary>
		public static ChartType ResolveChartType(ChartType chartType)
		{
			#region Add Exception

			switch (chartType)
			{
				case ChartType.XYScatter:
				case ChartType.Doughnut:
				case ChartType.Area:
				case ChartType.Pie:
				case ChartType.ColumnClustered:
				case ChartType.ColumnStacked:
				case ChartType.ColumnStacked100:
				case ChartType.BarClustered:
				case ChartType.BarStacked:
				case ChartType.BarStacked100:
				case ChartType.LineStacked:
				case ChartType.LineStacked100:
				case ChartType.LineMarkers:
				case ChartType.LineMarkersStacked:
				case ChartType.LineMarkersStacked100:
				case ChartType.PieOfPie:
				case ChartType.BarOfPie:
				case ChartType.XYScatterSmooth:
				case ChartType.XYScatterSmoothNoMarkers:
				case ChartType.XYScatterLines:
				case ChartType.XYScatterLinesNoMarkers:
				case ChartType.AreaStacked:
				case ChartType.AreaStacked100:
				case ChartType.Line:
				case ChartType.RadarMarkers:
				case ChartType.Radar:
				case ChartType.RadarFilled:
					{ return chartType; }

				default:
					break;
			}
			#endregion Add Exception

			#region 11.1 ChartType Conversions

			// These are the conversions that we need to perform when told to save a chart with a 2D/3D ChartType
			bool isStacked = false;
			// Both flags are read before the branches below. For example, a 3D 100-stacked column
			// type gives isStacked100 true and becomes ColumnStacked100.
			bool isStacked100 = WorksheetChart.IsStacked(chartType, out isStacked);

			bool isColumn, excludeUnstacked;
			if (WorksheetChart.IsBarChart(chartType, out isColumn, out excludeUnstacked))
			{
				if (isColumn)
				{
					if (isStacked100)
						return ChartType.ColumnStacked100;

					if (isStacked)
						return ChartType.ColumnStacked;

					return ChartType.ColumnClustered;
				}

				if (isStacked100)
					return ChartType.BarStacked100;

				if (isStacked)
					return ChartType.BarStacked;

				return ChartType.BarClustered;
			}

			if (WorksheetChart.IsLineChart(chartType, ChartTypeContext.Default))
			{
				if (isStacked100)
					return ChartType.LineStacked100;

				if (isStacked)
					return ChartType.LineStacked;

				return ChartType.Line;
			}

			if (WorksheetChart.IsAreaChart(chartType))
			{
				if (isStacked100)
					return ChartType.AreaStacked100;

				if (isStacked)
					return ChartType.AreaStacked;

				return ChartType.Area;
			}

			// Pie3D and Pie3DExploded become Pie. DoughnutExploded maps to itself. Any other pie
			// or doughnut type here that is not handled above falls through to the checks below
			// and ends up as clustered bar.
			if (WorksheetChart.IsPieOrDoughnutChart(chartType))
			{
				switch (chartType)
				{
					case ChartType.Pie3D:
					case ChartType.Pie3DExploded:
						return ChartType.Pie;

					case ChartType.DoughnutExploded:
						return ChartType.DoughnutExploded;
				}
			}

			if (WorksheetChart.IsStockChart(chartType))
				return ChartType.Line; // Fallback on Line

			switch (chartType)
			{
				case ChartType.Bubble:
				case ChartType.Bubble3DEffect:
					// Bubble types become plain scatter, and the bubble sizes are not kept.
					return ChartType.XYScatter; // Use scatter as a substitute

				case ChartType.Surface:
				case ChartType.SurfaceWireframe:
				case ChartType.SurfaceTopView:
				case ChartType.SurfaceTopViewWireframe:
					// Surface types become a standard area chart.
					return ChartType.Area;


				default:
					return ChartType.BarClustered; // Fallback on bar
			}

			#endregion 11.1 ChartType Conversions
		}

		private static List<XLSX.CT_UnsignedInt> ToAxIdList(List<Charts.Axis> axes, AxisGroup axisGroup, bool excludeSeriesAxis)
		{
			return ChartSerializer.ToAxIdList(axes, axisGroup, excludeSeriesAxis);
		}

		/// <summary>
		/// Any group kind not listed, None included, maps to Bar.
		/// </summary>
		public static Charts.SeriesType ToSeriesType(SeriesChartTypeGroup chartTypeGroup)
		{
			switch (chartTypeGroup)
			{
				case SeriesChartTypeGroup.Area:
				case SeriesChartTypeGroup.AreaStacked:
				case SeriesChartTypeGroup.AreaStacked100:
					return Charts.SeriesType.Area;

				case SeriesChartTypeGroup.BarClustered:
				case SeriesChartTypeGroup.BarStacked:
				case SeriesChartTypeGroup.BarStacked100:
				case SeriesChartTypeGroup.ColClustered:
				case SeriesChartTypeGroup.ColStacked:
				case SeriesChartTypeGroup.ColStacked100:
					return Charts.SeriesType.Bar;

				case SeriesChartTypeGroup.Pie:
				case SeriesChartTypeGroup.PieOfPie:
				case SeriesChartTypeGroup.BarOfPie:
				case SeriesChartTypeGroup.Doughnut:
					return Charts.SeriesType.Pie;

				case SeriesChartTypeGroup.Line:
				case SeriesChartTypeGroup.LineStacked:
				case SeriesChartTypeGroup.LineStacked100:
					return Charts.SeriesType.Line;

				case SeriesChartTypeGroup.Radar:
				case SeriesChartTypeGroup.RadarFilled:
					return Charts.SeriesType.Radar;

				case SeriesChartTypeGroup.ScatterStraight:
				case SeriesChartTypeGroup.ScatterSmooth:
					return Charts.SeriesType.Scatter;

				default:
					return Charts.SeriesType.Bar;
			}
		}
		#endregion Private
		#endregion Methods
	}

	#region SeriesGroup

	/// <summary>
	/// The series of one chart kind on one axis group, in the order they were added, each with its
	/// index in the whole series collection.
	/// </summary>
	internal class SeriesGroup
	{
		public SeriesGroup(SeriesChartTypeGroup chartTypeGroup, AxisGroup axisGroup)
		{
			this.ChartTypeGroup = chartTypeGroup;
			this.AxisGroup = axisGroup;
			this.Series = new List<Charts.Series>();
			this._indexes = new Dictionary<Charts.Series, int>();
		}

		public string Key { get { return ComboChartGroup.BuildKey(this.ChartTypeGroup, this.AxisGroup); } }
		Dictionary<Charts.Series, int> _indexes;

		public List<Charts.Series> Series
		{
			get;
			private set;
		}

		public SeriesChartTypeGroup ChartTypeGroup
		{
			get;
			private set;
		}

		public AxisGroup AxisGroup
		{
			get;
			private set;
		}

		public override string ToString()
		{
			return string.Format("{0}; {1} series", this.Key, this.Series.Count);
		}

		/// <summary>
		/// plotOrder is accepted but not stored. Adding the same series twice throws because the
		/// index dictionary rejects duplicate keys.
		/// </summary>
		public void AddSeries(Charts.Series series, int index, int plotOrder)
		{
			this.Series.Add(series);

			this._indexes.Add(series, index);
		}

		/// <summary>
		/// Returns 0 for a series that was never added, which is the same as the index of the first
		/// series in the collection.
		/// </summary>
		public uint GetIndex(Charts.Series series)
		{
			int index = 0;
			if (this._indexes.TryGetValue(series, out index))
				return (uint)index;

			return 0;
		}
	}

	#endregion SeriesGroup
}
