/*
 * Converts parsed chart XML into the workbook's chart object model while a workbook loads. One
 * path reads classic DrawingML chart spaces; the other reads extended chart spaces for types such
 * as waterfall, treemap, sunburst and region maps. Both top-level InitializeFrom methods wrap
 * their work in BeginInitialize and EndInitialize on the chart. They build axes before series, so
 * each series can find its axis group through ID tables, and then fill in series, data points,
 * labels, legend and layout. Smaller InitializeFrom overloads each copy fill, border, text or
 * formula settings from one XML element onto one model object, with InitializeChartTextArea shared
 * by every text area. The chart type is first taken from the plot area's chart groups and then
 * refined from series details such as explosion, markers and fill.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Globalization;
using System.Linq;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx;
using Infragistics.Reveal.Documents.Excel.Charts;
using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;


namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
	/// <summary>
	/// Extension methods for class <see cref="WorksheetChart"/>.
	/// </summary>
	internal static class WorksheetChartExtensions
	{
		/// <summary>
		/// Initializes the specified chart's instance.
		/// </summary>
		/// <param name="igChart">The worksheet chart to initialize.</param>
		/// <param name="chartSpace">The chartSpace to load the chart's instance from.</param>
		/// <param name="sheet">The worksheet that owns the chart object.</param>
		public static void InitializeFrom( this WorksheetChart igChart, CT_ChartSpace chartSpace, Sheet sheet, WorkbookLoadManagerExcel2007 loadManager )
		{
			Workbook workbook = sheet.Workbook;

			// BeginInitialize and the EndInitialize in the finally block bracket every assignment
			// below. EndInitialize therefore still runs on the early return for a missing plot
			// area, or when a nested reader throws.
			igChart.BeginInitialize( sheet );
			try
			{
				CT_Chart ctChart = chartSpace.Chart;

				// autoTitleDeleted holds true when the AutoTitleDeleted element is absent or
				// resolves to false. The chart title is read only in that case, so a file that
				// sets it to true gets no title read, even if a title element is present.
				bool autoTitleDeleted = ctChart.AutoTitleDeleted == null || !ctChart.AutoTitleDeleted.ValResolved;

				CT_PlotArea plotArea = chartSpace.Chart.PlotArea;
				if ( plotArea == null )
					return;

				// The chart type is set before axes are built because InitializeAxes passes it to
				// RequiresCategoryAxis to decide how axes cross. Later steps may still replace it
				// with a more specific variant.
				ChartType igChartType = GetChartType( chartSpace );
				igChart.ChartType = igChartType;

				// Chart Title (DML Chart Title)
				if ( autoTitleDeleted && ctChart.Title != null )
				{
					igChart.ChartTitle = new ChartTitle();
					igChart.ChartTitle.Initialize( igChart );
					igChart.ChartTitle.InitializeFrom( ctChart.Title, ctChart, null, sheet, loadManager );
				}

				// Maps each XML axis ID to the model axis and its XML source. InitializeAxes fills
				// it; InitializeSeriesAxisGroup and the combo-group pass read it afterwards to
				// learn which axis group a chart group or series belongs to.
				Dictionary<uint, Tuple<Axis, IAxis>> axisIDTable = new Dictionary<uint, Tuple<Axis, IAxis>>();

				InitializeAxes( igChart, chartSpace, sheet, loadManager, axisIDTable );

				// serialize other charts
				List<IChart> dmlCharts = GetCharts( plotArea );

				// get all of the series of all charts in order of their order
				List<ISeries> allDmlSeries = GetSeries( dmlCharts );

				// Pairs each model series with the XML series it came from, because
				// InitializeSeriesAxisGroup needs the XML chart group's axis IDs after all series
				// exist.
				Dictionary<Series, ISeries> dmlSeriesTable = new Dictionary<Series, ISeries>();

				// Series are added in the sorted order returned by GetSeries. The collection
				// therefore follows the series order values, not the order of chart groups in the
				// plot area.
				foreach ( ISeries dmlSeries in allDmlSeries )
				{
					Series igSeries = igChart.SeriesCollection.Add();
					InitializeSeries( igChart, igSeries, dmlSeries, chartSpace, sheet, loadManager );
					dmlSeriesTable.Add( igSeries, dmlSeries );
				}

				// XYScatterLines is refined from counts over all XML series. If every series is
				// explicitly unfilled, the chart becomes XYScatter; if every series has marker
				// style none, it becomes XYScatterLinesNoMarkers. The second check runs later, so
				// when both hold the chart ends as XYScatterLinesNoMarkers. With zero series both
				// counts equal zero, so both branches run.
				if ( igChart.ChartType == ChartType.XYScatterLines )
				{
					int noFillCount = 0;
					int markersNoneCount = 0;
					int markersOtherCount = 0;
					foreach ( ISeries dmlSeries in allDmlSeries )
					{
						if ( dmlSeries.IsExplicitlyNoFill )
							noFillCount++;

						// A series without an explicit marker style is counted in neither marker
						// counter. One such series is enough to keep the NoMarkers variant from
						// being chosen.
						var markerStyle = DMLChartUtils.GetMarkerStyle( dmlSeries );
						if ( markerStyle != null )
						{
							switch ( markerStyle.Value )
							{
								case ST_MarkerStyle.none:
									markersNoneCount++;
									break;
								default:
									markersOtherCount++;
									break;
							}
						}
					}

					if ( noFillCount == allDmlSeries.Count )
					{
						igChart.ChartType = ChartType.XYScatter;
						// SetChartType re-types the series that still carry XYScatterLines so they
						// match the chart-level type just chosen.
						igChart.SeriesCollection.SetChartType( ChartType.XYScatterLines, igChart.ChartType );
					}
					if ( markersNoneCount == allDmlSeries.Count )
					{
						igChart.ChartType = ChartType.XYScatterLinesNoMarkers;
						igChart.SeriesCollection.SetChartType( ChartType.XYScatterLines, igChart.ChartType );
					}
				}

				// legend
				Legend igLegend = DMLChartUtils.ToLegend( chartSpace.Chart.Legend, igChart.SeriesCollection, sheet );
				igChart.Legend = igLegend;
				// Trendline legend entries are read after the legend and after all series and
				// trendlines exist, because their legend indexes are counted from the end of the
				// series list.
				InitializeTrendlineLegendEntries( chartSpace.Chart.Legend, igChart.SeriesCollection, sheet );

				// View3D
				var view3D = ctChart.View3D;
				if ( view3D != null )
				{
					// AutoScaling is switched on merely by the presence of a height percent; the
					// same element also supplies HeightPercent a few lines below.
					if ( view3D.HPercent != null )
						igChart.AutoScaling = true;

					if ( view3D.RAngAx != null )
						igChart.RightAngleAxes = view3D.RAngAx.ValResolved;

					// Worked example: a stored perspective of 90 becomes 45, while 300 becomes
					// 150, which the clamp then lowers to 120.
					if ( view3D.Perspective != null )
					{
						int value = view3D.Perspective.Val / 2; // Per spec, the value defines two times the perspective.
						value = Math.Min( value, 120 ); // Perspective is limited to 120
						igChart.Perspective = value;
					}

					if ( view3D.DepthPercent != null )
						igChart.DepthPercent = view3D.DepthPercent.Val;

					if ( view3D.HPercent != null )
						igChart.HeightPercent = view3D.HPercent.Val;

					// Only the upper end of RotX is clamped and the lower bound is taken from the
					// file as is, so 400 becomes 359.
					if ( view3D.RotX != null )
					{
						int value = view3D.RotX.Val;
						value = Math.Min( value, 359 ); // Charts fail to open with value greater than 359
						igChart.RotationX = value;
					}

					// RotY is clamped into -90..90, so -100 becomes -90 and 120 becomes 90.
					if ( view3D.RotY != null )
					{
						int value = view3D.RotY.Val;
						value = Math.Max( value, -90 );
						value = Math.Min( value, 90 );
						igChart.RotationY = value;
					}
				}

				// walls
				if ( ctChart.BackWall != null )
					InitializeFrom( igChart.BackWall, ctChart.BackWall, WallType.Back, sheet );
				// Each wall is read only when its element is present; otherwise the chart's
				// existing BackWall, SideWall and Floor objects keep their settings.
				if ( ctChart.SideWall != null )
					InitializeFrom( igChart.SideWall, ctChart.SideWall, WallType.Side, sheet );
				if ( ctChart.Floor != null )
					InitializeFrom( igChart.Floor, ctChart.Floor, WallType.Floor, sheet );

				// DMLCharting
				if ( ctChart.DispBlanksAs != null )
					igChart.DisplayBlanksAs = DMLChartExtensions.ToDisplayBlanksAs( ctChart.DispBlanksAs.Val );


				// DMLCharting group settings
				foreach ( IChart dmlChart in dmlCharts )
				{
					// The chart model holds one gap depth and one gap width, so when several chart
					// groups define them, the last group in GetCharts order wins. For example, a
					// group with width 150 followed by a group with width 50 leaves GapWidth at
					// 50.
					CT_GapAmount gapDepth;
					CT_GapAmount gapWidth;

					dmlChart.GetGap( out gapDepth, out gapWidth );

					if ( gapDepth != null )
						igChart.GapDepth = gapDepth.Val;

					if ( gapWidth != null )
						igChart.GapWidth = gapWidth.Val;
				}

				foreach ( IChart dmlChart in dmlCharts )
				{
					// The same last-one-wins rule holds for slice angle, hole size, overlap and
					// vary-colors. A later chart group with a value overrides an earlier one, and
					// groups without the value leave the previous setting in place.
					int? firstSliceAngle = dmlChart.GetFirstSliceAngle();
					int? holeSize = dmlChart.GetHoleSize();

					if ( firstSliceAngle != null )
						igChart.FirstSliceAngle = firstSliceAngle.Value;

					if ( holeSize != null )
						igChart.DoughnutHoleSize = holeSize.Value;

					int? overlap = dmlChart.GetOverlap();
					if ( overlap != null )
						igChart.SeriesOverlap = overlap.Value;

					bool? varyColors = dmlChart.GetVaryColors();
					if ( varyColors != null )
						igChart.VaryColors = varyColors.Value;
				}

				// End DMLCharting group settings

				// PlotVisibleOnly
				if ( ctChart.PlotVisOnly != null )
					igChart.PlotVisibleOnly = ctChart.PlotVisOnly.ValResolved;

				// chart area fill and border
				var spPr = chartSpace.SpPr;
				// Chart-area fill comes from the shape properties' fill group and the border from
				// its line element. Each is assigned only when present, so a chart space without
				// spPr keeps the model defaults.
				var ln = spPr != null ? spPr.Ln : null;
				if ( spPr != null )
					igChart.ChartArea.Fill = DMLChartUtils.ToFill( spPr.Group2 );
				if ( ln != null )
				{
					ChartBorder border = new ChartBorder();
					DMLChartExtensions.InitializeFrom( border, ln, sheet );
					igChart.ChartArea.Border = border;
				}
				// RoundedCorners is copied unconditionally, unlike the fill and border above.
				igChart.ChartArea.RoundedCorners = chartSpace.RoundedCorners;

				// plot area fill and border
				spPr = plotArea.SpPr;
				// The plot area repeats the fill and border rules, reusing the spPr and ln locals
				// from the chart area.
				ln = spPr != null ? spPr.Ln : null;
				if ( spPr != null )
					igChart.PlotArea.Fill = DMLChartUtils.ToFill( spPr.Group2 );
				if ( ln != null )
				{
					ChartBorder border = new ChartBorder();
					DMLChartExtensions.InitializeFrom( border, ln, sheet );
					igChart.PlotArea.Border = border;
				}

				// Serialize SeriesLines
				CT_ChartLines serLines = null;
				// Only the first chart group in GetCharts order that defines series lines is used;
				// series lines in later groups are not read.
				foreach ( var dmlChart in dmlCharts )
				{
					serLines = dmlChart.GetSerLines();

					if ( serLines != null )
						break;
				}

				if ( serLines != null )
				{
					igChart.SeriesLines = new ChartSeriesLines();
					igChart.SeriesLines.InitializeFrom( serLines, sheet, loadManager );
				}

				// layout
				ElementPosition plotAreaLayoutPosition = ElementPosition.Automatic;
				// These zero defaults are replaced by ParseLayout's out values when the plot area
				// has a layout element. Without one, the plot area's position properties are not
				// touched.
				double layoutLeft = 0;
				double layoutTop = 0;
				double layoutWidth = 0;
				double layoutHeight = 0;
				bool? layoutToEdge = null;

				CT_Layout plotAreaLayout = plotArea.Layout;
				if ( plotAreaLayout != null )
				{
					DMLChartUtils.ParseLayout( plotAreaLayout, out plotAreaLayoutPosition, out layoutLeft, out layoutTop, out layoutWidth, out layoutHeight, out layoutToEdge );

					Debug.Assert( !layoutToEdge.HasValue, "Deserialization of inner mode is not supported. Expecting null." );

					igChart.PlotArea.Position = plotAreaLayoutPosition;
					igChart.PlotArea.Height = layoutHeight;
					igChart.PlotArea.Left = layoutLeft;
					igChart.PlotArea.Top = layoutTop;
					igChart.PlotArea.Width = layoutWidth;
				}

				// The switch tests igChartType, the type detected before series were read, so a
				// single series can promote the whole chart. One pie series with explosion above
				// zero makes the chart PieExploded; one line series whose marker style is not None
				// makes it LineMarkers.
				switch ( igChartType )
				{
					case ChartType.Doughnut:
					case ChartType.Pie:
						foreach ( Series series in igChart.SeriesCollection )
						{
							if ( series.Explosion > 0 )
								igChart.ChartType = igChartType == ChartType.Doughnut ? ChartType.DoughnutExploded : ChartType.PieExploded;
						}
						break;
					case ChartType.Line:
					case ChartType.LineStacked:
					case ChartType.LineStacked100:
					case ChartType.Radar:
					case ChartType.XYScatterLinesNoMarkers:
					case ChartType.XYScatterSmoothNoMarkers:
						foreach ( Series series in igChart.SeriesCollection )
						{
							// MarkerStyle here is whatever InitializeSeries assigned, including
							// Automatic when the file had no marker element and the chart type has
							// markers.
							if ( series.MarkerStyle != MarkerStyle.None )
							{
								switch ( igChartType )
								{
									case ChartType.Line:
										igChart.ChartType = ChartType.LineMarkers;
										break;
									case ChartType.LineStacked:
										igChart.ChartType = ChartType.LineMarkersStacked;
										break;
									case ChartType.LineStacked100:
										igChart.ChartType = ChartType.LineMarkersStacked100;
										break;
									case ChartType.Radar:
										igChart.ChartType = ChartType.RadarMarkers;
										break;
									case ChartType.XYScatterLinesNoMarkers:
										igChart.ChartType = ChartType.XYScatterLines;
										break;
									case ChartType.XYScatterSmoothNoMarkers:
										igChart.ChartType = ChartType.XYScatterSmooth;
										break;
								}
							}
						}
						break;
				}

				// The check uses the chart type after the promotions above, so a secondary value
				// axis read from the file is dropped whenever the final type cannot show one.
				bool supportsSecondaryValueAxis = WorksheetChart.SupportsSecondaryValueAxis( igChart.ChartType );

				if ( !supportsSecondaryValueAxis )
				{
					Axis secondaryValueAxis = igChart.AxisCollection[AxisType.Value, AxisGroup.Secondary];
					if ( secondaryValueAxis != null )
						igChart.AxisCollection.Remove( secondaryValueAxis );

					// Remap axis objects that are pointing to removed axis.
					foreach ( Axis axis in igChart.AxisCollection )
					{
						// Axes that crossed the removed axis are re-pointed: category axes to the
						// primary value axis, value and series axes to the primary category axis.
						// When no secondary value axis exists, secondaryValueAxis is null and the
						// comparison matches axes whose CrossAxis is null, so those also receive a
						// primary cross axis.
						if ( axis.CrossAxis == secondaryValueAxis )
						{
							switch ( axis.Type )
							{
								case AxisType.Category:
									axis.CrossAxis = igChart.AxisCollection[AxisType.Value, AxisGroup.Primary];
									break;

								case AxisType.Value:
								case AxisType.SeriesAxis:
									axis.CrossAxis = igChart.AxisCollection[AxisType.Category, AxisGroup.Primary];
									break;
							}
						}
					}
				}

				// High-low lines, drop lines and up-down bars are read only from the stock chart
				// group.
				var statChart = plotArea.StockChart;
				if ( statChart != null )
				{
					// Serialize high low lines
					var hiLowLines = statChart.HiLowLines;
					// Serialize drop lines
					var dropLines = statChart.DropLines;
					// Serialize up down bars
					var upDownBars = statChart.UpDownBars;

					if ( dropLines != null )
					{
						ChartDropLines igDropLines = new ChartDropLines();
						igDropLines.InitializeFrom( dropLines, sheet, loadManager );
						igChart.DropLines = igDropLines;
					}

					if ( hiLowLines != null )
					{
						ChartHighLowLines igHiLoLines = new ChartHighLowLines();
						igHiLoLines.InitializeFrom( hiLowLines, sheet, loadManager );
						igChart.HighLowLines = igHiLoLines;
					}

					if ( upDownBars != null )
					{
						UpDownBars igUpDownBars = new UpDownBars();
						igUpDownBars.InitializeFrom( upDownBars, sheet, loadManager );
						igChart.UpDownBars = igUpDownBars;
					}
				}

				// Set axis group.
				InitializeSeriesAxisGroup( igChart.AxisCollection, axisIDTable, dmlSeriesTable );

				// Set input for combo chart groups.
				if ( igChart.ChartType == ChartType.Combo )
				{
					// hasPrimary records whether any chart group references an axis that
					// InitializeAxes put in the primary group. Below, it decides whether groups
					// without axis IDs may still take the primary group.
					bool hasPrimary = false;

					foreach ( IChart dmlChart in dmlCharts )
					{
						if ( dmlChart.AxisIds != null )
						{
							foreach ( var axisId in dmlChart.AxisIds )
							{
								foreach ( var kvp in axisIDTable )
								{
									if ( kvp.Key == axisId.Val && kvp.Value.Item1.AxisGroup == AxisGroup.Primary )
									{
										hasPrimary = true;
										break;
									}
								}

								if ( hasPrimary )
									break;
							}
						}
					}

					// chartIndex counts only chart groups that have no axis IDs and carry a gap
					// width, slice angle, hole size or overlap. The first such group gets Primary
					// unless some group already owns a primary axis; every later one gets
					// Secondary. With no primary axis referenced, for example, two pie groups get
					// Primary and then Secondary.
					int chartIndex = 0;

					foreach ( IChart dmlChart in dmlCharts )
					{
						CT_GapAmount gapDepth;
						CT_GapAmount gapWidth;

						dmlChart.GetGap( out gapDepth, out gapWidth );

						int? firstSliceAngle = dmlChart.GetFirstSliceAngle();
						int? holeSize = dmlChart.GetHoleSize();

						int? overlap = dmlChart.GetOverlap();

						// A combo group is created only for chart groups carrying at least one of
						// these four values. A group with none of them, even one with a gap depth,
						// adds no ComboChartGroup.
						if ( gapWidth != null || firstSliceAngle != null || holeSize != null || overlap != null )
						{
							AxisGroup? axisGroup = null;

							if ( dmlChart.AxisIds != null )
							{
								// The group is taken from the first of the chart group's axis IDs
								// found in axisIDTable, whatever that axis's type.
								foreach ( var axisId in dmlChart.AxisIds )
								{
									foreach ( var kvp in axisIDTable )
									{
										if ( kvp.Key == axisId.Val )
										{
											axisGroup = kvp.Value.Item1.AxisGroup;
											break;
										}
									}

									if ( axisGroup != null )
										break;
								}
							}
							else
							{
								chartIndex++;

								axisGroup = ( hasPrimary )
									? AxisGroup.Secondary
									: ( chartIndex == 1 )
										? AxisGroup.Primary
										: AxisGroup.Secondary;
							}

							List<ISeries> dmlSeries = dmlChart.GetSeries();
							ISeries first = ( dmlSeries.Count > 0 )
								? dmlSeries[0]
								: null;

							if ( axisGroup != null && first != null )
							{
								// The combo group's type is computed from the chart group and its
								// first series. Types rejected by IsValidForComboChart are skipped
								// without a group being added.
								ChartType chartType = dmlChart.GetChartType( chartSpace, first );

								if ( WorksheetChart.IsValidForComboChart( chartType ) )
								{
									ComboChartGroup group = igChart.AddComboChartGroup( chartType, axisGroup.Value );

									// GapWidth is cast to int for the combo group, while the
									// chart-level GapWidth above receives the value uncast.
									if ( gapWidth != null )
										group.GapWidth = ( int )gapWidth.Val;

									if ( firstSliceAngle != null )
										group.FirstSliceAngle = firstSliceAngle.Value;

									if ( overlap != null )
										group.SeriesOverlap = overlap.Value;

									if ( holeSize != null )
										group.DoughnutHoleSize = holeSize.Value;
								}
							}
						}
					}
				}
			}
			finally
			{
				igChart.EndInitialize();
			}
		}

		#region Charts

		/// <summary>
		/// Copies thickness, fill and border from a wall or floor surface element onto the model
		/// wall; wallType is not consulted. A null surface leaves the wall unchanged, and the
		/// thickness value is cast to int.
		/// </summary>
		public static void InitializeFrom( this Wall instance, CT_Surface surface, WallType wallType, Sheet sheet )
		{
			if ( surface == null )
				return;

			if ( surface.Thickness != null )
				instance.Thickness = ( int )surface.Thickness.Val;

			CT_ShapeProperties_DML spPr = surface.SpPr;
			CT_LineProperties_DML ln = spPr != null ? spPr.Ln : null;

			if ( spPr != null )
				instance.Fill = DMLChartUtils.ToFill( spPr.Group2 );
			if ( ln != null )
			{
				ChartBorder border = new ChartBorder( null );
				DMLChartExtensions.InitializeFrom( border, ln, sheet );
				instance.Border = border;
			}
		}

		/// <summary>
		/// Routes the title's shape properties, text, text properties and layout through
		/// InitializeChartTextArea; the chart and axis parameters are not consulted. Overlay is
		/// only ever switched on here, so an absent or false overlay element leaves the title's
		/// current value.
		/// </summary>
		public static void InitializeFrom( this ChartTitle igTitle, CT_Title title, CT_Chart chart, IAxis axis, Sheet sheet,
			WorkbookLoadManagerExcel2007 loadManager )
		{
			// A DML title overrides the spPr and txPr of the DMLChartParent. But shared properties
			// such as txtPr/bodyPr of the title are not used to initialize our title.
			CT_ShapeProperties_DML spPr = title.SpPr;
			CT_LineProperties_DML ln = spPr != null ? spPr.Ln : null;
			InitializeChartTextArea( igTitle, spPr, ln, title.Tx, title.TxPr, title.Layout, sheet, loadManager );
			if ( title.Overlay != null && title.Overlay.ValResolved )
				igTitle.Overlay = true;
		}

		/// <summary>
		/// A missing display-units label leaves the model label untouched; otherwise the label's
		/// spPr, text, txPr and layout feed the overload below.
		/// </summary>
		public static void InitializeFrom( this DisplayUnitLabel igLabel, CT_DispUnitsLbl label, Sheet sheet,
			WorkbookLoadManagerExcel2007 loadManager )
		{
			if ( label == null )
				return;

			igLabel.InitializeFrom( label.SpPr, label.Tx, label.TxPr, label.Layout, sheet, loadManager );
		}

		/// <summary>
		/// Shared by the classic and extended-chart axis readers; the extended path passes a null
		/// layout.
		/// </summary>
		public static void InitializeFrom( this DisplayUnitLabel igLabel, CT_ShapeProperties_DML spPr,
			CT_Tx tx, CT_TextBody_DML txPr, CT_Layout layout, Sheet sheet, WorkbookLoadManagerExcel2007 loadManager )
		{
			CT_LineProperties_DML ln = spPr != null ? spPr.Ln : null;
			InitializeChartTextArea( igLabel, spPr, ln, tx, txPr, layout, sheet, loadManager );
		}

		/// <summary>
		/// Typing the local as ChartLineBase makes overload resolution pick the ChartLineBase
		/// extension, so fill and width are read by the shared line reader instead of this method
		/// calling itself.
		/// </summary>
		public static void InitializeFrom( this ChartSeriesLines igSerLines, CT_ChartLines chartLines, Sheet sheet, WorkbookLoadManagerExcel2007 loadManager )
		{
			ChartLineBase lineBase = igSerLines;
			lineBase.InitializeFrom( chartLines, sheet, loadManager );
		}

		/// <summary>
		/// Missing elements fall back to fixed defaults: Linear type, zero forward and backward
		/// values, no intercept, Quadratic order and a period of 2. The order's numeric value is
		/// cast through byte directly to TrendlinePolynomialOrder.
		/// </summary>
		public static void InitializeFrom( this Trendline instance, CT_Trendline trendline, Sheet sheet, WorkbookLoadManagerExcel2007 loadManager )
		{
			TrendlineType trendlineType = ( trendline.TrendlineType != null )
				? trendline.TrendlineType.Val.To_TrendlineType()
				: TrendlineType.Linear;

			instance.TrendlineType = trendlineType;

			instance.Backward = ( trendline.Backward != null ) ? trendline.Backward.Val : 0;
			instance.Forward = ( trendline.Forward != null ) ? trendline.Forward.Val : 0;
			instance.Intercept = ( trendline.Intercept != null ) ? ( double? )trendline.Intercept.Val : null;
			instance.Order = ( trendline.Order != null ) ? ( TrendlinePolynomialOrder )( byte )trendline.Order.Val : TrendlinePolynomialOrder.Quadratic;
			instance.Period = ( trendline.Period != null ) ? trendline.Period.Val : 2;
			instance.Name = trendline.Name;

			var spPr = trendline.SpPr;
			var ln = spPr != null ? spPr.Ln : null;
			if ( ln != null )
			{
				instance.Line = new TrendlineLine();
				DMLChartExtensions.InitializeFrom( instance.Line, ln, sheet );
			}

			// label stays null when the trendline has no label element, so the assignment below
			// clears any label the trendline held before.
			TrendlineLabel label = null;
			var trendlineLbl = trendline.TrendlineLbl;
			if ( trendlineLbl != null )
			{
				label = new TrendlineLabel();
				label.InitializeFrom( trendline, sheet, loadManager );
			}
			instance.Label = label;
		}

		/// <summary>
		/// Reads the label's text area and number format, then the equation and R-squared flags. It
		/// takes the whole trendline because those display flags live on the trendline element, not
		/// on its label.
		/// </summary>
		public static void InitializeFrom( this TrendlineLabel instance, CT_Trendline trendline, Sheet sheet, WorkbookLoadManagerExcel2007 loadManager )
		{
			var trendlineLbl = trendline != null ? trendline.TrendlineLbl : null;
			if ( trendlineLbl == null )
				return;

			CT_ShapeProperties_DML spPr = trendlineLbl.SpPr;
			CT_LineProperties_DML ln = spPr != null ? spPr.Ln : null;
			CT_Tx tx = trendlineLbl.Tx;
			CT_TextBody_DML txPr = trendlineLbl.TxPr;

			// Initialize chart text area.
			InitializeChartTextArea( instance, spPr, ln, trendlineLbl.Tx, trendlineLbl.TxPr, trendlineLbl.Layout, sheet, loadManager );
			
			// Number format.
			string fmtCode;
			bool linked;
			CT_NumFmt_Chart numFmt = trendlineLbl.NumFmt;
			// NumberFormat and NumberFormatLinked change only when a numFmt element exists;
			// From_CT_NumFmt also returns false for null.
			if ( numFmt != null && From_CT_NumFmt( numFmt, out fmtCode, out linked ) )
			{
				instance.NumberFormat = fmtCode;
				instance.NumberFormatLinked = linked;
			}

			instance.DisplayEquation = trendline.DispEq;
			instance.DisplayRSquared = trendline.DispRSqr;
		}

		/// <summary>
		/// Applies the shared label settings first and the layout afterwards, so a manual layout
		/// overrides any dLblPos with DataLabelPosition.Custom. Left and top come from the label's
		/// own layout; width and height come only from the extension's layout. ParseLayout's
		/// position output is discarded in both cases.
		/// </summary>
		public static void InitializeFrom( this DataLabel instance, CT_DLbl label, CT_Extension_DataLabels extDL,
			Sheet ws, WorkbookLoadManagerExcel2007 loadManager )
		{
			instance.InitializeFrom( label.Group.Group, label.Group.Tx, extDL, ws, loadManager );
			instance.IsDeleted = label.Delete;

			CT_Layout labelLayout = label.Group.Layout;
			CT_Layout extLayout = extDL != null ? extDL.Layout : null;

			if ( labelLayout != null )
			{
				ElementPosition position;
				double left;
				double top;
				double width;
				double height;
				bool? altModeLayout;

				DMLChartUtils.ParseLayout( labelLayout, out position, out left, out top, out width, out height, out altModeLayout );
				instance.Left = left;
				instance.Top = top;

				if ( labelLayout.ManualLayout != null )
					instance.LabelPosition = DataLabelPosition.Custom;
			}
			if ( extLayout != null )
			{
				ElementPosition position;
				double left;
				double top;
				double width;
				double height;
				bool? altModeLayout;

				DMLChartUtils.ParseLayout( extLayout, out position, out left, out top, out width, out height, out altModeLayout );
				instance.Width = width;
				instance.Height = height;
			}
		}

		/// <summary>
		/// The series-level dLbls element carries no text of its own, so null is passed for tx.
		/// That makes ShouldDeserialize return false, which clears the label text.
		/// </summary>
		public static void InitializeFrom( this DataLabel instance, CT_DLbls label, CT_Extension_DataLabels extDL,
			Sheet ws, WorkbookLoadManagerExcel2007 loadManager )
		{
			instance.InitializeFrom( label.Group.Group, null, extDL, ws, loadManager );
		}

		public static void InitializeFrom( this DataLabel instance, EG_DLblShared sharedProps, CT_Tx tx, CT_Extension_DataLabels extDL,
			Sheet ws, WorkbookLoadManagerExcel2007 loadManager )
		{
			// ShowRange is True only when the data-labels extension exists and its
			// showDataLabelsRange compares equal to true. Every other case, including a missing
			// extension, writes False instead of leaving a default.
			CT_Boolean showDataLabelsRange = ( extDL != null ) ? extDL.ShowDataLabelsRange : null;

			instance.ShowBubbleSize = sharedProps.ShowBubbleSize.ToExcelDefaultableBoolean();
			instance.ShowCategoryName = sharedProps.ShowCatName.ToExcelDefaultableBoolean();
			instance.ShowLegendKey = sharedProps.ShowLegendKey.ToExcelDefaultableBoolean();
			instance.ShowPercentage = sharedProps.ShowPercent.ToExcelDefaultableBoolean();
			instance.ShowRange = ( showDataLabelsRange == true ) ? ExcelDefaultableBoolean.True : ExcelDefaultableBoolean.False;
			instance.ShowSeriesName = sharedProps.ShowSerName.ToExcelDefaultableBoolean();
			instance.ShowValue = sharedProps.ShowVal.ToExcelDefaultableBoolean();

			CT_DLblPos dLblPos = sharedProps.DLblPos;
			if ( dLblPos != null )
				instance.LabelPosition = dLblPos.Val.ToDataLabelPosition();

			instance.Separator = sharedProps.Separator;

			string formatCode;
			bool isLinked;

			if ( From_CT_NumFmt( sharedProps.NumFmt, out formatCode, out isLinked ) )
			{
				instance.NumberFormat = formatCode;
				instance.NumberFormatLinked = isLinked;
			}

			var spPr = sharedProps.SpPr;
			var ln = spPr != null ? spPr.Ln : null;

			InitializeChartTextArea( instance, spPr, ln, tx, sharedProps.TxPr, null, ws, loadManager );
			// Custom text is kept only if ShouldDeserialize accepts the rich text: non-empty plain
			// runs and no fields. Otherwise Text is reset to null, even though
			// InitializeChartTextArea may have just set it.
			if ( !ShouldDeserialize( tx ) )
				instance.Text = null;
		}

		// DataPoint

		public static void InitializeFrom( this DataPoint instance, Series igSeries, CT_DPt dPt, Sheet ws,
			WorkbookLoadManagerExcel2007 loadManager )
		{
			// igSeries is not consulted here; a null dPt leaves the data point unchanged.
			if ( dPt == null )
				return;

			var spPr = dPt.SpPr;
			var ln = spPr != null ? spPr.Ln : null;
			var fill = spPr != null ? spPr.Group2 : null;
			if ( fill != null )
				instance.Fill = DMLChartUtils.ToFill( fill );
			if ( ln != null )
			{
				ChartBorder border = new ChartBorder();
				DMLChartExtensions.InitializeFrom( border, ln, ws );
				instance.Border = border;
			}

			// InvertIfNegative is always written, converted by Utilities.ToDefaultableBoolean from
			// an element that may be missing.
			instance.InvertIfNegative = Utilities.ToDefaultableBoolean( dPt.InvertIfNegative );

			if ( dPt.Explosion != null )
			{
				// Explosion is capped at 400, so a stored 650 becomes 400; values at or below the
				// cap pass through unchanged.
				int exp = Math.Min( 400, ( int )dPt.Explosion.Val );
				instance.Explosion = exp;
			}
		}

		#endregion

		#region CT_ChartLines

		/// <summary>
		/// Reads only the fill and width of a chart line's outline; a missing spPr or ln leaves
		/// both unchanged. The width, stored in EMUs, is cast to int and converted to points by
		/// Utilities.EMUToPoints.
		/// </summary>
		public static void InitializeFrom( this ChartLineBase igLine, CT_ChartLines chartLines, Sheet sheet, WorkbookLoadManagerExcel2007 loadManager )
		{
			if ( chartLines == null )
				return;

			var spPr = chartLines.SpPr;
			var ln = ( spPr != null ) ? spPr.Ln : null;

			// Serialize Line Fill
			if ( ln != null )
				igLine.Fill = DMLChartUtils.ToFill( ln.Group_Fill );

			if ( ln != null )
			{
				// Serialize Line Thickness
				if ( ln.W != null )
					igLine.WidthInPoints = Utilities.EMUToPoints( ( int )ln.W.Value );
			}
		}
		/// <summary>
		/// As with series lines, the ChartLineBase-typed local routes the call to the shared line
		/// reader.
		/// </summary>
		public static void InitializeFrom( this ChartDropLines igDropLines, CT_ChartLines chartLines, Sheet sheet, WorkbookLoadManagerExcel2007 loadManager )
		{
			ChartLineBase lineBase = igDropLines;
			lineBase.InitializeFrom( chartLines, sheet, loadManager );
		}
		/// <summary>
		/// Same routing as for drop lines: high-low lines reuse the shared ChartLineBase reader.
		/// </summary>
		public static void InitializeFrom( this ChartHighLowLines igHiLoLines, CT_ChartLines chartLines, Sheet sheet, WorkbookLoadManagerExcel2007 loadManager )
		{
			ChartLineBase lineBase = igHiLoLines;
			lineBase.InitializeFrom( chartLines, sheet, loadManager );
		}

		#endregion

		#region CT_UpDownBars
		/// <summary>
		/// GapWidth defaults to 150 when the element is absent, so any earlier gap width is always
		/// overwritten. Up and down bar styles are applied to the existing UpBar and DownBar
		/// objects rather than to new ones.
		/// </summary>
		public static void InitializeFrom( this UpDownBars igUpDownBars, CT_UpDownBars upDownBars, Sheet sheet, WorkbookLoadManagerExcel2007 loadManager )
		{
			if ( upDownBars == null )
				return;

			igUpDownBars.GapWidth = ( upDownBars.GapWidth != null ) ? upDownBars.GapWidth.Val : 150;

			// Process UpBars
			CT_UpDownBar upBar = upDownBars.UpBars;
			CT_UpDownBar downBar = upDownBars.DownBars;

			if ( upBar != null )
				igUpDownBars.UpBar.InitializeFrom( upBar, sheet, loadManager );

			if ( downBar != null )
				igUpDownBars.DownBar.InitializeFrom( downBar, sheet, loadManager );
		}
		#endregion

		#region CT_UpDownBar
		/// <summary>
		/// Copies fill and border from one up or down bar; a missing element or spPr leaves the bar
		/// unchanged.
		/// </summary>
		public static void InitializeFrom( this UpDownBar igUpDownBar, CT_UpDownBar upDownBar, Sheet sheet, WorkbookLoadManagerExcel2007 loadManager )
		{
			if ( upDownBar == null )
				return;

			CT_ShapeProperties_DML spPr = upDownBar.SpPr;
			CT_LineProperties_DML ln = spPr != null ? spPr.Ln : null;

			// Serialize spPr settings
			if ( spPr != null )
				igUpDownBar.Fill = DMLChartUtils.ToFill( spPr.Group2 );
			if ( ln != null )
			{
				ChartBorder border = new ChartBorder();
				DMLChartExtensions.InitializeFrom( border, ln, sheet );
				igUpDownBar.Border = border;
			}
		}
		#endregion

		#region ChartEx

		/// <summary>
		/// Reads an extended chart space. It returns before BeginInitialize when chart data, the
		/// plot area region or its series are missing, leaving such charts untouched; a null chart
		/// also yields a null region, so chart is non-null past these checks. Work then runs in
		/// order: chart type, fills, title, a data table keyed by data ID, axes keyed by axis ID,
		/// series that look both up, owner links, legend.
		/// </summary>
		public static void InitializeFrom( this WorksheetChart igChart, CT_ChartSpaceEx chartSpace, Sheet sheet, WorkbookLoadManagerExcel2007 loadManager )
		{
			CT_ChartEx chart = chartSpace.Chart;
			CT_PlotAreaEx plotArea = chart != null ? chart.PlotArea : null;
			CT_PlotAreaRegion plotAreaRegion = plotArea != null ? plotArea.PlotAreaRegion : null;
			CT_ChartData chartData = chartSpace.ChartData;

			if ( chartData == null )
				return;

			if ( plotAreaRegion == null )
				return;

			if ( plotAreaRegion.Series == null || plotAreaRegion.Series.Count == 0 )
				return;

			igChart.BeginInitialize( null );
			try
			{
				ChartBorder border = null;
				// shape properties
				CT_ShapeProperties_DML spPr = null;
				CT_LineProperties_DML ln = null;

				// The chart type is taken from the series layouts first, because series reading
				// later consults the chart-level type to force sunburst label positions.
				ChartType igChartType = GetChartType( chartSpace, plotAreaRegion.Series );
				igChart.ChartType = igChartType;

				spPr = chartSpace.SpPr;
				ln = spPr != null ? spPr.Ln : null;
				if ( spPr != null )
				{
					igChart.ChartArea.Fill = DMLChartUtils.ToFill( spPr.Group2 );
					if ( ln != null )
					{
						border = new ChartBorder();
						DMLChartExtensions.InitializeFrom( border, ln, sheet );
						igChart.ChartArea.Border = border;
					}
				}

				CT_PlotSurface plotSurface = plotAreaRegion.PlotSurface;
				if ( plotSurface != null )
				{
					spPr = plotSurface.SpPr;
					ln = spPr != null ? spPr.Ln : null;

					if ( spPr != null )
						igChart.PlotArea.Fill = DMLChartUtils.ToFill( spPr.Group2 );
					if ( ln != null )
					{
						border = new ChartBorder();
						DMLChartExtensions.InitializeFrom( border, ln, sheet );
						igChart.PlotArea.Border = border;
					}
				}

				// Title
				igChart.InitializeTitle( chart.Title, chartSpace, sheet, loadManager );

				// Serialize all data into table
				Dictionary<uint, CT_Data> dataTable = new Dictionary<uint, CT_Data>();
				// Data IDs must be unique: Dictionary.Add throws ArgumentException on a repeated
				// ID. Series find their data through their DataId.
				foreach ( CT_Data ctData in chartData.Data )
				{
					dataTable.Add( ctData.Id, ctData );
				}

				// Serialize axes
				Dictionary<uint, Axis> axisTable = new Dictionary<uint, Axis>();
				int categoryAxisCount = 0;
				int valueAxisCount = 0;
				// Axes with category scaling are category axes and all others are value axes. The
				// first of each kind is Primary and every later one Secondary, so three category
				// axes map to Primary, Secondary, Secondary.
				for ( int i = 0; i < plotArea.Axes.Count; i++ )
				{
					CT_Axis ctAxis = plotArea.Axes[i];
					AxisType axisType = ( ctAxis.CatScaling != null ) ? AxisType.Category : AxisType.Value;

					AxisGroup axisGroup = AxisGroup.Primary;
					switch ( axisType )
					{
						case AxisType.Category:
							++categoryAxisCount;
							axisGroup = ( categoryAxisCount == 1 )
								? AxisGroup.Primary
								: AxisGroup.Secondary;
							break;

						case AxisType.Value:
							++valueAxisCount;
							axisGroup = ( valueAxisCount == 1 )
								? AxisGroup.Primary
								: AxisGroup.Secondary;
							break;
					}

					Axis igAxis = igChart.AxisCollection.Add( axisType, axisGroup );
					igAxis.InitializeFrom( ctAxis, chartSpace, sheet, loadManager );
					axisTable.Add( ctAxis.Id, igAxis );
				}

				// Serialize series					
				HashSet<uint> hiddenSeriesIndexes = new HashSet<uint>();
				Dictionary<uint, CT_Series> seriesTable = new Dictionary<uint, CT_Series>();
				// Series are keyed by their position in the region's list, which is the index that
				// ownerIdx values refer to. Hidden positions are collected first so the next pass
				// can also skip series owned by a hidden one.
				for ( int i = 0; i < plotAreaRegion.Series.Count; i++ )
				{
					CT_Series ctSeries = plotAreaRegion.Series[i];

					seriesTable.Add( unchecked( ( uint )i ), ctSeries );

					if ( ctSeries.Hidden != null )
					{
						if ( ctSeries.Hidden.Value )
							hiddenSeriesIndexes.Add( unchecked( ( uint )i ) );
					}
				}

				Dictionary<CT_Series, Series> igSeriesToCTSeriesTable = new Dictionary<CT_Series, Series>();

				// A series is skipped when it is hidden or when its owner index names a hidden
				// series. If series 1 is hidden, a series with ownerIdx 1 is skipped too. A series
				// owned by that skipped series is still created, because only one level of
				// ownership is checked.
				foreach ( CT_Series ctSeries in plotAreaRegion.Series )
				{
					if ( ctSeries.Hidden != null )
					{
						if ( ctSeries.Hidden.Value )
							continue;
					}

					if ( ctSeries.OwnerIdx != null )
					{
						if ( hiddenSeriesIndexes.Contains( ctSeries.OwnerIdx.Value ) )
							continue;
					}

					Series igSeries = igChart.SeriesCollection.Add();
					igSeries.InitializeFrom( igChart, ctSeries, chartSpace, sheet, loadManager, dataTable, axisTable, seriesTable );
					igSeriesToCTSeriesTable.Add( ctSeries, igSeries );
				}

				// Initialize owning series
				for ( int i = 0; i < plotAreaRegion.Series.Count; i++ )
				{
					CT_Series ctSeries = plotAreaRegion.Series[i];

					if ( ctSeries.OwnerIdx != null )
					{
						int ownerIndex = unchecked( ( int )ctSeries.OwnerIdx.Value );
						if ( ownerIndex >= 0 && ownerIndex < plotAreaRegion.Series.Count )
						{
							CT_Series ownerCtSeries = plotAreaRegion.Series[ownerIndex];

							Series igSeries = null;
							Series igOwnerSeries = null;
							if ( igSeriesToCTSeriesTable.TryGetValue( ctSeries, out igSeries ) && igSeriesToCTSeriesTable.TryGetValue( ownerCtSeries, out igOwnerSeries ) )
							{
								igSeries.OwningSeries = igOwnerSeries;
							}
						}
					}
				}

				// Legend
				if ( chart.Legend != null )
				{
					Legend igLegend = new Legend();
					igLegend.InitializeFrom( chart.Legend, igChart, sheet, loadManager );
					igChart.Legend = igLegend;
				}
			}
			finally
			{
				igChart.EndInitialize();
			}
		}


		/// <summary>
		/// Reads one extended-chart series: data references, name, fill and line, axis group and
		/// layout-specific settings, then data points, subtotals and labels. Those last three are
		/// merged into one table keyed by point index, which is handed to the data point collection
		/// once at the end. If the series' data ID is not in dataTable, the method returns right
		/// after setting ChartType, and the series keeps only its type.
		/// </summary>
		public static void InitializeFrom( this Series igSeries, WorksheetChart igChart, CT_Series series, CT_ChartSpaceEx chartSpace, Sheet sheet, WorkbookLoadManagerExcel2007 loadManager, Dictionary<uint, CT_Data> dataTable, Dictionary<uint, Axis> axisTable, Dictionary<uint, CT_Series> seriesTable )
		{
			igSeries.ChartType = series.LayoutId.ToChartType();

			// Parse XValues
			Debug.Assert( series.DataId != null, "Chart data is required." );
			SingleTargetFormula formula = null;
			CT_DataId ctDataId = series.DataId;
			if ( ctDataId != null )
			{
				CT_Data ctData;
				if ( !dataTable.TryGetValue( ctDataId.Val, out ctData ) )
					return;

				if ( ctData.StrDim != null )
				{
					NamedReference reference = null;
					// formula keeps the string-dimension reference. The numeric or color
					// dimension below resolves its own reference and does not reuse this one.
					if ( ctData.StrDim.F != null && chartSpace.NamedReferences.TryGetValue( ctData.StrDim.F.Value, out reference ) )
					{
						formula = reference.FormulaInternal;
					}
					// XValues are created whenever a string dimension exists, even when its
					// formula cannot be resolved, in which case formula is null.
					igSeries.XValues = new XValues( sheet, formula, XValuesDataType.String, null, null );
				}

				if ( ctData.NumDim != null )
				{
					formula = null;
					NamedReference reference = null;
					if ( ctData.NumDim.F != null && chartSpace.NamedReferences.TryGetValue( ctData.NumDim.F.Value, out reference ) )
					{
						formula = reference.FormulaInternal;
					}

					// A numeric dimension takes precedence. The colour string dimension is used
					// only when no numeric dimension exists, and it marks the values as coloured
					// by secondary category values.
					igSeries.Values = new SeriesValues( sheet, formula, null, false );
				}
				else if ( ctData.StrDimColor != null )
				{
					formula = null;
					NamedReference reference = null;
					if ( ctData.StrDimColor.F != null && chartSpace.NamedReferences.TryGetValue( ctData.StrDimColor.F.Value, out reference ) )
					{
						formula = reference.FormulaInternal;
					}

					igSeries.Values = new SeriesValues( sheet, formula, null, false );
					igSeries.Values._colorBySecondaryCategoryValues = true;
				}
			}

			// Parse series name
			if ( series.Tx != null && series.Tx.TxData != null )
			{
				formula = null;
				NamedReference reference = null;
				if ( series.Tx.TxData.F != null && series.Tx.TxData.F.Value != null && chartSpace.NamedReferences.TryGetValue( series.Tx.TxData.F.Value, out reference ) )
				{
					formula = reference.FormulaInternal;
				}

				// The cached literal text is passed together with the possibly null formula, and
				// SeriesName.DeSerialize builds the name from both.
				string strLit = series.Tx.TxData.V;

				igSeries.Name = SeriesName.DeSerialize( sheet, formula, strLit );
			}

			// Shape properties
			CT_ShapeProperties_DML spPr = series.SpPr;
			CT_LineProperties_DML ln = spPr != null ? spPr.Ln : null;

			if ( spPr != null )
			{
				igSeries.Fill = DMLChartUtils.ToFill( spPr.Group2 );
			}

			if ( ln != null )
			{
				// ChartExDeserializer.UsesLineFill, applied to the series chart type, decides
				// whether the outline becomes a series Line or a Border.
				bool useLineFill = ChartExDeserializer.UsesLineFill( igSeries.ChartType );
				if ( useLineFill )
				{
					ChartLine line = new ChartLine();
					DMLChartExtensions.InitializeFrom( line, ln, sheet );
					igSeries.Line = line;
				}
				else
				{
					ChartBorder border = new ChartBorder();
					DMLChartExtensions.InitializeFrom( border, ln, sheet );
					igSeries.Border = border;
				}
			}

			// Axis group
			foreach ( ST_AxisId axisId in series.AxisIds )
			{
				// The series takes the group of the first listed axis that is a value axis.
				// Category axes are skipped, and if none matches, the series keeps its current
				// AxisGroup.
				Axis axis = null;
				if ( axisTable.TryGetValue( axisId.Value, out axis ) )
				{
					if ( axis.Type == AxisType.Value )
					{
						igSeries.AxisGroup = axis.AxisGroup;
						break;
					}
				}
			}

			// Serialize LayoutProperties settings
			CT_SeriesLayoutProperties layoutPr = series.LayoutPr;
			CT_Binning binning = layoutPr != null ? layoutPr.Binning : null;
			if ( binning != null )
			{
				igSeries.AxisBinning = ChartExDeserializer.ToCategoryAxisBinning( binning );
			}

			// Box-and-whisker settings are built even when layoutPr is null;
			// ToBoxAndWhiskerSettings then receives the null.
			if ( igSeries.ChartType == ChartType.BoxAndWhisker )
			{
				igSeries.BoxAndWhiskerSettings = ChartExDeserializer.ToBoxAndWhiskerSettings( layoutPr );
			}

			if ( layoutPr != null && layoutPr.Visibility != null )
			{
				if ( layoutPr.Visibility.ConnectorLines != null )
					igSeries.ShowWaterfallConnectorLines = layoutPr.Visibility.ConnectorLines.Value;
			}

			if ( layoutPr != null && layoutPr.Geography != null )
			{
				igSeries.GeographicMapSettings = To_GeographicMapSettings( layoutPr.Geography, series.ValueColors, series.ValueColorPositions, layoutPr.RegionLabelLayout, sheet );
			}

			List<CT_DataPoint> dataPoints = series.DataPoints;
			// The table exists only when there are explicit data points. The subtotal and label
			// steps below create it on demand; if all three sources are empty it stays null and
			// the collection is not touched.
			Dictionary<int, DataPoint> dataPointTable = ( dataPoints.Count > 0 ) ? new Dictionary<int, DataPoint>() : null;
			for ( int i = 0; i < dataPoints.Count; i++ )
			{
				CT_DataPoint ctDataPoint = dataPoints[i];

				// Shape Properties
				spPr = ctDataPoint.SpPr;
				ln = spPr != null ? spPr.Ln : null;

				ChartFillBase fill = spPr != null ? DMLChartUtils.ToFill( spPr.Group2 ) : null;

				ChartBorder border = null;

				if ( ln != null )
				{
					border = new ChartBorder();
					DMLChartExtensions.InitializeFrom( border, ln, sheet );
				}

				DataPoint dataPoint = new DataPoint( null );
				dataPoint.Fill = fill;
				dataPoint.Border = border;

				// When two data points share an index, the first is kept and later ones are
				// dropped. The unchecked cast turns indexes above int.MaxValue into negative keys.
				int index = unchecked( ( int )ctDataPoint.Idx );
				DataPoint tmp = null;
				if ( !dataPointTable.TryGetValue( index, out tmp ) )
					dataPointTable.Add( index, dataPoint );
			}

			CT_Subtotals ctSubtotals = layoutPr != null ? layoutPr.Subtotals : null;
			if ( ctSubtotals != null && ctSubtotals.Idx.Count > 0 )
			{
				if ( dataPointTable == null )
					dataPointTable = new Dictionary<int, DataPoint>();

				// Each subtotal index is flagged SetAsTotal, with a bare data point created for
				// indexes that had no explicit point. Subtotals {0, 4} with a styled point at 4
				// create a new point 0 and reuse point 4.
				foreach ( var idx in ctSubtotals.Idx )
				{
					int index = unchecked( ( int )idx );

					DataPoint tmp = null;
					if ( !dataPointTable.TryGetValue( index, out tmp ) )
					{
						tmp = new DataPoint( null );
						dataPointTable.Add( index, tmp );
					}
					tmp.SetAsTotal = true;
				}
			}

			var ctDataLabels = series.DataLabels;
			if ( ctDataLabels != null )
			{
				// We always use center position for chartEx and sunburst
				DataLabelPosition? position = null;
				// The type is read from the series' owning chart, which was set from GetChartType
				// before any series was read. For sunburst charts the centre position replaces the
				// file's position on both the series labels and each per-point label.
				if ( igSeries.Chart.ChartType == ChartType.Sunburst )
					position = DataLabelPosition.Center;

				igSeries.ShowDataLabels = true;

				// The layout properties go along so the parent-label layout, which only series
				// labels carry, can be applied.
				igSeries.DataLabels.InitializeFrom( ctDataLabels, layoutPr, sheet, loadManager );
				if ( position != null )
					igSeries.DataLabels.LabelPosition = position.Value;

				if ( ctDataLabels.DataLabels.Count > 0 )
				{
					if ( dataPointTable == null )
						dataPointTable = new Dictionary<int, DataPoint>();

					foreach ( CT_DataLabel ctDataLabel in ctDataLabels.DataLabels )
					{
						int index = unchecked( ( int )ctDataLabel.Idx );
						DataPoint dataPoint = null;
						if ( !dataPointTable.TryGetValue( index, out dataPoint ) )
						{
							dataPoint = new DataPoint( null );
							dataPointTable.Add( index, dataPoint );
						}

						DataLabel dataLabel = new DataLabel();
						dataLabel.InitializeFrom( ctDataLabel, sheet, loadManager );

						if ( position != null )
							dataLabel.LabelPosition = position.Value;

						dataPoint.DataLabel = dataLabel;
					}

					// A hidden label reuses the label created in the previous loop for the same
					// index, or a new one, and marks it deleted. A point listed in both
					// collections therefore ends with its styled label flagged IsDeleted.
					foreach ( CT_DataLabelHidden ctDataLabelHidden in ctDataLabels.HiddenDataLabels )
					{
						int index = unchecked( ( int )ctDataLabelHidden.Idx );
						DataPoint dataPoint = null;
						if ( !dataPointTable.TryGetValue( index, out dataPoint ) )
						{
							dataPoint = new DataPoint( null );
							dataPointTable.Add( index, dataPoint );
						}

						DataLabel dataLabel = dataPoint.DataLabel;
						if ( dataLabel == null )
							dataLabel = new DataLabel();

						dataLabel.IsDeleted = true;

						if ( position != null )
							dataLabel.LabelPosition = position.Value;

						dataPoint.DataLabel = dataLabel;
					}
				}
			}

			if ( dataPointTable != null )
			{
				igSeries.DataPointCollection.InitializeDataPoints( dataPointTable );
			}
		}

		/// <summary>
		/// Applies overlay, position, fill, border and text properties, then replaces the legend
		/// entries with one fresh entry per series now in the chart. It must therefore run after
		/// all series are added, as the chart reader does.
		/// </summary>
		public static void InitializeFrom( this Legend instance, CT_LegendEx legend, WorksheetChart igChart,
			Sheet sheet, WorkbookLoadManagerExcel2007 loadManager )
		{
			if ( legend == null )
				return;

			if ( legend.Overlay != null )
				instance.Overlay = legend.Overlay.Value;

			// Position
			if ( legend.Pos != null )
			{
				// A missing alignment defaults to centre, so a legend that gives only a side gets
				// that side's centred position from ToLegendPosition.
				ST_PosAlign align = legend.Align != null ? legend.Align.Value : ST_PosAlign.ctr;
				instance.Position = legend.Pos.Value.ToLegendPosition( align );
			}

			// shape properties
			CT_ShapeProperties_DML spPr = legend.SpPr;
			CT_LineProperties_DML ln = spPr != null ? spPr.Ln : null;

			if ( spPr != null )
				instance.Fill = DMLChartUtils.ToFill( spPr.Group2 );
			if ( ln != null )
			{
				ChartBorder border = new ChartBorder();
				DMLChartExtensions.InitializeFrom( border, ln, sheet );
				instance.Border = border;
			}

			CT_TextBody_DML txPr = legend.TxPr;
			if ( txPr != null )
			{
				DMLChartUtils.InitializeLegendTextProps( instance, txPr, sheet );
			}

			int count = igChart.SeriesCollection.Count;
			LegendEntry[] entries = new LegendEntry[count];
			for ( int i = 0; i < count; i++ )
			{
				entries[i] = new LegendEntry( instance );
			}
			instance.LegendEntries.ReplaceEntries( entries );
		}

		/// <summary>
		/// The cast hands the shared label fields to the DataLabel overload first; the parent-label
		/// layout, which exists only on series labels, is applied afterwards.
		/// </summary>
		public static void InitializeFrom( this SeriesDataLabels instance, ChartExDataLabelBase dLbls, CT_SeriesLayoutProperties layoutPr, Sheet sheet, WorkbookLoadManagerExcel2007 loadManager )
		{
			( ( DataLabel )instance ).InitializeFrom( dLbls, sheet, loadManager );
			if ( layoutPr != null && layoutPr.ParentLabelLayout != null )
			{
				instance.ParentLabelLayout = layoutPr.ParentLabelLayout.Val.ToParentLabelLayout();
			}
		}
		/// <summary>
		/// When numFmt has no sourceLinked attribute, linking is inferred from the code: an empty
		/// or null FormatCode counts as linked, "0.00" as not linked. Text is never read from these
		/// labels, since tx is passed as null.
		/// </summary>
		public static void InitializeFrom( this DataLabel instance, ChartExDataLabelBase dLbls, Sheet sheet, WorkbookLoadManagerExcel2007 loadManager )
		{
			if ( dLbls == null )
				return;

			if ( dLbls.NumFmt != null )
			{
				instance.NumberFormat = dLbls.NumFmt.FormatCode;
				instance.NumberFormatLinked = dLbls.NumFmt.SourceLinked != null ? dLbls.NumFmt.SourceLinked.Value : string.IsNullOrEmpty( instance.NumberFormat );
			}

			CT_ShapeProperties_DML spPr = dLbls.SpPr;
			CT_LineProperties_DML ln = spPr != null ? spPr.Ln : null;
			CT_Tx tx = null; // not supported
			CT_TextBody_DML txPr = dLbls.TxPr;
			InitializeChartTextArea( instance, spPr, ln, tx, txPr, null, sheet, loadManager );

			// Separator
			instance.Separator = dLbls.Separator;

			InitializeFromVisibility( instance, dLbls.Visibility, sheet, loadManager );

			// Label position
			if ( dLbls.Pos != null )
				instance.LabelPosition = dLbls.Pos.Value.ToDataLabelPosition();
		}

		/// <summary>
		/// Only category name, series name and value visibility are set here; other Show flags keep
		/// their values, and a null element changes nothing.
		/// </summary>
		public static void InitializeFromVisibility( this DataLabel igDataLabel, CT_DataLabelVisibilities visibilities, Sheet sheet, WorkbookLoadManagerExcel2007 loadManager )
		{
			if ( visibilities == null )
				return;

			igDataLabel.ShowCategoryName = visibilities.CategoryName.ToExcelDefaultableBoolean();
			igDataLabel.ShowSeriesName = visibilities.SeriesName.ToExcelDefaultableBoolean();
			igDataLabel.ShowValue = visibilities.Value.ToExcelDefaultableBoolean();
		}

		/// <summary>
		/// Reads one extended-chart axis. Unlike the classic reader, a hidden flag can only hide
		/// the axis, never show it. With a units element but no named unit, the display unit is
		/// Custom, and a units label whose text parses as a number becomes the custom unit value.
		/// </summary>
		public static void InitializeFrom( this Axis igAxis, CT_Axis axis, CT_ChartSpaceEx chartSpace, Sheet sheet, WorkbookLoadManagerExcel2007 loadManager )
		{
			// Serialize text options
			Workbook workbook = sheet.Workbook;
			// deserializeBodyPr is true because this path has no other body-properties handling;
			// InitializeAxis passes false and reads bodyPr itself.
			igAxis.InitializeFromTxPr( axis.TxPr, workbook, deserializeBodyPr: true );

			// Serialize shape properties
			CT_ShapeProperties_DML spPr = axis.SpPr;
			CT_LineProperties_DML ln = spPr != null ? spPr.Ln : null;

			// Serialize shape properties
			if ( spPr != null )
				igAxis.TickLabels.Fill = DMLChartUtils.ToFill( spPr.Group2 );
			if ( ln != null )
			{
				ChartTickLines tickLines = new ChartTickLines();
				( ( ChartLineBase )tickLines ).InitializeFrom( ln, sheet );
				igAxis.TickLines = tickLines;
			}

			igAxis.InitializeFromAxisScaling( axis.CatScaling, axis.ValScaling, sheet, loadManager );

			igAxis.InitializeTitle( axis.Title, chartSpace, sheet, loadManager );

			// Serialize axis number format
			if ( axis.NumFmt != null )
			{
				igAxis.TickLabels.NumberFormat = axis.NumFmt.FormatCode;
				if ( axis.NumFmt.SourceLinked != null )
					igAxis.TickLabels.NumberFormatLinked = axis.NumFmt.SourceLinked.Value;
			}

			if ( axis.MajorGridlines != null )
			{
				ChartGridLines majorGridLines = DMLChartUtils.CreateGridLine( axis.MajorGridlines.SpPr, GridLineType.Major, igAxis, true );
				igAxis.MajorGridLines = majorGridLines;
			}
			if ( axis.MinorGridlines != null )
			{
				ChartGridLines minorGridLines = DMLChartUtils.CreateGridLine( axis.MinorGridlines.SpPr, GridLineType.Minor, igAxis, true );
				igAxis.MinorGridLines = minorGridLines;
			}

			// A missing tick-mark element or type writes None, so an earlier tick-mark setting
			// never survives this reader.
			if ( axis.MajorTickMarks != null && axis.MajorTickMarks.Type != null )
				igAxis.MajorTickMark = axis.MajorTickMarks.Type.Value.ToTickMark();
			else
				igAxis.MajorTickMark = TickMark.None;
			if ( axis.MinorTickMarks != null && axis.MinorTickMarks.Type != null )
				igAxis.MinorTickMark = axis.MinorTickMarks.Type.Value.ToTickMark();
			else
				igAxis.MinorTickMark = TickMark.None;

			if ( axis.Hidden != null && axis.Hidden.Value )
				igAxis.Visible = false;

			CT_AxisUnits units = axis.Units;

			if ( units != null )
			{
				if ( units.Unit != null )
					igAxis.DisplayUnit = units.Unit.Value.ToDisplayUnit();
				else
					igAxis.DisplayUnit = DisplayUnit.Custom;

				var unitsLabel = units.UnitsLabel;
				if ( unitsLabel != null )
				{
					DisplayUnitLabel igDisplayUnitLabel = new DisplayUnitLabel();

					// CT_Tx
					CT_Tx tx = null;
					if ( unitsLabel.Tx != null )
						tx = unitsLabel.Tx.To_CT_Tx();

					igDisplayUnitLabel.InitializeFrom( unitsLabel.SpPr, tx, unitsLabel.TxPr, null, sheet, loadManager );
					igAxis.DisplayUnitLabel = igDisplayUnitLabel;

					// A units label reading "1000" sets DisplayUnitCustom to 1000 and removes the
					// label text. double.TryParse without a culture argument uses the current
					// culture, so decimal and group separators follow the running thread.
					if ( igAxis.DisplayUnit == DisplayUnit.Custom )
					{
						if ( igDisplayUnitLabel.Text != null )
						{
							string text = igDisplayUnitLabel.Text.UnformattedString;
							double value;
							if ( double.TryParse( text, out value ) )
							{
								igAxis.DisplayUnit = DisplayUnit.Custom;
								igAxis.DisplayUnitCustom = value;
								igDisplayUnitLabel.Text = null;
							}
						}
					}
				}
			}
		}

		/// <summary>
		/// Category scaling takes precedence; value scaling is read only when category scaling is
		/// absent. The gap width is stored as a fraction, multiplied by 100 and clamped to 0..500,
		/// so 1.5 becomes 150 and 6 becomes 600, which the clamp lowers to 500.
		/// </summary>
		public static void InitializeFromAxisScaling( this Axis igAxis, CT_CategoryAxisScaling catScaling, CT_ValueAxisScaling valScaling, Sheet sheet, WorkbookLoadManagerExcel2007 loadManager )
		{
			// Process gap width and overlap
			if ( catScaling != null )
			{
				if ( catScaling.GapWidth != null && catScaling.GapWidth.Value != null )
				{
					double gapWidth = catScaling.GapWidth.Value.Value * 100;

					gapWidth = Math.Min( gapWidth, 500 );
					gapWidth = Math.Max( gapWidth, 0 );

					igAxis.GapWidth = gapWidth;
				}
			}
			// scale properties
			else if ( valScaling != null )
			{
				// Maximum/Minimum scaling
				if ( valScaling.Max == null )
				{
					// Each bound and unit follows the same rule. A missing element means
					// automatic; a present one copies its Auto flag and, when given, its value, so
					// a value can be stored while Auto is still true.
					igAxis.MaximumScaleIsAuto = true;
				}
				else
				{
					igAxis.MaximumScaleIsAuto = valScaling.Max.Auto;
					if ( valScaling.Max.Value != null )
						igAxis.MaximumScale = valScaling.Max.Value.Value;
				}

				if ( valScaling.Min == null )
				{
					igAxis.MinimumScaleIsAuto = true;
				}
				else
				{
					igAxis.MinimumScaleIsAuto = valScaling.Min.Auto;
					if ( valScaling.Min.Value != null )
						igAxis.MinimumScale = valScaling.Min.Value.Value;
				}

				// Major/Minor unit
				if ( valScaling.MajorUnit == null )
				{
					igAxis.MajorUnitIsAuto = true;
				}
				else
				{
					igAxis.MajorUnitIsAuto = valScaling.MajorUnit.Auto;
					if ( valScaling.MajorUnit.Value != null )
						igAxis.MajorUnit = valScaling.MajorUnit.Value.Value;
				}

				if ( valScaling.MinorUnit == null )
				{
					igAxis.MinorUnitIsAuto = true;
				}
				else
				{
					igAxis.MinorUnitIsAuto = valScaling.MinorUnit.Auto;
					if ( valScaling.MinorUnit.Value != null )
						igAxis.MinorUnit = valScaling.MinorUnit.Value.Value;
				}
			}
		}

		/// <summary>
		/// Builds a new title whose text comes from its rich text when present. The TxData literal
		/// is used only when no text resulted and the literal is non-empty. A fresh empty CT_Layout
		/// is passed, so the title's position and offsets are whatever ParseLayout yields for an
		/// empty layout.
		/// </summary>
		public static ChartTitle ToTitle( this ChartExTitleBase title, CT_ChartSpaceEx chartSpace, Sheet sheet, WorkbookLoadManagerExcel2007 loadManager )
		{
			if ( title == null )
				return null;

			ChartTitle igTitle = new ChartTitle();

			// shape properties
			CT_ShapeProperties_DML spPr = title.SpPr;
			CT_LineProperties_DML ln = spPr != null ? spPr.Ln : null;			
			CT_TextBody_DML rich = title.Tx != null ? title.Tx.Rich : null;
			CT_Tx ctTx = new CT_Tx()
			{
				Rich = rich
			};
			InitializeChartTextArea( igTitle, spPr, ln, ctTx, title.TxPr, new CT_Layout(), sheet, loadManager );


			if ( title.Tx != null && title.Tx.TxData != null )
			{
				// Deserialize formula
				CT_Formula formula = title.Tx.TxData.F;				
				NamedReference reference = null;
				// A formula is attached only when it names an entry in the chart space's
				// NamedReferences; the literal below is considered either way.
				if ( formula != null && chartSpace.NamedReferences.TryGetValue( formula.Value, out reference ) )
				{
					igTitle.FormulaInternal = reference.FormulaInternal;
				}
				string strLit = title.Tx.TxData.V;

				if ( igTitle.Text == null && !string.IsNullOrEmpty( strLit ) )
				{
					igTitle.Text = new FormattedString( strLit );
				}
			}

			return igTitle;
		}

		public static void InitializeTitle( this Axis igAxis, CT_AxisTitle title, CT_ChartSpaceEx chartSpace, Sheet sheet, WorkbookLoadManagerExcel2007 loadManager )
		{
			if ( title == null )
				return;

			igAxis.AxisTitle = title.ToTitle( chartSpace, sheet, loadManager );
		}

		/// <summary>
		/// The title's position comes from its pos and align values through ToElementPosition;
		/// overlay is copied only when present.
		/// </summary>
		public static void InitializeTitle( this WorksheetChart igChart, CT_ChartTitle title, CT_ChartSpaceEx chartSpace, Sheet sheet, WorkbookLoadManagerExcel2007 loadManager )
		{
			if ( title == null )
				return;

			ChartTitle igTitle = title.ToTitle( chartSpace, sheet, loadManager );
			if ( title.Overlay != null )
				igTitle.Overlay = title.Overlay.Value;

			igTitle.Position = ToElementPosition( title.Pos, title.Align );

			igChart.ChartTitle = igTitle;
		}

		/// <summary>
		/// A missing side defaults to top and a missing alignment to centre, so null/null gives
		/// Top. On the left and right sides, min maps to the upper end and max to the lower end: l
		/// with min gives LeftTop, r with max gives RightBottom. Any combination not matched falls
		/// back to Top.
		/// </summary>
		private static ElementPosition ToElementPosition( ST_SidePos? pos, ST_PosAlign? align )
		{
			if ( pos == null )
				pos = ST_SidePos.t;

			if ( align == null )
				align = ST_PosAlign.ctr;

			ST_SidePos sidePos = pos.Value;

			switch ( sidePos )
			{
				case ST_SidePos.t: // Top
					switch ( align.Value )
					{
						case ST_PosAlign.ctr:
							return ElementPosition.Top;
						case ST_PosAlign.min:
							return ElementPosition.TopLeft;
						case ST_PosAlign.max:
							return ElementPosition.TopRight;
					}
					break;

				case ST_SidePos.b: // Bottom
					switch ( align.Value )
					{
						case ST_PosAlign.ctr:
							return ElementPosition.Bottom;
						case ST_PosAlign.min:
							return ElementPosition.BottomLeft;
						case ST_PosAlign.max:
							return ElementPosition.BottomRight;
					}
					break;

				case ST_SidePos.l: // left
					switch ( align.Value )
					{
						case ST_PosAlign.ctr:
							return ElementPosition.Left;
						case ST_PosAlign.min:
							return ElementPosition.LeftTop;
						case ST_PosAlign.max:
							return ElementPosition.LeftBottom;
					}
					break;

				case ST_SidePos.r: // Right
					switch ( align.Value )
					{
						case ST_PosAlign.ctr:
							return ElementPosition.Right;
						case ST_PosAlign.min:
							return ElementPosition.RightTop;
						case ST_PosAlign.max:
							return ElementPosition.RightBottom;
					}
					break;
			}
			return ElementPosition.Top;
		}

		/// <summary>
		/// Scans series in order and returns at the first whose layout decides the chart type, so
		/// [clusteredColumn, paretoLine] yields Pareto. Clustered-column series are only counted:
		/// if no deciding layout appears, any of them make the chart a Histogram. An empty list or
		/// only other layouts give Unknown.
		/// </summary>
		public static ChartType GetChartType( this CT_ChartSpaceEx instance, List<CT_Series> seriesList )
		{
			int bars = 0;
			foreach ( var series in seriesList )
			{
				switch ( series.LayoutId )
				{
					case ST_SeriesLayout.clusteredColumn:
					{
						bars++;
					}
					break;

					case ST_SeriesLayout.paretoLine:
					{
						return ChartType.Pareto;
					}

					case ST_SeriesLayout.boxWhisker:
					{
						return ChartType.BoxAndWhisker;
					}

					case ST_SeriesLayout.funnel:
					{
						return ChartType.Funnel;
					}

					case ST_SeriesLayout.regionMap:
					{
						return ChartType.RegionMap;
					}

					case ST_SeriesLayout.sunburst:
					{
						return ChartType.Sunburst;
					}

					case ST_SeriesLayout.treemap:
					{
						return ChartType.Treemap;
					}

					case ST_SeriesLayout.waterfall:
					{
						return ChartType.Waterfall;
					}
				}
			}

			if ( bars > 0 )
				return ChartType.Histogram;

			return ChartType.Unknown;
		}

		/// <summary>
		/// Per-series mapping. Unlike GetChartType above, clusteredColumn maps to ColumnClustered
		/// here, so a Histogram chart's series carry that type; layouts not listed give Unknown.
		/// </summary>
		public static ChartType ToChartType( this ST_SeriesLayout instance )
		{
			switch ( instance )
			{
				case ST_SeriesLayout.boxWhisker:
					return ChartType.BoxAndWhisker;
				case ST_SeriesLayout.clusteredColumn:
					return ChartType.ColumnClustered;
				case ST_SeriesLayout.paretoLine:
					return ChartType.Pareto;
				case ST_SeriesLayout.sunburst:
					return ChartType.Sunburst;
				case ST_SeriesLayout.treemap:
					return ChartType.Treemap;
				case ST_SeriesLayout.waterfall:
					return ChartType.Waterfall;
				case ST_SeriesLayout.funnel:
					return ChartType.Funnel;
				case ST_SeriesLayout.regionMap:
					return ChartType.RegionMap;
			}

			return ChartType.Unknown;
		}

		/// <summary>
		/// Returns null only when every input is null. More than two stored colour positions select
		/// Gradient: a count of 3 gives Gradient and 2 gives Ordinal. A colours object is built
		/// only if some colour exists or the mode is Gradient. Without a geography element, fixed
		/// culture tags and a fixed attribution string are used, and projection and mapping area
		/// stay null.
		/// </summary>
		public static GeographicMapSettings To_GeographicMapSettings( CT_Geography geo, CT_ValueColors colors, CT_ValueColorPositions colorPositions, CT_RegionLabelLayout labels, Sheet sheet )
		{
			if ( geo == null && colors == null && colorPositions == null && labels == null )
				return null;

			GeographicMapSeriesColor seriesColors = ( colorPositions != null && colorPositions.Count != null && colorPositions.Count.Value > 2 )
					? GeographicMapSeriesColor.Gradient
					: GeographicMapSeriesColor.Ordinal;

			WorkbookColorInfo minColor = null;
			WorkbookColorInfo midColor = null;
			WorkbookColorInfo maxColor = null;

			if ( colors != null )
			{
				if ( colors.MinColor != null )
					minColor = DMLChartUtils.ToWorkbookColorInfo( colors.MinColor );
				if ( colors.MidColor != null )
					midColor = DMLChartUtils.ToWorkbookColorInfo( colors.MidColor );
				if ( colors.MaxColor != null )
					maxColor = DMLChartUtils.ToWorkbookColorInfo( colors.MaxColor );
			}

			GeographicMapColors igColors = null;
			if ( minColor != null || midColor != null || maxColor != null || seriesColors != GeographicMapSeriesColor.Ordinal )
			{
				igColors = new GeographicMapColors( seriesColors, minColor, midColor, maxColor );
			}

			string languageTag = ( geo != null ) ? geo.CultureLanguage : "en-US";
			string regionTag = ( geo != null ) ? geo.CultureRegion : "US";
			string attribution = ( geo != null ) ? geo.Attribution : "Powered by Bing";

			GeographicMapLabels igLabels = ( labels != null ) ? labels.Val.To_GeographicMapLabels() : GeographicMapLabels.None;

			GeographicMapProjection? cartographicProjection = null;
			if ( geo != null )
			{
				if ( geo.ProjectionType != null )
					cartographicProjection = geo.ProjectionType.Value.To_GeographicMapProjection();
			}

			GeographicMappingArea? mappingArea = null;
			if ( geo != null )
			{
				if ( geo.ViewedRegionType != null )
					mappingArea = geo.ViewedRegionType.Value.To_GeographicMappingArea();
			}

			GeographicMapSettings mapSettings = new GeographicMapSettings( languageTag, regionTag, attribution, cartographicProjection, mappingArea, igLabels, igColors );
			return mapSettings;
		}

		#endregion

		/// <summary>
		/// First pass: each series takes the group of the first value axis among its chart group's
		/// axis IDs, and a Primary result sets clearAxisGroup. Second pass, run only when some
		/// chart group has no axis IDs: those series get Secondary if a primary value axis was
		/// seen; otherwise the first gets Primary and the rest Secondary. A series on a primary
		/// value axis plus two axis-less pie series, for example, leaves both pie series Secondary.
		/// </summary>
		private static void InitializeSeriesAxisGroup( AxisCollection igAxes, Dictionary<uint, Tuple<Axis, IAxis>> axisTable, Dictionary<Series, ISeries> seriesTable )
		{
			bool clearAxisGroup = false;
			int noAxisSeriesCount = 0;
			foreach ( var kvp in seriesTable )
			{
				Series igSeries = kvp.Key;
				IChart dmlChart = kvp.Value.Chart;

				Tuple<Axis, IAxis> axisTuple;

				if ( dmlChart.AxisIds == null )
				{
					noAxisSeriesCount++;
					continue;
				}

				foreach ( var axisId in dmlChart.AxisIds )
				{
					if ( axisTable.TryGetValue( axisId.Val, out axisTuple ) && axisTuple.Item1.Type == AxisType.Value )
					{
						igSeries.AxisGroup = axisTuple.Item1.AxisGroup;
						if ( igSeries.AxisGroup != AxisGroup.Primary )
							break;

						clearAxisGroup = true;
						break;
					}
				}
			}

			if ( noAxisSeriesCount == 0 )
				return;

			int noAxisSeriesIdx = 0;
			foreach ( var kvp in seriesTable )
			{
				Series igSeries = kvp.Key;
				IChart dmlChart = kvp.Value.Chart;

				if ( dmlChart.AxisIds == null )
				{
					++noAxisSeriesIdx;
					if ( !clearAxisGroup )
						igSeries.AxisGroup = ( noAxisSeriesIdx == 1 ) ? AxisGroup.Primary : AxisGroup.Secondary;
					else
						igSeries.AxisGroup = AxisGroup.Secondary;
				}
			}
		}

		#region INTERNAL METHODS

		#region From_CT_NumFmt

		/// <summary>
		/// For a missing element it returns false with null and false outputs. Otherwise it
		/// XML-unescapes the format code and copies the linked flag, so callers assign values only
		/// when it returns true.
		/// </summary>
		public static bool From_CT_NumFmt( CT_NumFmt_Chart numFmt, out string formatCode, out bool isLinked )
		{
			formatCode = null;
			isLinked = false;

			if ( numFmt == null )
				return false;

			formatCode = SerializationUtils.UnescapeXml( numFmt.FormatCode );
			isLinked = numFmt.SourceLinked;

			return true;
		}

		#endregion

		#region InitializeTrendlineLegendEntries

		/// <summary>
		/// Initializes legend entries representing trend lines.
		/// See section 21.2.2.207. of Excel2007 serialization spec.
		/// </summary>
		private static void InitializeTrendlineLegendEntries( CT_Legend legend, SeriesCollection collection, Sheet ws )
		{
			// Only legend entries whose index lies past the last series index can belong to
			// trendlines. With 3 series and 2 trendlines, entries 3 and 4 go to the first and
			// second trendline in series order, and entries 0 to 2 are ignored here.
			if ( legend == null || legend.LegendEntry == null || legend.LegendEntry.Count == 0 )
				return;

			List<Trendline> trendlines = new List<Trendline>();
			foreach ( Series series in collection )
			{
				foreach ( Trendline trendline in series.TrendlineCollection )
				{
					trendlines.Add( trendline );
				}
			}

			if ( trendlines.Count == 0 )
				return;

			Dictionary<int, CT_LegendEntry> entryTable = new Dictionary<int, CT_LegendEntry>();

			// generate entry table filled with legend entries with IDX greater than the number of series
			int numberOfSeries = collection.Count;
			int firstExtraSeriesIndex = numberOfSeries - 1;
			foreach ( CT_LegendEntry entry in legend.LegendEntry )
			{
				// Two legend entries with the same index past the series range make Dictionary.Add
				// throw.
				int idx = unchecked( ( int )entry.Idx.Val );
				if ( idx > firstExtraSeriesIndex )
					entryTable.Add( idx, entry );
			}

			for ( int i = 0; i < trendlines.Count; i++ )
			{
				// Trendlines must be after all series. See section 21.2.2.207. of Excel2007 serialization spec.
				int index = collection.Count + i;

				CT_LegendEntry ctLegendEntry = null;
				if ( entryTable.TryGetValue( index, out ctLegendEntry ) )
				{
					Trendline trendline = trendlines[i];
					trendline.LegendEntry = DMLChartUtils.ToLegendEntry( ctLegendEntry, ws );
				}
			}
		}

		#endregion

		#region ShouldDeserializeDataLabels

		/// <summary>
		/// Accepts rich text only if every paragraph has a runs list, no run is a field, and at
		/// least one plain run has non-empty text. One paragraph with a null runs list rejects the
		/// whole text, even when other paragraphs have text.
		/// </summary>
		private static bool ShouldDeserialize( CT_Tx tx )
		{
			if ( tx == null )
				return false;

			var textRich = tx.Rich;
			List<CT_TextParagraph_DML> ps = textRich != null ? textRich.P : null;

			bool hasRuns = false;

			if ( ps != null )
			{
				foreach ( CT_TextParagraph_DML p in ps )
				{
					if ( p.Runs == null )
						return false;

					// we can't deserialize fields and non-TextRuns
					foreach ( EG_TextRun run in p.Runs )
					{
						if ( run.Fld != null )
							return false;

						if ( run.R != null && !string.IsNullOrEmpty( run.R.T ) )
							hasRuns = true;
					}
				}
			}

			return hasRuns;
		}

		#endregion

		#region GetSeries

		/// <summary>
		/// Collects the series of every chart group in the order given. Unless sort is false, it
		/// then orders them with ISeriesSortComparer through Utilities.SortMergeGeneric, which
		/// rearranges the list it is given.
		/// </summary>
		public static List<ISeries> GetSeries( List<IChart> charts, bool sort = true )
		{
			List<ISeries> dmlSeries = new List<ISeries>();

			foreach ( IChart dmlChart in charts )
			{
				var tmp = dmlChart.GetSeries();
				dmlSeries.AddRange( tmp );
			}

			// Sort them based on their order.
			if ( sort )
				Infragistics.Reveal.Documents.Core.Utilities.SortMergeGeneric<ISeries>( dmlSeries, new ISeriesSortComparer() );

			return dmlSeries;
		}

		#endregion

		#region GetCharts

		/// <summary>
		/// Returns every non-null chart group in a fixed order: area, 3D area, 3D bar, bar, bubble,
		/// doughnut, line, of-pie, pie, radar, scatter, stock, then surface families. This order
		/// decides which group wins when several set gap, slice or overlap values, whose series
		/// lines are used, and how the combo pass counts groups. A null plot area gives null.
		/// </summary>
		public static List<IChart> GetCharts( CT_PlotArea plotArea )
		{
			if ( plotArea == null )
				return null;

			List<IChart> charts = new List<IChart>();
			if ( plotArea.AreaChart != null )
				charts.Add( plotArea.AreaChart );

			if ( plotArea.AreaChart2 != null )
				charts.Add( plotArea.AreaChart2 );

			if ( plotArea.Area3DChart != null )
				charts.Add( plotArea.Area3DChart );

			if ( plotArea.Bar3DChart != null )
				charts.Add( plotArea.Bar3DChart );

			if ( plotArea.BarChart != null )
				charts.Add( plotArea.BarChart );

			if ( plotArea.BarChart2 != null )
				charts.Add( plotArea.BarChart2 );

			if ( plotArea.BubbleChart != null )
				charts.Add( plotArea.BubbleChart );

			if ( plotArea.DoughnutChart != null )
				charts.Add( plotArea.DoughnutChart );

			if ( plotArea.DoughnutChart2 != null )
				charts.Add( plotArea.DoughnutChart2 );

			if ( plotArea.Line3DChart != null )
				charts.Add( plotArea.Line3DChart );

			if ( plotArea.LineChart != null )
				charts.Add( plotArea.LineChart );

			if ( plotArea.LineChart2 != null )
				charts.Add( plotArea.LineChart2 );

			if ( plotArea.OfPieChart != null )
				charts.Add( plotArea.OfPieChart );

			if ( plotArea.OfPieChart2 != null )
				charts.Add( plotArea.OfPieChart2 );

			if ( plotArea.Pie3DChart != null )
				charts.Add( plotArea.Pie3DChart );

			if ( plotArea.PieChart != null )
				charts.Add( plotArea.PieChart );

			if ( plotArea.PieChart2 != null )
				charts.Add( plotArea.PieChart2 );

			if ( plotArea.RadarChart != null )
				charts.Add( plotArea.RadarChart );

			if ( plotArea.RadarChart2 != null )
				charts.Add( plotArea.RadarChart2 );

			if ( plotArea.RadarChart3 != null )
				charts.Add( plotArea.RadarChart3 );

			if ( plotArea.RadarChart4 != null )
				charts.Add( plotArea.RadarChart4 );

			if ( plotArea.ScatterChart != null )
				charts.Add( plotArea.ScatterChart );

			if ( plotArea.ScatterChart2 != null )
				charts.Add( plotArea.ScatterChart2 );

			if ( plotArea.ScatterChart3 != null )
				charts.Add( plotArea.ScatterChart3 );

			if ( plotArea.ScatterChart4 != null )
				charts.Add( plotArea.ScatterChart4 );

			if ( plotArea.StockChart != null )
				charts.Add( plotArea.StockChart );

			if ( plotArea.Surface3DChart != null )
				charts.Add( plotArea.Surface3DChart );

			if ( plotArea.SurfaceChart != null )
				charts.Add( plotArea.SurfaceChart );

			return charts;
		}

		#endregion

		#region InitializeChartTextArea

		/// <summary>
		/// Initializes chart text area from DML shared text properties.
		/// </summary>
		private static void InitializeChartTextArea( ChartTextAreaBase igTextArea,
			CT_ShapeProperties_DML spPr, CT_LineProperties_DML ln, CT_Tx tx, CT_TextBody_DML txPr,
			CT_Layout layout, Sheet sheet, WorkbookLoadManagerExcel2007 loadManager )
		{
			// Text comes from tx first: a string reference is parsed as a single-target formula
			// bound to the sheet, otherwise the rich text is converted. txPr supplies text only
			// when tx is absent. Body properties prefer txPr's bodyPr over the rich text's, and
			// paragraph properties prefer txPr's first paragraph. Width and height are parsed from
			// the layout but not assigned.
			Workbook workbook = sheet.Workbook;

			// It seems that rich text element should not be provided in both spPr/rich and txPr since either of these can be used to
			// define default text properties which are simply overridden by definitions within txPr.
			// http://social.msdn.microsoft.com/Forums/en-US/49239787-4adb-4e4d-a853-f7afe10b38bf/excel-deserialization-bug?forum=oxmlsdk

			if ( ln != null )
			{
				// The border is created with the text area's owner before being filled from the
				// line properties.
				ChartBorder border = new ChartBorder( igTextArea.Owner );
				DMLChartExtensions.InitializeFrom( border, ln, sheet );
				igTextArea.Border = border;
			}

			if ( spPr != null )
				igTextArea.Fill = DMLChartUtils.ToFill( spPr.Group2 );

			if ( tx != null )
			{
				if ( tx.StrRef != null )
				{
					string f = tx.StrRef.F;
					// The formula text is preprocessed in place before parsing. Parsing uses A1
					// references, the invariant culture and the load manager's ordered external
					// references, so the result does not depend on the machine's locale.
					WorkbookLoadManagerExcel2007.PreprocessLoadedFormula( ref f );

					SingleTargetFormula formula = ( SingleTargetFormula )Formula.Parse( f, CellReferenceMode.A1, FormulaType.SingleTargetFormula, workbook.CurrentFormat,
						CultureInfo.InvariantCulture, loadManager.OrderedExternalReferences );
					igTextArea.SetFormula( sheet, formula );
				}
				else
				{
					igTextArea.Text = DMLChartUtils.ToFormattedString( tx, igTextArea );
				}
			}
			else if ( txPr != null )
			{
				// chart title ignores this serialization as well... Excel behavior.
				igTextArea.Text = DMLChartUtils.ToFormattedString( txPr, igTextArea );
			}

			CT_TextBodyProperties_DML bodyPr = ( txPr != null ) ? txPr.BodyPr : null;
			if ( bodyPr == null && tx != null && tx.Rich != null )
				bodyPr = tx.Rich.BodyPr;

			if ( bodyPr != null )
			{
				if ( bodyPr.HorzOverflow != null )
					igTextArea.HorizontalOverflow = bodyPr.HorzOverflow.Value.ToTextHorizontalOverflow();
				if ( bodyPr.VertOverflow != null )
					igTextArea.VerticalOverflow = bodyPr.VertOverflow.Value.ToTextVerticalOverflow();
				if ( bodyPr.Vert != null )
					igTextArea.TextDirection = bodyPr.Vert.Value.ToTextDirection();
				if ( bodyPr.Rot != null )
				{
					// The stored rotation is converted to degrees and normalized by
					// MakeAnglePositiveCoterminal before assignment.
					double rot = ST_Angle.ToDegrees( bodyPr.Rot.Value );
					igTextArea.Rotation = Utilities.MakeAnglePositiveCoterminal( rot );
				}
				// WrapText is true only for square wrapping; any other stored wrapping type turns
				// it off.
				if ( bodyPr.Wrap != null )
					igTextArea.WrapText = bodyPr.Wrap.Value == ST_TextWrappingType.square;
				if ( bodyPr.Anchor != null )
					igTextArea.VerticalAlignment = bodyPr.Anchor.Value.ToVerticalTitleAlignment();
			}

			CT_TextParagraph_DML p = ( txPr != null && txPr.P != null && txPr.P.Count > 0 ) ? txPr.P[0] : null;

			// get reading order from p, then from first p in rich text
			CT_TextParagraphProperties_DML pPr = ( p != null ) ? p.PPr : null;
			if ( pPr == null && tx != null && tx.Rich != null && tx.Rich.P != null && tx.Rich.P.Count > 0 )
				pPr = tx.Rich.P[0].PPr;

			if ( pPr != null )
			{
				// A missing rtl attribute gives a context-dependent reading order; true gives
				// right-to-left and false left-to-right.
				igTextArea.ReadingOrder = ( pPr.Rtl == null ) ? ReadingOrder.Context : ( pPr.Rtl.Value ) ? ReadingOrder.RightToLeft : ReadingOrder.LeftToRight;

				if ( pPr.DefRPr != null )
				{
					// Initialize default run properties
					IWorkbookFont igFont = igTextArea.CreateFont( workbook );
					DMLChartUtils.InitializeFont( igFont, pPr.DefRPr as CT_TextCharacterProperties_DML );
				}
			}

			ElementPosition position = ElementPosition.Automatic;
			double left = 0;
			double top = 0;
			double width = 0;
			double height = 0;
			bool? layoutToEdge = null;

			// Parse title manual layout
			DMLChartUtils.ParseLayout( layout, out position, out left, out top, out width, out height, out layoutToEdge );

			igTextArea.Position = position;
			igTextArea.Left = left;
			igTextArea.Top = top;
		}

		#endregion

		#region InitializeAxes

		/// <summary>
		/// Initializes axes and also creates Axis.CrossAxis cross-references. 
		/// </summary>
		/// <remarks>
		/// Axis crossings must be initialized after both axes are initialized. Therefore, the crossings
		/// are set up after all axes are created.
		/// </remarks>
		private static void InitializeAxes( WorksheetChart igChart, CT_ChartSpace chartSpace, Sheet sheet, WorkbookLoadManagerExcel2007 loadManager,
			Dictionary<uint, Tuple<Axis, IAxis>> axisIDTable )
		{
			// Assigns each XML axis a group in file order: the first category and first value axis
			// are Primary, later ones Secondary, and series axes always Primary. The value-axis
			// counter is checked before it increments, so the first two value axes keep their type
			// and every axis listed after the second value axis is added as a category axis. Axis
			// IDs must be unique, since both ID tables use Add.
			List<IAxis> dmlAxes = chartSpace.Chart.PlotArea.Axes;

			// Get/Create default axes
			List<Axis> igAxes = new List<Axis>();

			AxisGroup nextAxisGroupForCategoryAxis = AxisGroup.Primary;
			AxisGroup nextAxisGroupForValueAxis = AxisGroup.Primary;
			Dictionary<uint, Axis> primaryAxisIdTable = new Dictionary<uint, Axis>( 4 );
			List<Tuple<uint, Axis>> axisCrosses = new List<Tuple<uint, Axis>>();
			int numberOfValueAxesAdded = 0;
			for ( int i = 0; i < dmlAxes.Count; i++ )
			{
				IAxis dmlAxis = dmlAxes[i];

				AxisGroup axisGroup = AxisGroup.Primary;
				switch ( dmlAxis.AxisType )
				{
					case AxisType.Category:
						axisGroup = nextAxisGroupForCategoryAxis;
						nextAxisGroupForCategoryAxis = AxisGroup.Secondary;
						break;

					case AxisType.Value:
						axisGroup = nextAxisGroupForValueAxis;
						nextAxisGroupForValueAxis = AxisGroup.Secondary;
						break;

					case AxisType.SeriesAxis: // Serialized in ChartEx namespace
						axisGroup = AxisGroup.Primary;
						break;
				}

				AxisType axisType = dmlAxis.AxisType;
				// Only one value axis is supported but if there are more, 2nd and 3rd value axes are serialized as a category axis.
				if ( numberOfValueAxesAdded > 1 )
					axisType = AxisType.Category;

				Axis igAxis = igChart.AxisCollection.Add( axisType, axisGroup );
				if ( dmlAxis.AxisType == AxisType.Value )
					++numberOfValueAxesAdded;

				InitializeAxis( igAxis, dmlAxis, chartSpace, sheet, loadManager );
				// primaryAxisIdTable holds every axis regardless of group, keyed by XML ID, so
				// crossAx references resolve across groups.
				primaryAxisIdTable.Add( dmlAxis.Id, igAxis );
				axisCrosses.Add( new Tuple<uint, Axis>( dmlAxis.CrossAxId, igAxis ) );
				axisIDTable.Add( dmlAxis.Id, new Tuple<Axis, IAxis>( igAxis, dmlAxis ) );
			}

			// Charts that need no category axis get their primary and secondary value axes crossed
			// with each other, ignoring crossAx IDs. Other charts resolve each crossAx ID through
			// primaryAxisIdTable, and an unknown ID leaves CrossAxis unset.
			if ( !WorksheetChart.RequiresCategoryAxis( igChart.ChartType ) )
			{
				Axis primaryValueAxis = igChart.AxisCollection[AxisType.Value, AxisGroup.Primary];
				Axis secondaryValueAxis = igChart.AxisCollection[AxisType.Value, AxisGroup.Secondary];

				if ( primaryValueAxis != null && secondaryValueAxis != null )
				{
					primaryValueAxis.CrossAxis = secondaryValueAxis;
					secondaryValueAxis.CrossAxis = primaryValueAxis;
				}
			}
			else
			{
				// Setup axis crossing
				foreach ( var axisCross in axisCrosses )
				{
					Axis crossAxis = null;
					if ( primaryAxisIdTable.TryGetValue( axisCross.Item1, out crossAxis ) )
					{
						axisCross.Item2.CrossAxis = crossAxis;
					}
				}


				// In Excel serialization, Axes are crossed in a reversed chain. Also, the Crosses and CrostAt values
				// are only serialized for the crossed axis (e.g. Primary Category axis uses the primary Value axis crosses setting).
				// So we need to create a reversed chain here.

				Dictionary<Axis, AxisCrosses> AxisToCrossTable = new Dictionary<Axis, AxisCrosses>();
				Dictionary<Axis, double> AxisToCrossesAtTable = new Dictionary<Axis, double>();
				Dictionary<Axis, bool> AxisToAxisBetweenCategoriesTable = new Dictionary<Axis, bool>();

				// step 1, set the target axis
				foreach ( Tuple<Axis, IAxis> axisPair in axisIDTable.Values )
				{
					Axis crossedAxis = axisPair.Item1.CrossAxis;
					if ( crossedAxis != null )
					{
						AxisCrosses crosses = AxisCrosses.Automatic;
						if ( !AxisToCrossTable.TryGetValue( crossedAxis, out crosses ) )
						{
							AxisToCrossTable.Add( crossedAxis, axisPair.Item1.Crosses );
						}

						double crossesAt = double.NaN;
						if ( !AxisToCrossesAtTable.TryGetValue( crossedAxis, out crossesAt ) )
						{
							AxisToCrossesAtTable.Add( crossedAxis, axisPair.Item1.CrossesAt );
						}

						bool axisBetweenCategories = false;
						if ( !AxisToAxisBetweenCategoriesTable.TryGetValue( crossedAxis, out axisBetweenCategories ) )
						{
							AxisToAxisBetweenCategoriesTable.Add( crossedAxis, axisPair.Item1.AxisBetweenCategories );
						}
					}
				}

				// step 2, set the values
				foreach ( var pair in AxisToCrossTable )
				{
					pair.Key.Crosses = pair.Value;
				}

				foreach ( var pair in AxisToCrossesAtTable )
				{
					// SetCrossesAt is called with false as its second argument, unlike the
					// CrossesAt property setter used in InitializeAxis.
					pair.Key.SetCrossesAt( pair.Value, false );
				}

				foreach ( var pair in AxisToAxisBetweenCategoriesTable )
				{
					pair.Key.AxisBetweenCategories = pair.Value;
				}
			}
		}

		/// <summary>
		/// Copies one classic DML axis. The axis title is read before the tick-label rotation check
		/// because that check may change the title's direction. Scale minimum and maximum start
		/// automatic and become fixed only when present, tick marks default to None, and the axis
		/// stays visible unless its delete flag resolves to true.
		/// </summary>
		private static void InitializeAxis( Axis igAxis, IAxis axis, CT_ChartSpace chartSpace, Sheet sheet,
			WorkbookLoadManagerExcel2007 loadManager )
		{
			Workbook workbook = sheet.Workbook;

			EG_AxShared sharedProps = axis.SharedProps;
			CT_Chart chart = chartSpace.Chart;

			WorksheetChart igChart = igAxis.Chart;

			if ( sharedProps.AxPos != null )
			{
				igAxis.Position = sharedProps.AxPos.Val.ToAxisPosition();
			}

			if ( sharedProps.Title != null )
			{
				ChartTitle titleAxis = new ChartTitle();
				titleAxis.Initialize( igChart );
				titleAxis.InitializeFrom( sharedProps.Title, chart, axis, sheet, loadManager );
				igAxis.AxisTitle = titleAxis;
			}

			Tuple<ST_TimeUnit?, bool> baseUnitTuple = axis.BaseUnit;
			if ( baseUnitTuple != null )
			{
				// BaseUnit defaults to Days when the tuple exists without a unit; the tuple's
				// second item is the auto flag.
				igAxis.BaseUnit = ( baseUnitTuple.Item1 != null ) ? baseUnitTuple.Item1.Value.ToTimeUnit() : TimeUnit.Days;
				igAxis.BaseUnitIsAuto = baseUnitTuple.Item2;
			}

			ST_TimeUnit? majorTimeUnit = null;
			ST_TimeUnit? minorTimeUnit = null;

			if ( axis.TryGetMajorMinorTimeUnit( out majorTimeUnit, out minorTimeUnit ) )
			{
				if ( majorTimeUnit != null )
				{
					igAxis.MajorUnitScale = majorTimeUnit.Value.ToTimeUnit();
					igAxis.MajorUnitIsAuto = false;
				}
				else
				{
					igAxis.MajorUnitIsAuto = true;
				}

				if ( minorTimeUnit != null )
				{
					igAxis.MinorUnitScale = minorTimeUnit.Value.ToTimeUnit();
					igAxis.MinorUnitIsAuto = false;
				}
				else
				{
					igAxis.MinorUnitIsAuto = true;
				}
			}

			// Shape properties
			CT_ShapeProperties_DML spPr = sharedProps.SpPr;
			CT_LineProperties_DML ln = spPr != null ? spPr.Ln : null;


			// CategoryType defaults to Automatic when the axis gives none.
			igAxis.CategoryType = ( axis.CategoryType != null ) ? axis.CategoryType.Value : CategoryType.Automatic;

			// A missing crosses element defaults to autoZero, so every axis leaves here with a
			// Crosses value, which InitializeAxes may later move onto the axis it crosses.
			ST_Crosses crosses = ( sharedProps.Crosses != null )
				? ( ST_Crosses )sharedProps.Crosses.Val
				: ST_Crosses.autoZero;

			igAxis.Crosses = crosses.ToAxisCrosses();

			if ( sharedProps.CrossesAt != null )
				igAxis.CrossesAt = sharedProps.CrossesAt.Val;

			igAxis.AxisBetweenCategories = axis.AxisCrossesBetween;

			CT_DispUnits dispUnits = axis.DispUnits;

			// DisplayUnit
			double? customDisplayUnit = null;
			// Without dispUnits the unit is None; a custom value is written only when
			// ToDisplayUnit supplies one.
			igAxis.DisplayUnit = ( dispUnits != null ) ? DMLChartUtils.ToDisplayUnit( dispUnits, out customDisplayUnit ) : DisplayUnit.None;
			if ( customDisplayUnit != null )
				igAxis.DisplayUnitCustom = customDisplayUnit.Value;

			CT_DispUnitsLbl DispUnitsLbl = ( dispUnits != null ) ? dispUnits.DispUnitsLbl : null;
			if ( DispUnitsLbl != null )
			{
				DisplayUnitLabel igDisplayUnitLabel = new DisplayUnitLabel();
				igDisplayUnitLabel.InitializeFrom( DispUnitsLbl, sheet, loadManager );
				igAxis.DisplayUnitLabel = igDisplayUnitLabel;
			}

			// Number format
			string fmtCode;
			bool linked;
			if ( WorksheetChartExtensions.From_CT_NumFmt( sharedProps.NumFmt, out fmtCode, out linked ) )
			{
				igAxis.TickLabels.NumberFormat = fmtCode;
				igAxis.TickLabels.NumberFormatLinked = linked;
			}

			// scale properties
			CT_Scaling scaling = sharedProps.Scaling;
			if ( scaling != null )
			{
				// Reverse plot order
				if ( scaling.Orientation != null )
					igAxis.ReversePlotOrder = scaling.Orientation.Val == ST_Orientation.maxMin;

				// Logarithmic scaling
				CT_LogBase logBase = scaling.LogBase;
				// A logBase element both stores the base and switches the scale to logarithmic.
				// Without it the scale type is set to linear, and LogBase is left unchanged.
				if ( logBase != null )
					igAxis.LogBase = logBase.Val;

				igAxis.ScaleType = ( logBase != null )
						? ScaleType.Logarithmic
						: ScaleType.Linear;

				// Minimum/Maximum scaling
				igAxis.MinimumScaleIsAuto = true;
				igAxis.MaximumScaleIsAuto = true;
				if ( scaling.Min != null )
				{
					igAxis.MinimumScaleIsAuto = false;
					igAxis.MinimumScale = scaling.Min.Val;
				}
				if ( scaling.Max != null )
				{
					igAxis.MaximumScaleIsAuto = false;
					igAxis.MaximumScale = scaling.Max.Val;
				}
			}

			// Major/Minor scaling
			double? majorUnit;
			double? minorUnit;
			// When both units are given and the minor unit is not below the major one, the minor
			// unit is replaced by a fifth of the major: major 10 with minor 10 or 20 gives minor
			// 2. Null units are passed through to DeserializeMajorMinorUnit.
			if ( axis.TryGetMajorMinorUnit( out majorUnit, out minorUnit ) )
			{
				// Special case to mimic the old behavior.
				if ( minorUnit != null && majorUnit != null && minorUnit.Value >= majorUnit.Value )
				{
					minorUnit = majorUnit / 5; // five seems to be the sweet spot for aesthetic.
				}
				igAxis.DeserializeMajorMinorUnit( majorUnit, minorUnit );
			}

			// Tick label position
			if ( sharedProps.TickLblPos != null )
				igAxis.TickLabelPosition = sharedProps.TickLblPos.Val.ToTickLabelPosition();
			// Tick marks are written unconditionally, falling back to None when the elements are
			// missing.
			igAxis.MajorTickMark = ( sharedProps.MajorTickMark != null )
				? sharedProps.MajorTickMark.Val.ToTickMark()
				: TickMark.None;
			igAxis.MinorTickMark = ( sharedProps.MinorTickMark != null )
				? sharedProps.MinorTickMark.Val.ToTickMark()
				: TickMark.None;

			// Both axes must have the tick lines.
			if ( ln != null )
			{
				ChartTickLines igTickLines = DMLChartUtils.CreateTickLine( ln );
				igAxis.TickLines = igTickLines;
			}

			// tick labels
			if ( spPr != null )
				igAxis.TickLabels.Fill = DMLChartUtils.ToFill( spPr.Group2 );

			// This sets the ReadingOrder, FontSize, FontName, and TextDirection properties.
			CT_TextBody_DML txPr = sharedProps.TxPr;
			// The flag is false, so body properties are not applied here; text direction and
			// rotation are read separately below.
			igAxis.InitializeFromTxPr( txPr, workbook, false );

			if ( axis.TickLabelAlignment != null )
				igAxis.TickLabels.Alignment = axis.TickLabelAlignment.Value.ToTickLabelAlignment();
			if ( axis.TickLabelMultiLevel != null )
				igAxis.TickLabels.MultiLevel = axis.TickLabelMultiLevel.Value;

			int? tickMarkSkipValue = axis.TickMarkSkipValue;
			int? tickLabelSkipValue = axis.TickLabelSkip;
			if ( tickMarkSkipValue != null )
				igAxis.TickMarkSpacing = tickMarkSkipValue.Value;

			// Label spacing is first reset to automatic and becomes fixed only when a skip value
			// is present; tick mark spacing is assigned only when given.
			igAxis.TickLabelSpacingIsAuto = true;
			if ( tickLabelSkipValue != null )
			{
				igAxis.TickLabelSpacing = tickLabelSkipValue.Value;
				igAxis.TickLabelSpacingIsAuto = false;
			}

			int? tickLabelOffset = axis.TickLabelOffset;
			if ( tickLabelOffset != null )
			{
				igAxis.TickLabels.Offset = tickLabelOffset.Value;
			}

			CT_TextBodyProperties_DML bodyPr = txPr != null ? txPr.BodyPr : null;
			if ( bodyPr != null)
			{
				if ( bodyPr.Vert != null)
				{
					igAxis.TickLabels.TextDirection = bodyPr.Vert.Value.ToTextDirection();
				}
			}

			if ( bodyPr != null )
			{
				// link = vert="wordArtVertically"
				if ( bodyPr.Rot != null)
				{
					// For the rotation value -60000000, the tick-label rotation is left unchanged.
					// If the axis has a title whose own bodyPr sets neither vert nor rot, that
					// title is turned to Vertical270 with zero rotation. Any other rotation is
					// converted to degrees for the tick labels.
					if(bodyPr.Rot.Value == -60000000 )
					{
						// check if the axis title has the rotation set.
						int? rot = null;
						ST_TextVerticalType? vert = null;

						CT_Title dmlTitle = sharedProps.Title;
						CT_TextBody_DML titleTxPr = dmlTitle != null ? dmlTitle.TxPr : null;
						CT_TextBodyProperties_DML titleBodyPr = titleTxPr != null ? titleTxPr.BodyPr : null;
						if ( titleBodyPr != null )
						{
							vert = titleBodyPr.Vert;
							rot = titleBodyPr.Rot;
						}

						if ( igAxis.AxisTitle != null && vert == null && rot == null )
						{
							igAxis.AxisTitle.TextDirection = TextDirection.Vertical270;
							igAxis.AxisTitle.Rotation = 0;
						}
					}
					else
					{
						double angle = ST_Angle.ToDegrees( bodyPr.Rot.Value );
						igAxis.TickLabels.Rotation = Utilities.MakeAnglePositiveCoterminal( angle );
					}
				}
			}

			// gridlines
			if ( sharedProps.MajorGridlines != null )
			{
				ChartGridLines igMajorGridLines = DMLChartUtils.CreateGridLine( sharedProps.MajorGridlines, GridLineType.Major, igAxis );
				igAxis.MajorGridLines = igMajorGridLines;
			}
			if ( sharedProps.MinorGridlines != null )
			{
				ChartGridLines igMinorGridLines = DMLChartUtils.CreateGridLine( sharedProps.MinorGridlines, GridLineType.Minor, igAxis );
				igAxis.MinorGridLines = igMinorGridLines;
			}

			// Visible is written unconditionally: a missing or false delete flag keeps the axis
			// shown.
			igAxis.Visible = sharedProps.Delete == null || !sharedProps.Delete.ValResolved;
		}


		#endregion

		#region InitializeFromTxPr

		/// <summary>
		/// Font and reading order come only from the first paragraph, using its default run
		/// properties or, when those are missing, its end-paragraph run properties. Body properties
		/// are applied only when deserializeBodyPr is true, and then rotation and direction are
		/// always overwritten: with no rot and no vert they become 0 degrees and Horizontal.
		/// </summary>
		public static void InitializeFromTxPr( this Axis igAxis, CT_TextBody_DML txPr, Workbook wb, bool deserializeBodyPr )
		{
			if ( txPr != null && txPr.P != null && txPr.P.Count > 0 )
			{
				var pr = txPr.P[0];

				// get default font properties from p, then endParaRPr
				CT_TextParagraphProperties_DML pPr = pr != null ? pr.PPr : null;
				CT_TextCharacterProperties_DML defRPr = ( pPr != null )
					? pPr.DefRPr as CT_TextCharacterProperties_DML
					: null;
				CT_TextCharacterProperties_DML endParaRPr = ( pr != null ) ? pr.EndParaRPr : null;

				// both functionally return CT_TextCharacterProperties_DML, use that as default.
				if ( defRPr == null )
					defRPr = endParaRPr;

				// Theme text styles
				if ( defRPr != null )
				{
					IWorkbookFont font = igAxis.TickLabels.CreateFont( wb );
					DMLChartUtils.InitializeFont( font, defRPr );
				}

				// Reading order
				if ( pPr != null )
					igAxis.TickLabels.ReadingOrder = ( pPr.Rtl == null ) ? ReadingOrder.Context : ( pPr.Rtl.Value ) ? ReadingOrder.RightToLeft : ReadingOrder.LeftToRight;
			}

			// Process bodyPr
			CT_TextBodyProperties_DML bodyPr = txPr != null ? txPr.BodyPr : null;
			if ( bodyPr != null && deserializeBodyPr )
			{
				TickLabels igTickLabels = igAxis.TickLabels;
				double rotation;
				TextDirection textDirection;
				GetTickLabelsRotation( bodyPr, out rotation, out textDirection );

				igTickLabels.Rotation = rotation;
				igTickLabels.TextDirection = textDirection;

				// Labels become centred when the anchor is ctr or anchorCtr is true; otherwise the
				// existing alignment is kept.
				if ( bodyPr.Anchor != null && bodyPr.Anchor.Value == ST_TextAnchoringType.ctr )
				{
					igTickLabels.Alignment = TickLabelAlignment.Center;
				}
				else if ( bodyPr.AnchorCtr != null && bodyPr.AnchorCtr.Value )
				{
					igTickLabels.Alignment = TickLabelAlignment.Center;
				}
			}
		}

		#endregion

		#region InitializeSeries

		/// <summary>
		/// Initializes series.
		/// </summary>
		private static void InitializeSeries( WorksheetChart igChart, Series igSeries, ISeries series, CT_ChartSpace chartSpace,
			Sheet sheet, WorkbookLoadManagerExcel2007 loadManager )
		{
			// Reads one classic DML series. The series chart type is computed before the outline
			// is read, because line-type series get a ChartLine built from the border while others
			// keep the border itself. Data labels and points are read last, and the bubble 3D case
			// then overrides both the series and the chart type.
			Workbook workbook = sheet.Workbook;

			IChart dmlChart = series.Chart;
			EG_SerShared sharedProps = series.SharedProps;

			CT_ShapeProperties_DML spPr = sharedProps.SpPr;
			EG_FillProperties fill = spPr != null ? spPr.Group2 : null; // either solidFill, gradFill, pattFill or groupFill.

			CT_SerTx ctSerTx = sharedProps.Tx;

			igSeries.Name = DMLChartUtils.ToSeriesName( ctSerTx, sheet, loadManager );
			if ( dmlChart.ST_Shape != null )
				igSeries.BarShape = dmlChart.ST_Shape.Value.ToBarShape();

			ChartType igSeriesChartType = series.GetSeriesChartType( igChart.ChartType, series.SeriesType );

			if ( spPr != null && spPr.Ln != null )
			{
				ChartBorder igBorder = new ChartBorder( null );
				DMLChartExtensions.InitializeFrom( igBorder, spPr.Ln, sheet );

				if ( WorksheetChart.IsLineChart( igSeriesChartType, ChartTypeContext.Series ) )
				{
					ChartLine igLine = new ChartLine();
					// Fill, width and line style are copied from the temporary border; the border
					// object itself is not assigned to the series.
					igLine.Fill = igBorder.Fill;
					igLine.WidthInPoints = igBorder.WidthInPoints;
					igLine.LineStyle = igBorder.LineStyle.ToLineStyle();
					igSeries.Line = igLine;
				}
				else
				{
					igSeries.Border = igBorder;
				}
			}

			igSeries.ChartType = igSeriesChartType;
			igSeries.Type = dmlChart.SeriesType;

			if ( fill != null )
			{
				ChartFillBase igFill = DMLChartUtils.ToFill( fill );
				igSeries.Fill = igFill;
			}
			igSeries.BubbleSizes = series.GetBubbleSizes( sheet, loadManager );

			// Error bars
			CT_ErrBars igErrorBars = series.CT_ErrBars;
			if ( igErrorBars != null )
				igSeries.ErrorBars = DMLChartUtils.ToErrorBars( igErrorBars, sheet );

			// Series invert if negative
			igSeries.InvertIfNegative = series.InvertIfNegativeValue;

			// Values
			CT_NumDataSource ctNumDataSource = series.CT_NumDataSource;
			if ( ctNumDataSource != null )
			{
				if ( ctNumDataSource.NumRef != null )
				{
					igSeries.Values = DMLChartUtils.ParseNumRef( ctNumDataSource.NumRef, sheet, loadManager, false ) as SeriesValues;
				}
				else if ( ctNumDataSource.NumLit != null )
				{
					igSeries.Values = DMLChartUtils.ParseNumData( ctNumDataSource.NumLit, sheet, loadManager, false ) as SeriesValues;
				}
			}

			// x-values
			CT_AxDataSource ctAxDataSource = series.CT_AxDataSource;
			// X-values come from the first source present, in this order: string reference,
			// multi-level string reference, number reference, string literal, number literal. The
			// true flag asks the number parsers for x-values, and the as-casts leave XValues null
			// if a parser returns another type.
			if ( ctAxDataSource != null )
			{
				if ( ctAxDataSource.StrRef != null )
				{
					igSeries.XValues = DMLChartUtils.ParseStrRef( ctAxDataSource.StrRef, sheet, loadManager );
				}
				else if ( ctAxDataSource.MultiLvlStrRef != null )
				{
					igSeries.XValues = DMLChartUtils.ParseMultiLvlStrRef( ctAxDataSource.MultiLvlStrRef, sheet, loadManager );
				}
				else if ( ctAxDataSource.NumRef != null )
				{
					igSeries.XValues = DMLChartUtils.ParseNumRef( ctAxDataSource.NumRef, sheet, loadManager, true ) as XValues;
				}
				else if ( ctAxDataSource.StrLit != null )
				{
					igSeries.XValues = DMLChartUtils.ParseStrData( ctAxDataSource.StrLit, sheet, loadManager );
				}
				else if ( ctAxDataSource.NumLit != null )
				{
					igSeries.XValues = DMLChartUtils.ParseNumData( ctAxDataSource.NumLit, sheet, loadManager, true ) as XValues;
				}
			}

			// Markers
			CT_Marker_Chart marker = series.CT_Marker;
			if ( marker != null )
			{
				ChartFillBase markerFill = null;
				ChartBorder markerBorder = null;
				int? markerSize = null;
				MarkerStyle? markerStyle = null;
				GetMarkerProps( marker, sheet, out markerFill, out markerBorder, out markerSize, out markerStyle );

				igSeries.MarkerFill = markerFill;
				igSeries.MarkerBorder = markerBorder;

				if ( markerSize != null )
					igSeries.MarkerSize = markerSize.Value;

				if ( markerStyle != null )
					igSeries.MarkerStyle = markerStyle.Value;
			}
			// Use automatic marker points when no marker is set from the file.
			else if ( WorksheetChart.HasMarkers( igChart.ChartType ) )
			{
				// Without a marker element the style becomes Automatic only if the chart-level
				// type has markers; otherwise MarkerStyle keeps its existing value.
				igSeries.MarkerStyle = MarkerStyle.Automatic;
			}

			// The unsigned order value is cast to int for PlotOrder.
			if ( sharedProps.Order != null )
				igSeries.PlotOrder = ( int )sharedProps.Order.Val;

			CT_PictureOptions ctPicOptions = series.CT_PictureOptions;
			if ( ctPicOptions != null )
			{
				// Each picture flag is false when its element is missing.
				igSeries.ApplyPicToEnd = ( ctPicOptions.ApplyToEnd != null ) ? ctPicOptions.ApplyToEnd.ValResolved : false;
				igSeries.ApplyPicToFront = ( ctPicOptions.ApplyToFront != null ) ? ctPicOptions.ApplyToFront.ValResolved : false;
				igSeries.ApplyPicToSides = ( ctPicOptions.ApplyToSides != null ) ? ctPicOptions.ApplyToSides.ValResolved : false;

				if ( ctPicOptions.PictureFormat != null )
					igSeries.PictureType = ctPicOptions.PictureFormat.Val.ToPictureType();

				if ( ctPicOptions.PictureStackUnit != null )
					igSeries.PictureUnit = ctPicOptions.PictureStackUnit.Val;
			}

			// Explosion
			CT_UnsignedInt explosion = series.GetExplosion();
			if ( explosion != null )
			{
				// Explosion is capped at 400, and a positive value promotes doughnut, 3D pie and
				// pie series to their exploded types. A value of 25 on a Pie series gives
				// PieExploded, while 0 keeps Pie.
				int exp = Math.Min( 400, ( int )explosion.Val );
				igSeries.Explosion = exp;

				if ( igSeries.Explosion > 0 )
				{
					switch ( igSeries.ChartType )
					{
						case ChartType.Doughnut:
							igSeries.ChartType = ChartType.DoughnutExploded;
							break;
						case ChartType.Pie3D:
							igSeries.ChartType = ChartType.Pie3DExploded;
							break;
						case ChartType.Pie:
							igSeries.ChartType = ChartType.PieExploded;
							break;
						default:
							// We don't expect explosion to be present on other types of charts. Some file, however, have it present.
							break;
					}
				}
			}

			// Smooth
			CT_Boolean smooth = series.GetSmooth();
			if ( smooth != null )
				igSeries.Smooth = smooth.ValResolved;

			// Process trendline
			List<CT_Trendline> trendlines = series.GetTrendlines();
			// Each trendline is created with the collection as owner, read and then added.
			// InitializeTrendlineLegendEntries later matches legend entries to trendlines in this
			// order.
			if ( trendlines != null )
			{
				TrendlineCollection trendlineCollection = igSeries.TrendlineCollection;
				foreach ( var trendline in trendlines )
				{
					Trendline igTrendline = new Trendline( trendlineCollection );
					igTrendline.InitializeFrom( trendline, sheet, loadManager );
					trendlineCollection.Add( igTrendline );
				}
			}

			// Extensions
			CT_Extension_DataLabels extDL = null;
			CT_Extension_DataLabelsRange extDLR = null;
			// GetDLbls returns the labels element and, through the out parameter, the
			// data-labels-range extension; the other label extension is looked up in the labels'
			// extension list.
			CT_DLbls dLbls = series.GetDLbls( out extDLR );
			if ( dLbls != null )
			{
				extDL = CT_DLbls.GetExtension( dLbls.ExtLst );
			}

			List<CT_DPt> dPts = series.GetDataPoints();

			InitializeDataPoints( igChart, igSeries, series, dLbls, extDL, extDLR, dPts, sheet, loadManager );

			// Special case. Historically, this has rendered as a column chart. Needs to be set after we know whether it has more
			// series than one.
			if ( series.IsBubble3D )
			{
				igChart.ChartType = ChartType.Bubble3DEffect;
				igSeries.ChartType = ChartType.Bubble3DEffect;
			}
		}

		#endregion

		#region InitializeDataPoints

		/// <summary>
		/// Initializes data points, data labels.
		/// </summary>
		private static void InitializeDataPoints( WorksheetChart igChart, Series igSeries, ISeries series,  CT_DLbls dLbls,
			CT_Extension_DataLabels extDL, CT_Extension_DataLabelsRange extDLR,
			List<CT_DPt> dPts, Sheet ws, WorkbookLoadManagerExcel2007 loadManager )
		{
			Workbook workbook = ws.Workbook;

			// Builds lookups of point styles and point labels keyed by index, creates one
			// DataPoint for every index found in either lookup, and hands the table to the
			// collection once. Series-level label settings are applied first, with extension
			// values overriding the base element's leader lines, leader-line flag and range flag.
			DataPointCollection dataPointsCollection = igSeries.DataPointCollection;
			CT_ShapeProperties_DML spPr = null;
			CT_LineProperties_DML ln = null;
			Dictionary<int, CT_DPt> dataPointLookup = new Dictionary<int, CT_DPt>();
			Dictionary<int, CT_DLbl> dataLabelLookup = new Dictionary<int, CT_DLbl>();

			// Data points are not explicitly rendered but used to control the rendering engine to take them
			// into account.
			Dictionary<int, DataPoint> dataPointTable = new Dictionary<int, DataPoint>();

			// ShowDataLabels is reset to false first, so a series without dLbls never shows
			// labels, whatever its earlier state.
			igSeries.ShowDataLabels = false;
			if ( dLbls != null )
			{
				igSeries.ShowDataLabels = true;

				CT_ChartLines leaderLines = dLbls.Group.LeaderLines;
				bool showLeaderLines = dLbls.Group.ShowLeaderLines;
				bool showDataLabelsRange = false;

				EG_DLblShared sharedProps = dLbls.Group.Group;

				// Override generic settings with settings from extension.
				if ( extDL != null )
				{
					if ( extDL.LeaderLines != null )
						leaderLines = extDL.LeaderLines;

					if ( extDL.ShowLeaderLines != null )
						showLeaderLines = extDL.ShowLeaderLines.ValResolved;

					if ( extDL.ShowDataLabelsRange != null )
						showDataLabelsRange = extDL.ShowDataLabelsRange;
				}

				// Deserialize properties for series labels.
				SeriesDataLabels igDataLabel = igSeries.DataLabels;
				igDataLabel.InitializeFrom( sharedProps, null, extDL, ws, loadManager );
				igSeries.DataLabels.ShowLeaderLines = showLeaderLines;

				if ( leaderLines != null )
				{
					spPr = leaderLines.SpPr;
					ln = spPr != null ? spPr.Ln : null;

					LeaderLines igLeaderLines = new LeaderLines();
					( ( ChartLineBase )igLeaderLines ).InitializeFrom( ln, ws );
					igSeries.LeaderLines = igLeaderLines;
				}

				// Deserialize dataLabelTable.
				if ( dLbls.DLbl != null && dLbls.DLbl.Count > 0 )
				{
					foreach ( CT_DLbl CTDataLabel in dLbls.DLbl )
					{
						CT_UnsignedInt idx = CTDataLabel.Idx;
						if ( idx != null )
						{
							// Labels without idx are skipped; two labels with the same index make
							// Dictionary.Add throw.
							dataLabelLookup.Add( unchecked( ( int )idx.Val ), CTDataLabel );
						}
					}
				}
			}

			// Deserialize dataPointTable.
			if ( dPts != null && dPts.Count > 0 )
			{
				// Build lookup of CT_DPT
				foreach ( CT_DPt dPt in dPts )
				{
					CT_UnsignedInt idx = dPt.Idx;
					if ( idx != null )
						dataPointLookup.Add( unchecked( ( int )idx.Val ), dPt );
				}

				// Deserialize data point properties.
				foreach ( var pair in dataPointLookup )
				{
					// "if a data point dPt does not have a related data point"

					CT_DPt currentDataPoint = pair.Value;

					// "Handle Data Point"
					CT_DLbl dataLabel = null;
					// A point index with both a style and a label gets both in one DataPoint; a
					// style without a matching label gets a null label.
					dataLabelLookup.TryGetValue( pair.Key, out dataLabel );

					DataPoint dataPoint = CreateDataPoint( currentDataPoint, dataLabel, igSeries, dataPointsCollection, ws, loadManager );
					dataPointTable.Add( pair.Key, dataPoint );
				}
			}

			// Deserialize left over items from data label lookup.
			foreach ( var kvp in dataLabelLookup )
			{
				// A label whose index has no dPt still needs a DataPoint to carry it, so
				// CreateDataPoint receives a null dPt. Styles at 1 and 3 with labels at 3 and 5
				// give points 1, 3 and 5, with point 3 holding both.
				CT_DPt dPt = null;
				if ( !dataPointLookup.TryGetValue( kvp.Key, out dPt ) )
				{
					DataPoint dataPoint = CreateDataPoint( dPt, kvp.Value, igSeries, dataPointsCollection, ws, loadManager );
					dataPointTable.Add( kvp.Key, dataPoint );
				}
			}

			dataPointsCollection.InitializeDataPoints( dataPointTable );

			// The range formula is parsed like the text formulas; the as-cast yields null for a
			// result that is not a single-target formula, and that value is passed to
			// SetDataLabelsRange.
			if ( extDLR != null && extDLR.DataLabelsRange != null )
			{
				string formula = extDLR.DataLabelsRange.F;
				if ( !string.IsNullOrEmpty( formula ) )
				{
					WorkbookLoadManagerExcel2007.PreprocessLoadedFormula( ref formula );

					SingleTargetFormula f = Formula.Parse( formula, CellReferenceMode.A1, FormulaType.SingleTargetFormula, workbook.CurrentFormat,
						CultureInfo.InvariantCulture, loadManager.OrderedExternalReferences ) as SingleTargetFormula;
					igSeries.DataLabels.SetDataLabelsRange( ws, f );
				}
			}
		}

		/// <summary>
		/// The new point is owned by the series' collection. Style, per-point label, marker,
		/// explosion and picture options are each applied only when their source element exists,
		/// and picture flags are converted to defaultable booleans.
		/// </summary>
		private static DataPoint CreateDataPoint( CT_DPt dPt, CT_DLbl dLbl, Series igSeries, DataPointCollection collection,
			Sheet sheet, WorkbookLoadManagerExcel2007 loadManager )
		{
			DataPoint igDataPoint = new DataPoint( collection );

			// inner fields
			if ( dPt != null )
			{
				igDataPoint.InitializeFrom( igSeries, dPt, sheet, loadManager );
			}

			if ( dLbl != null )
			{
				// Inner fields that overrides DMLChartParent's EG_DLbl properties
				DataLabel igDataLabel = new DataLabel();
				CT_Extension_DataLabels extDataLabel = CT_DLbls.GetExtension( dLbl.ExtLst );
				igDataLabel.InitializeFrom( dLbl, extDataLabel, sheet, loadManager );
				igDataPoint.DataLabel = igDataLabel;
			}

			// Markers
			CT_Marker_Chart marker = dPt != null ? dPt.Marker : null;
			if ( marker != null )
			{
				ChartFillBase markerFill = null;
				ChartBorder markerBorder = null;
				int? markerSize = null;
				MarkerStyle? markerStyle = null;
				GetMarkerProps( marker, sheet, out markerFill, out markerBorder, out markerSize, out markerStyle );

				igDataPoint.MarkerFill = markerFill;
				igDataPoint.MarkerBorder = markerBorder;
				if ( markerSize != null )
					igDataPoint.MarkerSize = markerSize;
				if ( markerStyle != null )
					igDataPoint.MarkerStyle = markerStyle;
			}

			// Explosion
			if ( dPt != null && dPt.Explosion != null )
				igDataPoint.Explosion = unchecked( ( int )dPt.Explosion.Val );

			// Deserialize picture options.
			CT_PictureOptions pictureOptions = dPt != null ? dPt.PictureOptions : null;
			if ( pictureOptions != null )
			{
				if ( pictureOptions.ApplyToEnd != null )
					igDataPoint.ApplyPicToEnd = pictureOptions.ApplyToEnd.ValResolved.ToDefaultableBoolean();

				if ( pictureOptions.ApplyToFront != null )
					igDataPoint.ApplyPicToFront = pictureOptions.ApplyToFront.ValResolved.ToDefaultableBoolean();

				if ( pictureOptions.ApplyToSides != null )
					igDataPoint.ApplyPicToSides = pictureOptions.ApplyToSides.ValResolved.ToDefaultableBoolean();
			}

			return igDataPoint;
		}

		/// <summary>
		/// All outputs start as null, so a missing marker, or one without spPr, ln, size or symbol,
		/// leaves the matching outputs null. Callers assign fill and border as returned but change
		/// size and style only when these are non-null.
		/// </summary>
		internal static void GetMarkerProps( CT_Marker_Chart marker, Sheet sheet, out ChartFillBase markerFill, out ChartBorder markerBorder,
			out int? markerSize, out MarkerStyle? markerStyle )
		{
			markerFill = null;
			markerBorder = null;
			markerSize = null;
			markerStyle = null;

			if ( marker != null )
			{
				var spPr = marker.SpPr;
				var ln = spPr != null ? spPr.Ln : null;
				if ( spPr != null )
					markerFill = DMLChartUtils.ToFill( spPr.Group2 );

				if ( ln != null )
				{
					markerBorder = new ChartBorder( null );
					DMLChartExtensions.InitializeFrom( markerBorder, ln, sheet );
				}

				if ( marker.Size != null )
					markerSize = ( int )marker.Size.Val;

				if ( marker.Symbol != null )
					markerStyle = marker.Symbol.Val.ToMarkerStyle();
			}
		}

		#endregion

		#region GetChartType

		/// <summary>
		/// With more than one chart group, the chart is Combo unless the first group, in the
		/// array-returning GetCharts order, is a stock type, which is then kept; area plus line,
		/// for example, gives Combo. With one group, the type comes from the group GetChart picks;
		/// with none, Unknown.
		/// </summary>
		private static Excel.Charts.ChartType GetChartType( CT_ChartSpace chartSpace )
		{
			var chartTypes = GetChartTypes( chartSpace );

			if ( chartTypes.Length > 1 )
			{
				ChartType augitType = chartTypes[0];

				switch ( augitType )
				{
					case ChartType.StockHLC:
					case ChartType.StockOHLC:
					case ChartType.StockVHLC:
					case ChartType.StockVOHLC:
						return augitType;

					default:
						return ChartType.Combo;
				}
			}

			IChart chart = GetChart( chartSpace );
			if ( chart == null )
				return ChartType.Unknown;

			return chart.GetChartType( chartSpace, null );
		}

		private static ChartType[] GetChartTypes( CT_ChartSpace chartSpace )
		{
			var charts = GetCharts( chartSpace );
			List<ChartType> types = new List<ChartType>();

			foreach ( var chart in charts )
			{
				types.Add( chart.GetChartType( chartSpace, null ) );
			}

			return types.ToArray();
		}

		/// <summary>
		/// Lists the non-null chart groups in a fixed order that differs from the List-returning
		/// GetCharts, with 3D area first and stock near the end. GetChartTypes uses this order.
		/// </summary>
		private static IChart[] GetCharts( CT_ChartSpace chartSpace )
		{
			var plotArea = ( chartSpace != null && chartSpace.Chart != null ) ? chartSpace.Chart.PlotArea : null;

			var unfilteredCharts = new IChart[] 
			{
				plotArea.Area3DChart,
				plotArea.AreaChart,
				plotArea.AreaChart2,
				plotArea.Bar3DChart,
				plotArea.BarChart,
				plotArea.BarChart2,
				plotArea.BubbleChart,
				plotArea.DoughnutChart,
				plotArea.DoughnutChart2,
				plotArea.Line3DChart,
				plotArea.LineChart,
				plotArea.LineChart2,
				plotArea.OfPieChart,
				plotArea.OfPieChart2,
				plotArea.Pie3DChart,
				plotArea.PieChart,
				plotArea.PieChart2,
				plotArea.RadarChart,
				plotArea.RadarChart2,
				plotArea.RadarChart3,
				plotArea.RadarChart4,
				plotArea.ScatterChart,
				plotArea.ScatterChart2,
				plotArea.ScatterChart3,
				plotArea.ScatterChart4,
				plotArea.StockChart,
				plotArea.Surface3DChart,
				plotArea.SurfaceChart
			};

			var filteredCharts = new List<IChart>();

			foreach ( var chart in unfilteredCharts )
			{
				if ( chart != null )
					filteredCharts.Add( chart );
			}

			return filteredCharts.ToArray();
		}

		/// <summary>
		/// Returns the first group present in its own priority order; GetChartType uses it once
		/// GetChartTypes has found at most one group.
		/// </summary>
		private static IChart GetChart( CT_ChartSpace chartSpace )
		{
			var plotArea = ( chartSpace.Chart != null ) ? chartSpace.Chart.PlotArea : null;

			if ( plotArea == null )
				return null;

			// Find first instantiated chart.
			if ( plotArea.Area3DChart != null )
				return plotArea.Area3DChart;

			if ( plotArea.AreaChart != null )
				return plotArea.AreaChart;

			if ( plotArea.StockChart != null )
				return plotArea.StockChart;

			if ( plotArea.Bar3DChart != null )
				return plotArea.Bar3DChart;

			if ( plotArea.BarChart != null )
				return plotArea.BarChart;

			if ( plotArea.BubbleChart != null )
				return plotArea.BubbleChart;

			if ( plotArea.DoughnutChart != null )
				return plotArea.DoughnutChart;

			if ( plotArea.LineChart != null )
				return plotArea.LineChart;

			if ( plotArea.Line3DChart != null )
				return plotArea.Line3DChart;

			if ( plotArea.OfPieChart != null )
				return plotArea.OfPieChart;

			if ( plotArea.OfPieChart != null )
				return plotArea.OfPieChart;

			if ( plotArea.PieChart != null )
				return plotArea.PieChart;

			if ( plotArea.Pie3DChart != null )
				return plotArea.Pie3DChart;

			if ( plotArea.RadarChart != null )
				return plotArea.RadarChart;

			if ( plotArea.ScatterChart != null )
				return plotArea.ScatterChart;

			if ( plotArea.SurfaceChart != null )
				return plotArea.SurfaceChart;

			if ( plotArea.Surface3DChart != null )
				return plotArea.Surface3DChart;

			return null;
		}

		private static bool AssertChart<T>( T chart )
		{
			return chart != null;
		}

		#endregion

		/// <summary>
		/// rot defaults to 0 when missing. The value -60000000 yields Vertical270 with zero
		/// rotation and ignores vert. Any other value is converted to degrees and normalized, with
		/// the direction taken from vert or defaulting to Horizontal.
		/// </summary>
		public static void GetTickLabelsRotation( CT_TextBodyProperties_DML bodyPr, out double rotation, out TextDirection textDirection )
		{
			int rot = 0;
			if ( bodyPr.Rot != null )
			{
				rot = bodyPr.Rot.Value;
			}

			if ( rot == -60000000 )
			{
				textDirection = TextDirection.Vertical270;
				rotation = 0;
			}
			else
			{
				double angle = ST_Angle.ToDegrees( rot );
				rotation = Utilities.MakeAnglePositiveCoterminal( angle );


				if ( bodyPr.Vert != null )
				{
					textDirection = bodyPr.Vert.Value.ToTextDirection();
				}
				else
				{
					textDirection = TextDirection.Horizontal;
				}
			}
		}

		#endregion
	}
}
