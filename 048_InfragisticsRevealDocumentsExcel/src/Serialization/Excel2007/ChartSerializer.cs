/*
 * Converts an in-memory worksheet chart into the DrawingML chart object model (CT_ChartSpace and
 * its children), then writes that tree as a chart part through the save manager. Save drives the
 * work. It verifies series and axes and builds the chart space, walls and plot area. Next,
 * AddAxisElements writes axis elements and returns the axes it kept, in a fixed order.
 * AddChartElement then picks a per-type builder, which turns each series into a c:ser element and
 * lists axis ids from that same axis list. Series plot order must be resolved before any series is
 * built, because the shared series initializer reads it. The many static To_CT_* helpers convert
 * fills, lines, text, labels, markers, trendlines and layouts for the builders above them.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX;
using Infragistics.Reveal.Documents.Excel.Charts;
using WorksheetChart = Infragistics.Reveal.Documents.Excel.Charts.Chart;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;
using Infragistics.Reveal.Documents.Excel.Charts.INTERNAL;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart2012;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
	/// <summary>
	/// Instances carry only the target sheet, which Save uses. Every other member is static and
	/// takes the sheet as a parameter or reads it from the chart being written.
	/// </summary>
	internal class ChartSerializer
	{
		#region Constructor

		/// <summary>
		/// The sheet supplies the cell reference mode used when formulas are written as text, and
		/// the workbook used to resolve rich-text run fonts in the helpers Save calls.
		/// </summary>
		public ChartSerializer(Sheet sheet)
		{
			this.Sheet = sheet;
		}

		#endregion

		#region Properties

		public Sheet Sheet { get; private set; }

		#endregion

		#region Methods

		#region Save

		public void Save(WorksheetChart igChart, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer)
		{
			if (igChart == null)
				return; 

			// Verification runs before anything is built, so every later step reads a series
			// collection and axis collection that already match the chart type.
			igChart.VerifySeries();

			// first make sure that we have the axes specified for the chart type,
			// so that we can make sure we have the properly specified axes when serializing
			igChart.VerifyAxisRequirements();

			#region Initialization

			// The sheet is passed to every helper below, because formula text and color resolution
			// both depend on it.
			Sheet sheet = this.Sheet;
			ChartArea igChartArea = igChart.ChartArea;
			PlotArea igPlotArea = igChart.PlotArea;

			CT_ChartSpace chartSpace = new CT_ChartSpace()
			{
				Date1904 = false,	// hard-coded to what they use in Excel
				Lang = new CT_TextLanguageID() { Val = "en-US" },
				RoundedCorners = igChartArea.RoundedCorners
			};

			// layout
			//NOTE: Skipping layout as its an edit on ChartSpace only, which will not
			//affect the rendering of the chart anyway.

			// shape properties
			chartSpace.SpPr = To_CT_ShapeProperties_DML(sheet, igChartArea.Fill, igChartArea.Border, null);

			#region Chart

			// PlotVisOnly and DispBlanksAs copy chart options. AutoTitleDeleted is true exactly
			// when the chart has no title, which pairs with the Title element being written
			// further down only when a title exists.
			chartSpace.Chart = new CT_Chart()
			{
				PlotVisOnly = igChart.PlotVisibleOnly,
				DispBlanksAs = new CT_DispBlanksAs() { Val = igChart.DisplayBlanksAs.To_ST_DispBlanksAs() },
				// this controls whether excel will paint a default set of ChartTitle elements, so set it accordingly.
				AutoTitleDeleted = igChart.ChartTitle == null,
			};

			// Chart types reported as 3D get a full View3D plus back wall, side wall and floor,
			// and any wall whose object is null is left out. Surface charts that are not 3D get
			// the fixed view from To_CT_View3D_For2D instead. All other types write no View3D.
			if (WorksheetChart.Is3D(igChart.ChartType))
			{
				chartSpace.Chart.View3D = To_CT_View3D(igChart.DepthPercent, igChart.HeightPercent, igChart.RotationX,
					igChart.RotationY, igChart.Perspective, igChart.RightAngleAxes);
				chartSpace.Chart.BackWall = To_CT_Surface(sheet, igChart, igChart.BackWall);
				chartSpace.Chart.SideWall = To_CT_Surface(sheet, igChart, igChart.SideWall);
				chartSpace.Chart.Floor = To_CT_Surface(sheet, igChart, igChart.Floor);
			}
			else if (WorksheetChart.IsSurfaceChart(igChart.ChartType))
			{
				chartSpace.Chart.View3D = To_CT_View3D_For2D();
			}

			// The plot area layout passes inside = true, so a custom position is stored with the
			// inner layout target. An automatic position yields an empty layout element instead.
			chartSpace.Chart.PlotArea = new CT_PlotArea()
			{
				SpPr = To_CT_ShapeProperties_DML(sheet, igPlotArea.Fill, igPlotArea.Border, null),
				Layout = To_CT_Layout(sheet, igPlotArea.Position, igPlotArea.Left, igPlotArea.Top, igPlotArea.Width, igPlotArea.Height, true),
			};

			// Axes are built before the chart-type element because every builder copies axis ids
			// out of this list. The list order is category, value, secondary category, secondary
			// value, then the series axis for surface charts.
			List<Axis> axes = AddAxisElements(igChart, chartSpace.Chart.PlotArea);

			// apply the plot order before we start to add our chart element, as SerializerBase relies on
			// it to determine series indexes when it writes out the c:ser element
			igChart.SeriesCollection.ResolvePlotOrder();

			// The per-type builder creates the c:ser children and attaches its chart element to
			// the same plot area that already holds the axes.
			AddChartElement(igChart, chartSpace.Chart.PlotArea, axes, saveManager);

			#region Title

			// The title's body properties are built once and shared by its rich text and its text
			// properties, so both carry the same rotation, overflow, direction, wrap and
			// anchoring.
			ChartTitle igTitle = igChart.ChartTitle;
			if (igTitle != null)
			{
				chartSpace.Chart.Title = new CT_Title()
				{
					Layout = To_CT_Layout(sheet, igTitle.Position, igTitle.Left, igTitle.Top, null, null, false),
					Overlay = igTitle.Overlay,
					SpPr = To_CT_ShapeProperties_DML(sheet, igTitle.Fill, igTitle.Border, null),

				};

				// then get our text bodies
				CT_TextBodyProperties_DML bodyPr = To_CT_TextBodyProperties_DML(sheet, igTitle.Rotation, igTitle.HorizontalOverflow, igTitle.VerticalOverflow, igTitle.TextDirection, igTitle.WrapText, igTitle.VerticalAlignment);

				// Tx holds the title text or its formula and is null when the title has neither.
				// TxPr still carries the default font, so the title's default styling is present
				// even when only a formula is set.
				chartSpace.Chart.Title.Tx = To_CT_Tx(sheet, bodyPr, igTitle.DefaultFont, null, igTitle.Text, igTitle.ReadingOrder, igTitle.FormulaInternal);
				chartSpace.Chart.Title.TxPr = To_CT_TxPr(sheet, bodyPr, igTitle.DefaultFont, null, igTitle.ReadingOrder);


			}
			#endregion Title

			#region Legend

			// To_CT_Legend returns null when the chart has no legend, which leaves the legend
			// element out of the part.
			chartSpace.Chart.Legend = To_CT_Legend(sheet, igChart);

			#endregion Legend

			#endregion Chart

			// Output happens only here, once the whole object tree is complete. The string
			// argument names the root chartSpace element, and the final flag is passed through to
			// ChartSerializerExtensions.Save.
			ChartSerializerExtensions.Save(chartSpace, partManager, saveManager, writer, 
				"http://purl.oclc.org/ooxml/drawingml/chart/chartSpace", true);

			#endregion Initialization

		}

		/// <summary>
		/// Builds a layout through To_CT_Layout and writes it as a standalone element named by
		/// elementName. Only an ElementPosition.Custom position produces a manual layout; any other
		/// position writes an empty layout element.
		/// </summary>
		public static void SaveLayout(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, Sheet sheet, string elementName, ElementPosition position, double left, double top, double width, double height, bool inside = false)
		{
			CT_Layout layout = To_CT_Layout(sheet, position, left, top, width, height);
			if (layout != null)
				ChartSerializerExtensions.Save(layout, partManager, saveManager, writer, elementName);
		}

		/// <summary>
		/// Writes an empty a:noFill element straight to the writer instead of going through the
		/// object model.
		/// </summary>
		private static void SaveNoFill(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer)
		{
			writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/main/noFill", "a");
			writer.WriteEndElement();
		}

		/// <summary>
		/// Sets one chart-type property on the plot area per chart type. The volume stock types set
		/// two: a stock chart and a bar chart. Combo charts delegate to AddChartElements_Combo,
		/// which may add several groups. A chart type with no case adds nothing here, so the plot
		/// area keeps only its axes.
		/// </summary>
		private static void AddChartElement(WorksheetChart igChart, CT_PlotArea plotArea, List<Axis> sortedAxes, WorkbookSaveManagerExcel2007 saveManager)
		{
			switch (igChart.ChartType)
			{
				#region Combo

				// Combo charts are split into series groups elsewhere, and each group gets its own
				// chart element.
				case ChartType.Combo:
					AddChartElements_Combo(igChart, plotArea, sortedAxes, saveManager);
					break;

				#endregion Combo

				#region ColumnChart / BarChart

				case ChartType.ColumnClustered: case ChartType.ColumnStacked: case ChartType.ColumnStacked100:
				case ChartType.BarClustered: case ChartType.BarStacked: case ChartType.BarStacked100:
					plotArea.BarChart = To_CT_BarChart(igChart, sortedAxes, saveManager);
					break;

				#endregion ColumnChart / BarChart

				#region LineChart

				case ChartType.Line: case ChartType.LineStacked: case ChartType.LineStacked100:
				case ChartType.LineMarkers: case ChartType.LineMarkersStacked: case ChartType.LineMarkersStacked100:
					plotArea.LineChart = To_CT_LineChart(igChart, sortedAxes, saveManager);
					break;

				#endregion LineChart

				#region AreaChart

				case ChartType.Area:
				case ChartType.AreaStacked: case ChartType.AreaStacked100:
					plotArea.AreaChart = To_CT_AreaChart(igChart, sortedAxes, saveManager);
					break;

				#endregion AreaChart

				#region Area3DChart

				case ChartType.Area3D:
				case ChartType.Area3DStacked: case ChartType.Area3DStacked100:
					plotArea.Area3DChart = To_CT_Area3DChart(igChart, sortedAxes, saveManager);
					break;

				#endregion Area3DChart

				#region ScatterChart

				case ChartType.XYScatter:
				case ChartType.XYScatterSmooth: case ChartType.XYScatterSmoothNoMarkers:
				case ChartType.XYScatterLines: case ChartType.XYScatterLinesNoMarkers:
					plotArea.ScatterChart = To_CT_ScatterChart(igChart, sortedAxes, saveManager);
					break;

				#endregion ScatterChart

				#region PieChart

				case ChartType.Pie: case ChartType.PieExploded:
					plotArea.PieChart = To_CT_PieChart(igChart, sortedAxes, saveManager);
					break;

				#endregion PieChart

				#region DoughnutChart

				case ChartType.Doughnut: case ChartType.DoughnutExploded:
					plotArea.DoughnutChart = To_CT_DoughnutChart(igChart, sortedAxes, saveManager);
					break;

				#endregion DoughnutChart

				#region RadarChart

				case ChartType.Radar: case ChartType.RadarMarkers: case ChartType.RadarFilled:
					plotArea.RadarChart = To_CT_RadarChart(igChart, sortedAxes, saveManager);
					break;

				#endregion RadarChart

				#region BubbleChart

				case ChartType.Bubble: case ChartType.Bubble3DEffect:
					plotArea.BubbleChart = To_CT_BubbleChart(igChart, sortedAxes, saveManager);
					break;

				#endregion BubbleChart

				#region Surface3DChart

				case ChartType.SurfaceTopView: case ChartType.SurfaceTopViewWireframe:
					plotArea.Surface3DChart = To_CT_Surface3DChart(igChart, sortedAxes, saveManager);
					break;

				#endregion Surface3DChart

				#region SurfaceChart

				case ChartType.Surface: case ChartType.SurfaceWireframe:
					plotArea.SurfaceChart = To_CT_SurfaceChart(igChart, sortedAxes, saveManager);
					break;

				#endregion SurfaceChart

				#region CylinderColClustered
				case ChartType.Column3D:
				case ChartType.Column3DClustered:
				case ChartType.Column3DStacked:
				case ChartType.Column3DStacked100:
				case ChartType.Bar3DClustered:
				case ChartType.Bar3DStacked:
				case ChartType.Bar3DStacked100:
				case ChartType.CylinderColClustered:
				case ChartType.CylinderColStacked:
				case ChartType.CylinderColStacked100:
				case ChartType.CylinderBarClustered:
				case ChartType.CylinderBarStacked:
				case ChartType.CylinderBarStacked100:
				case ChartType.CylinderCol:
				case ChartType.ConeColClustered:
				case ChartType.ConeColStacked:
				case ChartType.ConeColStacked100:
				case ChartType.ConeBarClustered:
				case ChartType.ConeBarStacked:
				case ChartType.ConeBarStacked100:
				case ChartType.ConeCol:
				case ChartType.PyramidColClustered:
				case ChartType.PyramidColStacked:
				case ChartType.PyramidColStacked100:
				case ChartType.PyramidBarClustered:
				case ChartType.PyramidBarStacked:
				case ChartType.PyramidBarStacked100:
				case ChartType.PyramidCol:
					plotArea.Bar3DChart = To_CT_Bar3DChart(igChart, sortedAxes, saveManager);
					break;
				#endregion CylinderColClustered

				#region OfPieChart

				case ChartType.PieOfPie:
				case ChartType.BarOfPie:
					plotArea.OfPieChart = To_CT_OfPieChart(igChart, sortedAxes, saveManager);
					break;

				#endregion OfPieChart

				#region Line3DChsrt

				case ChartType.Line3D:
					plotArea.Line3DChart = To_CT_Line3DChart(igChart, sortedAxes, saveManager);
					break;

				#endregion Line3DChsrt


				#region Pie3DChart

				case ChartType.Pie3D:
				case ChartType.Pie3DExploded:
					plotArea.Pie3DChart = To_CT_Pie3DChart(igChart, sortedAxes, saveManager);
					break;

				#endregion Pie3DChart

				#region StockChart

				case ChartType.StockHLC:
				case ChartType.StockOHLC:
					plotArea.StockChart = To_CT_StockChart(igChart, sortedAxes, saveManager);
					break;

				#endregion StockChart

				#region VStockChart

				// Volume variants split the series collection. Line series go into the stock
				// chart, which keeps only the non-primary axes. Bar series, the volume, go into a
				// clustered column chart that keeps only the non-secondary axes.
				case ChartType.StockVHLC:
				case ChartType.StockVOHLC:
					plotArea.StockChart = To_CT_StockChart(igChart, sortedAxes, saveManager, isVolumeChart: true);
					plotArea.BarChart = To_CT_BarChart_StockChart(igChart, sortedAxes, saveManager);
					break;

				#endregion VStockChart
			}
		}

		/// <summary>
		/// ComboChartSerializer.GetSeriesGroups splits the collection into groups. Each group is
		/// added to the same plot area in the order returned, and all groups share the axis list
		/// built earlier.
		/// </summary>
		private static void AddChartElements_Combo(WorksheetChart igChart, CT_PlotArea plotArea, List<Axis> sortedAxes, WorkbookSaveManagerExcel2007 saveManager)
		{
			var result = ComboChartSerializer.GetSeriesGroups(igChart.SeriesCollection);
			foreach (SeriesGroup seriesGroup in result)
			{
				ComboChartSerializer.AddChartElement(igChart, igChart.Sheet, sortedAxes, plotArea, seriesGroup, saveManager);
			}
		}

		/// <summary>
		/// Collects the primary and secondary category and value axes and drops those the chart
		/// type or the combo series do not use. It writes one element for each remaining axis in a
		/// fixed order and appends a series axis for surface charts. For chart types without axes
		/// it returns an empty list and writes nothing.
		/// </summary>
		private static List<Axis> AddAxisElements(WorksheetChart igChart, CT_PlotArea plotArea)
		{
			List<Axis> list = new List<Axis>();
			if (!WorksheetChart.HasAxes(igChart.ChartType))
				return list;

			//NOTE: AxisCollection will automatically create default/hidden axes for us as needed.
			AxisCollection igAxes = igChart.AxisCollection;
			
			// figure out which axes we need to serialize (only the 4 that are actually used)
			Axis categoryAxis = igAxes[AxisType.Category, AxisGroup.Primary];
			Axis valueAxis = igAxes[AxisType.Value, AxisGroup.Primary];
			Axis categoryAxis2 = igAxes[AxisType.Category, AxisGroup.Secondary];
			Axis valueAxis2 = igAxes[AxisType.Value, AxisGroup.Secondary];
			Axis seriesAxis = igAxes[AxisType.SeriesAxis, AxisGroup.Primary];

			// if the chart type doesn't support secondary axes, 
			// don't serialize any of the secondary axes
			if (!WorksheetChart.SupportsSecondaryValueAxis(igChart.ChartType))
			{
				categoryAxis2 = null;
				valueAxis2 = null;
			}

			// For a combo chart, the secondary pair is dropped whenever no series uses secondary
			// axes, even if the combo type itself supports them.
			if (igChart.ChartType == ChartType.Combo && 
				igChart.SeriesCollection.UsesSecondaryAxes == false)
			{
				categoryAxis2 = null;
				valueAxis2 = null;
			}

			bool isCombo = igChart.ChartType == ChartType.Combo;

			// test to see if any of the series are using the primary axes, and if not
			// don't serialize them
			if (isCombo)
			{
				// GetReferencedAxes reports whether any series uses the primary category axis and
				// the primary value axis. Only the category flag is tested, and when it is false
				// both primary axes are left out. A combo chart whose series all sit on secondary
				// axes therefore writes only the secondary category and value axes.
				bool usesPrimaryCategoryAxis;
				bool usesPrimaryValueAxis;
				igChart.SeriesCollection.GetReferencedAxes(out usesPrimaryCategoryAxis, out usesPrimaryValueAxis);
				if (!usesPrimaryCategoryAxis)
				{
					categoryAxis = null;
					valueAxis = null;
				}
				// Likewise a combo chart whose series never use the secondary axes drops both
				// secondary axes.
				if (igChart.SeriesCollection.UsesSecondaryAxes == false)
				{
					valueAxis2 = null;
					categoryAxis2 = null;
				}
			}

			// The array order sets both the order of axis elements in the plot area and the order
			// of ids in the returned list. A chart using only primary axes yields [category,
			// value], and null slots are skipped.
			Axis[] axes = new Axis[4] { categoryAxis, valueAxis, categoryAxis2, valueAxis2 };
			foreach (Axis axis in axes)
			{
				if (axis == null)
					continue;
				AddAxisElement(igChart, plotArea, axis, igAxes);
				list.Add(axis);
			}

			// Surface charts always get a series axis. If the collection lookup returned none, a
			// new primary series axis is created on the spot so its element can be written. It is
			// always appended last.
			if (RequiresSeriesAxis(igChart.ChartType))
			{
				if (seriesAxis == null)
					seriesAxis = new Axis(igAxes, AxisType.SeriesAxis, AxisGroup.Primary);
				AddAxisElement(igChart, plotArea, seriesAxis, igAxes);
				list.Add(seriesAxis);
			}

			return list;
		}

		/// <summary>
		/// True only for combo charts whose series collection contains at least one scatter series.
		/// </summary>
		private static bool IsComboWithScatterChart(WorksheetChart chart)
		{
			if (chart.ChartType != ChartType.Combo)
				return false;

			return chart.SeriesCollection.HasSeriesOfType(SeriesType.Scatter);
		}

		/// <summary>
		/// Appends one axis element to plotArea.Axes and fills the fields every axis type shares
		/// through EG_AxShared. It then hands the type-specific fields to the
		/// Initialize*AxisElement helpers. Axis types other than category, value and series return
		/// before anything is added.
		/// </summary>
		private static void AddAxisElement(WorksheetChart igChart, CT_PlotArea plotArea, Axis igAxis, AxisCollection axes)
		{
			Sheet sheet = igChart.Sheet;
			AxisType axisType = igAxis.Type;
			EG_AxShared grpAxShared = null;
			CT_CatAx catAx = null;
			CT_DateAx dateAx = null;
			CT_ValAx valAx = null;
			CT_SerAx serAx = null;
			// The crossing axis drives crossAx, crosses or crossesAt, and, for value axes,
			// crossBetween. When it is null all of these are omitted, and crossBetween falls back
			// to midCat.
			Axis crossAxis = igAxis.CrossAxisResolved; // may return null if the axis has no axis to cross

			// create the properly strongly typed element
			switch (axisType)
			{
				case AxisType.Category:
					{
						// A category axis becomes a date axis when its category type is TimeScale.
						// Any other category type, automatic included, writes a plain category
						// axis.
						CategoryType catType = igAxis.CategoryType;
						if (catType == CategoryType.TimeScale)
						{
							dateAx = new CT_DateAx();
							plotArea.Axes.Add(dateAx);
							grpAxShared = dateAx.Group;
						}
						else
						{
							catAx = new CT_CatAx();
							plotArea.Axes.Add(catAx);
							grpAxShared = catAx.Group;
						}
					}
					break;

				// crossBetween is taken from the axis being crossed: between when that axis places
				// values between categories, midCat otherwise.
				case AxisType.Value:
					valAx = new CT_ValAx();
					// when this is specified, the value is the left most or right most data point of cell, 
					// or if not specified, it is at the data point on the value axis which crosses the 
					// scale axis at the highest value
					valAx.CrossBetween = new CT_CrossBetween() { Val = crossAxis != null && crossAxis.AxisBetweenCategories ? ST_CrossBetween.between : ST_CrossBetween.midCat };
					plotArea.Axes.Add(valAx);
					grpAxShared = valAx.Group;
					break;

				case AxisType.SeriesAxis:
					serAx = new CT_SerAx();
					plotArea.Axes.Add(serAx);
					grpAxShared = serAx.Group;
					break;

				// Returning here leaves no element in plotArea, because each case adds its element
				// itself.
				default:
					return;
			}


			// The id written here is what the partner axis names in crossAx and what the chart
			// element lists in axId, so all of them must come from the same AxisID values.
			grpAxShared.AxId = new CT_UnsignedInt() { Val = (uint)igAxis.AxisID };

			// the position in which to draw the axis now mirrors what is defined in the collection
			if (igAxis.Type != AxisType.SeriesAxis)
			{
				// Series axes get no axPos. For other axes, a resolved position that maps to no
				// ST_AxPos leaves axPos out.
				AxisPosition pos = igChart.GetResolvedAxisPosition(igAxis, true);

				ST_AxPos? axPos = pos.To_ST_AxPos(igAxis);
				if (axPos.HasValue)
					grpAxShared.AxPos = new CT_AxPos() { Val = axPos.Value };
			}

			// crosses and crossesAt are alternatives. A crossing mode that maps to ST_Crosses is
			// written as crosses. Otherwise a numeric crossing point is written when
			// CrossesAtResolved has one, and neither element is written when it is null.
			if (crossAxis != null)
			{
				grpAxShared.CrossAx = new CT_UnsignedInt() { Val = (uint)crossAxis.AxisID };

				ST_Crosses? crosses = crossAxis.Crosses.To_ST_Crosses();
				if (crosses.HasValue)
				{
					grpAxShared.Crosses = new CT_Crosses() { Val = crosses.Value };
				}
				else
				{
					// get the resolved value (i.e. it may not currently have a value, but
					// by default it would, and this won't be serialized if it has been
					// turned off either). When this isn't set, the excel will recalculate
					// the axis.
					double? value = crossAxis.CrossesAtResolved;
					if (value != null)
						grpAxShared.CrossesAt = value.Value;
				}
			}

			// Hidden axes are still written, with delete set, so the ids named by crossAx and by
			// the chart element's axId list still point to an existing element.
			grpAxShared.Delete = !igAxis.Visible;

			// A gridline element is null, and so absent, when the axis has no gridlines object. It
			// is also null when To_CT_ChartLines_Helper finds a 0.75 pt line with no fill.
			grpAxShared.MajorGridlines = To_CT_ChartLines(sheet, igChart, igAxis.MajorGridLines);
			grpAxShared.MinorGridlines = To_CT_ChartLines(sheet, igChart, igAxis.MinorGridLines);

			grpAxShared.MajorTickMark = new CT_TickMark() { Val = igAxis.MajorTickMark.ToTickMark() };
			grpAxShared.MinorTickMark = new CT_TickMark() { Val = igAxis.MinorTickMark.ToTickMark() };

			// The number format defaults to General, not linked to the source. Tick labels replace
			// the format code only when theirs is non-empty, but they always supply the linked
			// flag.
			var numFmt = new CT_NumFmt_Chart()
			{
				FormatCode = "General",
				SourceLinked = false,
			};

			if (igAxis.TickLabels != null)
			{
				if (!String.IsNullOrEmpty(igAxis.TickLabels.NumberFormat))
					numFmt.FormatCode = igAxis.TickLabels.NumberFormat;
				numFmt.SourceLinked = igAxis.TickLabels.NumberFormatLinked;

			}

			grpAxShared.NumFmt = numFmt;

			// The default axis shape has no fill and a 0.75 pt line, which is 9525 EMU at 12700
			// EMU per point. When tick labels exist, the whole SpPr is replaced by one built from
			// the tick-label fill with no line, so the 0.75 pt default survives only on axes
			// without tick labels. Tick lines, when present, then set the line on whichever SpPr
			// is in place.
			grpAxShared.SpPr = new CT_ShapeProperties_DML();
			grpAxShared.SpPr.Group2.NoFill = new CT_NoFillProperties();
			grpAxShared.SpPr.Ln = new CT_LineProperties_DML() { W = null, WidthInEMUs = Utilities.PointsToEMU(0.75) };
			if (igAxis.TickLabels != null)
			{
				grpAxShared.SpPr = To_CT_ShapeProperties_DML(sheet, igAxis.TickLabels.Fill, null, null);

				// Tick-label text always uses clip and ellipsis overflow, no wrapping and no
				// vertical anchor. It takes only rotation, text direction, font and reading order
				// from the tick labels.
				var tickLabelsBodyPr = To_CT_TextBodyProperties_DML(sheet, igAxis.TickLabels.Rotation, TextHorizontalOverflow.Clip, TextVerticalOverflow.Ellipsis, igAxis.TickLabels.TextDirection, false, null);
				grpAxShared.TxPr = To_CT_TxPr(sheet, tickLabelsBodyPr, igAxis.TickLabels.Font, null, igAxis.TickLabels.ReadingOrder);
			}
			if (igAxis.TickLines != null)
			{

				grpAxShared.SpPr.Ln = To_CT_LineProperties_DML(sheet, igAxis.TickLines, null);

			}

			// The tick label position is written for every axis, whether or not tick labels exist.
			grpAxShared.TickLblPos = new CT_TickLblPos() { Val = igAxis.TickLabelPosition.To_ST_TickLblPos() };

			if (igAxis.AxisTitle != null)
				grpAxShared.Title = To_CT_Title(sheet, igAxis.AxisTitle);

			// Scaling is always written. logBase is added only for logarithmic scales.
			grpAxShared.Scaling = new CT_Scaling();
			if (igAxis.ScaleType == ScaleType.Logarithmic)
				grpAxShared.Scaling.LogBase = new CT_LogBase() { Val = igAxis.LogBase };

			// Orientation is maxMin when the plot order is reversed and minMax otherwise. Explicit
			// max and min follow only for bounds that are not automatic.
			ST_Orientation orientation = igAxis.ReversePlotOrder ? ST_Orientation.maxMin : ST_Orientation.minMax;
			grpAxShared.Scaling.Orientation = new CT_Orientation() { Val = orientation };

			//NOTE: Don't serialize explicit min/max if they are auto in our component.
			if (igAxis.MaximumScaleIsAuto == false)
				grpAxShared.Scaling.Max = new CT_Double() { Val = igAxis.MaximumScaleResolved };

			if (igAxis.MinimumScaleIsAuto == false)
				grpAxShared.Scaling.Min = new CT_Double() { Val = igAxis.MinimumScaleResolved };

			// Exactly one typed local is set for category, date or value axes. A series axis has
			// no extra fields and passes through all three tests.
			if (catAx != null)
				InitializeCategoryAxisElement(igChart, plotArea, igAxis, catAx);
			else if (dateAx != null)
				InitializeDateAxisElement(igChart, plotArea, igAxis, dateAx);
			else if (valAx != null)
				InitializeValueAxisElement(igChart, plotArea, igAxis, valAx);
		}

		/// <summary>
		/// Label alignment and offset are written only when tick labels exist, and the offset is
		/// cast to ushort. The Auto value that remains is whether the category type is
		/// AutomaticScale, and it is always written, so an explicit off value reaches the file.
		/// </summary>
		private static void InitializeCategoryAxisElement(WorksheetChart igChart, CT_PlotArea plotArea, Axis igAxis, CT_CatAx catAx)
		{
			catAx.Auto = igAxis.BaseUnitIsAuto;

			TickLabels igTickLabels = igAxis.TickLabels;
			if (igTickLabels != null)
			{
				catAx.LblAlgn = new CT_LblAlgn() { Val = igTickLabels.Alignment.To_ST_LblAlgn() };
				catAx.LblOffset = new CT_LblOffset() { Val = (ushort)igTickLabels.Offset };
			}

			// we need to always write the Auto property, as the Excel default is that it is "on", so if the user had
			// turned it off they would at least need to write it out with the false value
			catAx.Auto = new CT_Boolean(ElementNamespaceContext.Chart) { Val = igAxis.CategoryType == CategoryType.AutomaticScale };
		}

		/// <summary>
		/// Major and minor units come from GetMinorMajorUnit and are written only when non-null.
		/// DispUnits is always created. With DisplayUnit.None it stays empty; otherwise it gets a
		/// built-in unit, or the custom divisor when the display unit has no ST_BuiltInUnit
		/// mapping.
		/// </summary>
		private static void InitializeValueAxisElement(WorksheetChart igChart, CT_PlotArea plotArea, Axis igAxis, CT_ValAx valAx)
		{
			Sheet sheet = igChart.Sheet;

			double? majorUnit;
			double? minorUnit;
			igAxis.GetMinorMajorUnit(out majorUnit, out minorUnit);

			if (majorUnit != null)
			{
				valAx.MajorUnit = new CT_AxisUnit() { Val = majorUnit.Value };
			}
			if (minorUnit != null)
			{
				valAx.MinorUnit = new CT_AxisUnit() { Val = minorUnit.Value };
			}

			// DisplayUnit
			valAx.DispUnits = new CT_DispUnits();
			// Nulling both members leaves an empty dispUnits element, which carries no scaling.
			if (igAxis.DisplayUnit == DisplayUnit.None)
			{
				// if we already have a value set on the loaded chart, remove it
				valAx.DispUnits.BuiltInUnit = null;
				valAx.DispUnits.CustUnit = null;
			}
			else
			{
				// A display unit without a built-in equivalent falls back to the custom unit value
				// stored on the axis.
				ST_BuiltInUnit? builtInUnit = DMLChartUtils.To_ST_BuiltInUnit(igAxis.DisplayUnit);
				if (builtInUnit.HasValue)
				{
					valAx.DispUnits.BuiltInUnit = new CT_BuiltInUnit() { Val = builtInUnit.Value };
				}
				else
				{
					valAx.DispUnits.CustUnit = igAxis.DisplayUnitCustom;
				}
			}

			// DisplayUnitLabel
			DisplayUnitLabel lbl = igAxis.DisplayUnitLabel;
			// The unit label's layout passes no size, so only x and y are stored for a custom
			// position. As with the chart title, one body is shared by the rich text and the text
			// properties.
			if (lbl != null)
			{
				valAx.DispUnits.DispUnitsLbl = new CT_DispUnitsLbl()
				{
					// Layout
					Layout = To_CT_Layout(sheet, lbl.Position, lbl.Left, lbl.Top, null, null, false),
					SpPr = To_CT_ShapeProperties_DML(sheet, lbl.Fill, lbl.Border, null)
				};

				// then get our text bodies
				CT_TextBodyProperties_DML bodyPr = To_CT_TextBodyProperties_DML(sheet, lbl.Rotation, lbl.HorizontalOverflow, lbl.VerticalOverflow, lbl.TextDirection, lbl.WrapText, null);

				valAx.DispUnits.DispUnitsLbl.Tx = To_CT_Tx(sheet, bodyPr, lbl.DefaultFont, null, lbl.Text, lbl.ReadingOrder, lbl.FormulaInternal);
				valAx.DispUnits.DispUnitsLbl.TxPr = To_CT_TxPr(sheet, bodyPr, lbl.DefaultFont, null, lbl.ReadingOrder);
			}
		}

		/// <summary>
		/// Major and minor units are written only when GetMinorMajorUnit returns them. While the
		/// base unit is automatic, auto is true and no base unit is written. A fixed base unit is
		/// written together with auto false.
		/// </summary>
		private static void InitializeDateAxisElement(WorksheetChart igChart, CT_PlotArea plotArea, Axis igAxis, CT_DateAx dateAx)
		{
			Sheet sheet = igChart.Sheet;
			double? majorUnit;
			double? minorUnit;
			igAxis.GetMinorMajorUnit(out majorUnit, out minorUnit);

			if (majorUnit != null)
			{
				dateAx.MajorUnit = new CT_AxisUnit() { Val = majorUnit.Value };
			}
			if (minorUnit != null)
			{
				dateAx.MinorUnit = new CT_AxisUnit() { Val = minorUnit.Value };
			}

			// BaseUnit
			if (igAxis.BaseUnitIsAuto == false)
			{
				// The base time unit is converted with To_ST_TimeUnit, so for example a fixed base
				// of days is written as the matching ST_TimeUnit value.
				dateAx.BaseTimeUnit = new CT_TimeUnit() { Val = igAxis.BaseUnit.To_ST_TimeUnit() };
				dateAx.Auto = false;
			}
			else
			{
				dateAx.Auto = true;
			}

			// Major and minor time units are written only for units that are not automatic, each
			// converted the same way as the base unit.
			if (igAxis.MajorUnitIsAuto == false)
				dateAx.MajorTimeUnit = new CT_TimeUnit() { Val = igAxis.MajorUnitScale.To_ST_TimeUnit() };
			
			if (igAxis.MinorUnitIsAuto == false)
				dateAx.MinorTimeUnit = new CT_TimeUnit() { Val = igAxis.MinorUnitScale.To_ST_TimeUnit() };
		}

		/// <summary>
		/// Returns null for a missing wall, which leaves that wall element out. Thickness is cast
		/// to uint, and an empty Shape3D is always attached to the wall's shape properties.
		/// </summary>
		private static CT_Surface To_CT_Surface(Sheet sheet, WorksheetChart igChart, Wall wall)
		{
			if (wall == null)
				return null;
			CT_Surface sfc = new CT_Surface()
			{
				SpPr = To_CT_ShapeProperties_DML(sheet, wall.Fill, wall.Border, null),
				Thickness = (uint)wall.Thickness
			};

			sfc.SpPr.Sp3d = new CT_Shape3D();

			return sfc;
		}

		/// <summary>
		/// Returns null when the chart or its legend is missing. Legend text always wraps, uses
		/// clip and ellipsis overflow, and reads in context order.
		/// </summary>
		private static CT_Legend To_CT_Legend(Sheet sheet, WorksheetChart igChart)
		{
			Legend igLegend = igChart != null ? igChart.Legend : null;
			if (igLegend == null)
				return null;

			// Only LegendPosition.Custom produces a manual layout. Every docked position gives an
			// empty layout and relies on legendPos, which is written when the position maps to
			// ST_LegendPos.
			ElementPosition layoutPosition = igLegend.Position == LegendPosition.Custom
				? ElementPosition.Custom
				: ElementPosition.Automatic;

			#region FinallyBuildIt!
			CT_Legend legend = new CT_Legend()
			{
				Layout = To_CT_Layout(sheet, layoutPosition, igLegend.Left, igLegend.Top,
					igLegend.Width, igLegend.Height, false),

				SpPr = To_CT_ShapeProperties_DML(sheet, igLegend.Fill, igLegend.Border, null),
				Overlay = igLegend.Overlay

			};
			CT_TextBodyProperties_DML bodyPr = To_CT_TextBodyProperties_DML(sheet, igLegend.Rotation, TextHorizontalOverflow.Clip, TextVerticalOverflow.Ellipsis, igLegend.TextDirection, true, null);
			legend.TxPr = To_CT_TxPr(sheet, bodyPr, igLegend.DefaultFont, null, ReadingOrder.Context);

			// position
			ST_LegendPos? scPosition = igLegend.Position.To_ST_LegendPos();
			if (scPosition != null)
				legend.LegendPos = new CT_LegendPos() { Val = scPosition.Value };

			// Entries are written only when the legend has an entries collection. Idx is the
			// position in GetLegendEntries counted before skipping, so with entries 0, 1 and 2
			// where only entry 1 needs saving, the single element gets idx 1.
			if (igLegend.LegendEntries != null)
			{
				legend.LegendEntry = new List<CT_LegendEntry>();
				List<LegendEntry> entries = igChart.GetLegendEntries();
				for (int i = 0; i < entries.Count; i++)
				{
					LegendEntry igLegendEntry = entries[i];
					if (igLegendEntry.ShouldSerialize() == false)
						continue;

					// legend entry
					CT_LegendEntry entry = new CT_LegendEntry()
					{
						Delete = igLegendEntry.IsDeleted,
						Idx = (uint)i,
					};
					// Each entry gets a fresh horizontal, unrotated, wrapped body, plus its own
					// font and font fill. An extra paragraph with the font's paragraph properties
					// is added after the one To_CT_TxPr creates.
					bodyPr = To_CT_TextBodyProperties_DML(sheet, 0, TextHorizontalOverflow.Clip, TextVerticalOverflow.Ellipsis, TextDirection.Horizontal, true, null);

					entry.Group.TxPr = To_CT_TxPr(sheet, bodyPr, igLegendEntry.Font, igLegendEntry.FontFill, ReadingOrder.Context);

					CT_TextParagraph_DML para = new CT_TextParagraph_DML()
					{
						PPr = To_CT_TextParagraphProperties_DML(sheet, igLegendEntry.Font, ReadingOrder.Context)
					};

					entry.Group.TxPr.P.Add(para);
					legend.LegendEntry.Add(entry);
				}

			}
			#endregion FinallyBuildIt!

			return legend;
		}

		// CT_ChartLines
		private static CT_ChartLines To_CT_ChartLines(Sheet sheet, WorksheetChart igChart, ChartGridLines igGridLines)
		{
			// Every overload forwards to To_CT_ChartLines_Helper, so gridlines, series lines,
			// leader lines, high-low lines and drop lines all follow the same null and default
			// rules.
			return To_CT_ChartLines_Helper(sheet, igChart, igGridLines);
		}

		// CT_ChartLines
		private static CT_ChartLines To_CT_ChartLines(Sheet sheet, WorksheetChart igChart, ChartSeriesLines igSerLines)
		{
			return To_CT_ChartLines_Helper(sheet, igChart, igSerLines);
		}

		// CT_ChartLines
		private static CT_ChartLines To_CT_ChartLines(Sheet sheet, WorksheetChart igChart, LeaderLines igSerLines)
		{
			return To_CT_ChartLines_Helper(sheet, igChart, igSerLines);
		}

		// CT_ChartLines
		private static CT_ChartLines To_CT_ChartLines(Sheet sheet, WorksheetChart igChart, ChartHighLowLines igHighLowLines)
		{
			return To_CT_ChartLines_Helper(sheet, igChart, igHighLowLines);
		}

		// CT_ChartLines
		private static CT_ChartLines To_CT_ChartLines(Sheet sheet, WorksheetChart igChart, ChartDropLines igDropLines)
		{
			return To_CT_ChartLines_Helper(sheet, igChart, igDropLines);
		}

		/// <summary>
		/// Returns null for no line, and also for a line of exactly 0.75 pt with no fill; in both
		/// cases the caller leaves the element out. Any other line, for example 1.5 pt with no
		/// fill, gets a shape properties element that holds only line properties.
		/// </summary>
		private static CT_ChartLines  To_CT_ChartLines_Helper(Sheet sheet, WorksheetChart igChart, ChartLineBase igLine)
		{
			if (igLine == null)
				return null;

			// only fill and line have to be set, and we need an Ln element in which to indicate no fill, so special case
			// if its the default line color
			if (igLine.WidthInPoints == 0.75 && igLine.Fill == null)
			{
				// only fill is null, which means no Ln stuff, so in that case we don't need to save the CT_ChartLines
				return null;
			} 

			CT_ChartLines ln = new CT_ChartLines() { SpPr = new CT_ShapeProperties_DML() };
  
			ln.SpPr.Ln = To_CT_LineProperties_DML(sheet, igLine, null);
			return ln;
		}

		/// <summary>
		/// Fixed view for surface charts that are not 3D: an X rotation of 90 degrees, a Y rotation
		/// of 0, no perspective, and right-angle axes off.
		/// </summary>
		private static CT_View3D To_CT_View3D_For2D()
		{
			return new CT_View3D()
			{
				RotX = new CT_RotX() { Val = 90 },
				RotY = new CT_RotY() { Val = 0 },
				RAngAx = new CT_Boolean(ElementNamespaceContext.Chart) { Val = false },
				Perspective = new CT_Perspective() { Val = 0 },
			};
		}
		/// <summary>
		/// After normalising, rotX is narrowed to sbyte and rotY to ushort. Perspective is doubled
		/// before it is stored, so a chart perspective of 15 is written as 30. Depth and height
		/// percentages are cast to ushort unchanged.
		/// </summary>
		private static CT_View3D To_CT_View3D(int depthPercent, int heightPercent, int rotationX, int rotationY, 
			int perspective, bool rightAngleAxes)
		{
			// normalize the angle to a range of 0.0f - 360.0f before writing it to excel
			rotationX = (int)Utilities.MakeAnglePositiveCoterminal(rotationX);
			rotationY = (int)Utilities.MakeAnglePositiveCoterminal(rotationY);

			CT_View3D  v = new CT_View3D()
			{
				DepthPercent = new CT_DepthPercent() { Val = (ushort)depthPercent },
				HPercent = new CT_HPercent() { Val = (ushort)heightPercent },
				Perspective = new CT_Perspective() { Val = (byte)(perspective * 2) },
				RAngAx = rightAngleAxes,
				RotX = new CT_RotX() { Val = (sbyte)rotationX },
				RotY = new CT_RotY() { Val = (ushort)rotationY },
			};
			return v;
		}

		/// <summary>
		/// Fills the bar direction and grouping from the chart type, then adds one bar series per
		/// collection entry, using the collection index as idx. VaryColors is assigned twice and is
		/// false when the method returns.
		/// </summary>
		private static void InitializeGroup(EG_BarChartShared group, Sheet sheet, WorksheetChart igChart, bool is3D, WorkbookSaveManagerExcel2007 saveManager)
		{
			group.VaryColors = igChart.VaryColors;

			group.BarDir = new CT_BarDir() { Val = igChart.ChartType.To_ST_BarDir() };
			group.Grouping = new CT_BarGrouping() { Val = igChart.ChartType.To_ST_BarGrouping() };
			group.VaryColors = false;

			for (int i = 0; i < igChart.SeriesCollection.Count; i++)
			{
				Series igSeries = igChart.SeriesCollection[i];
				CT_BarSer ser = To_CT_BarSer(igChart, igSeries, (uint)i, is3D, saveManager);
				group.Ser.Add(ser);
			}
		}

		/// <summary>
		/// 3D line charts always use standard grouping; 2D line charts map their chart type through
		/// To_ST_Grouping. Series are added in collection order, and varyColors is false when the
		/// method returns.
		/// </summary>
		private static void InitializeGroup(EG_LineChartShared group, Sheet sheet, WorksheetChart igChart, bool is3D, WorkbookSaveManagerExcel2007 saveManager)
		{
			group.Grouping = new CT_Grouping() { Val = is3D ? ST_Grouping.standard : DMLChartUtils.To_ST_Grouping(igChart.ChartType) };
			group.VaryColors = igChart.VaryColors;

			for (int i = 0; i < igChart.SeriesCollection.Count; i++)
			{
				Series igSeries = igChart.SeriesCollection[i];
				CT_LineSer ser = To_CT_LineSer(igChart, igSeries, (uint)i, saveManager);
				group.Ser.Add(ser);
			}

			group.VaryColors = false;
		}

		/// <summary>
		/// Builds the volume column chart of a volume stock chart: fixed clustered columns, an id
		/// for every axis that is not secondary, and only the bar-typed series. Series keep their
		/// collection index as idx, so indexes stay consistent with the line series placed in the
		/// companion stock chart.
		/// </summary>
		private static CT_BarChart To_CT_BarChart_StockChart(WorksheetChart igChart, List<Axis> sortedAxes, WorkbookSaveManagerExcel2007 saveManager)
		{
			CT_BarChart ct = new CT_BarChart();
			ct.Group.BarDir = new CT_BarDir() { Val = ST_BarDir.col };
			ct.Group.Grouping = new CT_BarGrouping() { Val = ST_BarGrouping.clustered };

			ct.AxId = new List<CT_UnsignedInt>();
			for (int i = 0; i < sortedAxes.Count; i++)
			{
				Axis igAxis = sortedAxes[i];
				if (igAxis.AxisGroup == AxisGroup.Secondary)
					continue;
	
				ct.AxId.Add(new CT_UnsignedInt() { Val = (uint)igAxis.AxisID });
			}

			for (int i = 0; i < igChart.SeriesCollection.Count; i++)
			{
				Series igSeries = igChart.SeriesCollection[i];
				if (igSeries.Type != SeriesType.Bar)
				{
					// we only want to serialize 'bar' series
					continue;
				}

				// update our stock-specific elements 
				CT_BarSer ser = To_CT_BarSer(igChart, igSeries, (uint)i, false, saveManager);

				ct.Group.Ser.Add(ser);
			}
			return ct;
		}

		/// <summary>
		/// Shared by clustered, stacked and 100 % stacked column and bar types. Series lines are
		/// added only when the shared helper returns an element for them.
		/// </summary>
		private static CT_BarChart To_CT_BarChart(WorksheetChart igChart, List<Axis> sortedAxes, WorkbookSaveManagerExcel2007 saveManager)
		{
			Sheet sheet = igChart.Sheet;
			CT_BarChart ct = new CT_BarChart();
			EG_BarChartShared group = ct.Group;
			InitializeGroup(group, sheet, igChart, false, saveManager);

			ct.AxId = ToAxIdList(sortedAxes);

			if (igChart.SeriesLines != null)
			{
				CT_ChartLines lines = To_CT_ChartLines(sheet, igChart, igChart.SeriesLines);
				if (lines != null)
				{
					ct.SerLines = new List<CT_ChartLines>();
					ct.SerLines.Add(lines);
				}
			}

			// Overlap is omitted when zero and cast to sbyte, so -50 is stored as -50. Gap width
			// is written only when GapWidthResolved has a value.
			if (igChart.SeriesOverlap != 0)
				ct.Overlap = new CT_Overlap() { Val = (sbyte)igChart.SeriesOverlap };

			int? gapWidth = igChart.GapWidthResolved;
			if (gapWidth != null)
				ct.GapWidth = new CT_GapAmount() { Val = (ushort)gapWidth.Value };

			return ct;
		}

		/// <summary>
		/// Shared by the 3D column and bar types and the cylinder, cone and pyramid types. The
		/// chart-level shape comes from BarShapeResolved; gap width and gap depth are written only
		/// when resolved.
		/// </summary>
		private static CT_Bar3DChart To_CT_Bar3DChart(WorksheetChart igChart, List<Axis> sortedAxes, WorkbookSaveManagerExcel2007 saveManager)
		{
			Sheet sheet = igChart.Sheet;
			CT_Bar3DChart ct = new CT_Bar3DChart();

			EG_BarChartShared group = ct.Group;
			InitializeGroup(group, sheet, igChart, true, saveManager);

			ct.AxId = ToAxIdList(sortedAxes);

			ct.Shape = new CT_Shape_Chart() { Val = igChart.BarShapeResolved.To_ST_Shape() };

			int? gapWidth = igChart.GapWidthResolved;
			if (gapWidth != null)
				ct.GapWidth = new CT_GapAmount() { Val = (ushort)gapWidth.Value };

			int? gapDepth = igChart.GapDepthResolved;
			if (gapDepth != null)
				ct.GapDepth = new CT_GapAmount() { Val = (ushort)gapDepth.Value };

			return ct;
		}

		private static CT_Line3DChart To_CT_Line3DChart(WorksheetChart igChart, List<Axis> sortedAxes, WorkbookSaveManagerExcel2007 saveManager)
		{
			Sheet sheet = igChart.Sheet;
			CT_Line3DChart ct = new CT_Line3DChart();

			EG_LineChartShared group = ct.Group;
			InitializeGroup(group, sheet, igChart, true, saveManager);

			ct.AxId = ToAxIdList(sortedAxes);

			// A gap depth equal to 150 writes no element; any other value is cast to ushort and
			// written.
			if (igChart.GapDepth != 150) //150 is the automatic value if not set by the user, so don't serialize it
				ct.GapDepth = new CT_GapAmount() { Val = (ushort)igChart.GapDepth };

			return ct;
		}

		/// <summary>
		/// The sortedAxes list is not used. Series are added through the pie InitializeGroup, so
		/// idx equals the collection index.
		/// </summary>
		private static CT_Pie3DChart To_CT_Pie3DChart(WorksheetChart igChart, List<Axis> sortedAxes, WorkbookSaveManagerExcel2007 saveManager)
		{
			Sheet sheet = igChart.Sheet;
			CT_Pie3DChart ct = new CT_Pie3DChart();
			EG_PieChartShared group = ct.Group;
			InitializeGroup(group, igChart, sheet, saveManager);

			// pie charts don't have axes
			return ct;
		}

		/// <summary>
		/// Line, stacked and marker line types share this builder; the series builder decides each
		/// series' own marker.
		/// </summary>
		private static CT_LineChart To_CT_LineChart(WorksheetChart igChart, List<Axis> sortedAxes, WorkbookSaveManagerExcel2007 saveManager)
		{
			Sheet sheet = igChart.Sheet;
			CT_LineChart ct = new CT_LineChart();
			EG_LineChartShared group = ct.Group;
			InitializeGroup(group, sheet, igChart, false, saveManager);

			ct.AxId = ToAxIdList(sortedAxes);

			// The chart-level marker flag is written only for line types that HasMarkers accepts;
			// other line types omit the element.
			if (WorksheetChart.HasMarkers(igChart.ChartType))
				ct.Marker = new CT_Marker_Chart() { Val = true };

			return ct;
		}

		/// <summary>
		/// Area and 3D area build the same series list from the chart type's grouping. Only the 3D
		/// variant adds a gap depth.
		/// </summary>
		private static CT_AreaChart To_CT_AreaChart(WorksheetChart igChart, List<Axis> sortedAxes, WorkbookSaveManagerExcel2007 saveManager)
		{
			Sheet sheet = igChart.Sheet;
			CT_AreaChart ct = new CT_AreaChart();

			EG_AreaChartShared group = ct.Group;
			ST_Grouping grouping = DMLChartUtils.To_ST_Grouping(igChart.ChartType);
			group.Grouping = new CT_Grouping() { Val = grouping };
			group.VaryColors = igChart.VaryColors;
			for (int i = 0; i < igChart.SeriesCollection.Count; i++)
			{
				Series igSeries = igChart.SeriesCollection[i];
				CT_AreaSer ser = To_CT_AreaSer(igChart, igSeries, (uint)i, saveManager);
				group.Ser.Add(ser);
			}
			ct.AxId = ToAxIdList(sortedAxes);
			return ct;
		}

		private static CT_Area3DChart To_CT_Area3DChart(WorksheetChart igChart, List<Axis> sortedAxes, WorkbookSaveManagerExcel2007 saveManager)
		{
			Sheet sheet = igChart.Sheet;
			CT_Area3DChart ct = new CT_Area3DChart();

			EG_AreaChartShared group = ct.Group;
			ST_Grouping grouping = DMLChartUtils.To_ST_Grouping(igChart.ChartType);
			group.Grouping = new CT_Grouping() { Val = grouping };
			group.VaryColors = igChart.VaryColors;
			for (int i = 0; i < igChart.SeriesCollection.Count; i++)
			{
				Series igSeries = igChart.SeriesCollection[i];
				CT_AreaSer ser = To_CT_AreaSer(igChart, igSeries, (uint)i, saveManager);
				group.Ser.Add(ser);
			}
			ct.AxId = ToAxIdList(sortedAxes);
			// The 3D area gap depth is always written, cast to ushort, with no default value
			// skipped.
			ct.GapDepth = new CT_GapAmount() { Val = (ushort)igChart.GapDepth };
			return ct;
		}

		/// <summary>
		/// Scatter style comes from the chart type. The first series is passed to every
		/// To_CT_ScatterSer call, so series without their own x values reuse its x data. Null
		/// results from the series builder are skipped. An empty collection yields an empty series
		/// list.
		/// </summary>
		private static CT_ScatterChart To_CT_ScatterChart(WorksheetChart igChart, List<Axis> sortedAxes, WorkbookSaveManagerExcel2007 saveManager)
		{
			Sheet sheet = igChart.Sheet;
			CT_ScatterChart ct = new CT_ScatterChart();
			ct.ScatterStyle = DMLChartUtils.To_CT_ScatterStyle(igChart.ChartType);
			ct.VaryColors = igChart.VaryColors;

			ct.Ser = new List<CT_ScatterSer>();
			for (int i = 0; i < igChart.SeriesCollection.Count; i++)
			{
				// The collection is indexed at 0 only inside the loop body, so the first series is
				// read only when at least one series exists.
				Series firstSeries = igChart.SeriesCollection[0];
				Series igSeries = igChart.SeriesCollection[i];

				CT_ScatterSer ser = To_CT_ScatterSer(igChart, igSeries, firstSeries, (uint)i, saveManager);
				if (ser != null)
					ct.Ser.Add(ser);
			}

			ct.AxId = ToAxIdList(sortedAxes);

			return ct;
		}

		/// <summary>
		/// The sortedAxes list is not used. FirstSliceAng is written only for a positive angle, so
		/// 0 keeps the default and 90 is stored as 90.
		/// </summary>
		private static CT_PieChart To_CT_PieChart(WorksheetChart igChart, List<Axis> sortedAxes, WorkbookSaveManagerExcel2007 saveManager)
		{
			Sheet sheet = igChart.Sheet;
			CT_PieChart ct = new CT_PieChart();
			EG_PieChartShared group = ct.Group;
			InitializeGroup(group, igChart, sheet, saveManager);
			if (igChart.FirstSliceAngle > 0)
				ct.FirstSliceAng = new CT_FirstSliceAng() { Val = (ushort)igChart.FirstSliceAngle };

			// pie charts don't have axes
			return ct;
		}

		/// <summary>
		/// Pie-of-pie and bar-of-pie charts share the pie series group. The gap width is written
		/// only when resolved, and the second plot size is always written, cast to ushort.
		/// </summary>
		private static CT_OfPieChart To_CT_OfPieChart(WorksheetChart igChart, List<Axis> sortedAxes, WorkbookSaveManagerExcel2007 saveManager)
		{
			Sheet sheet = igChart.Sheet;
			CT_OfPieChart ct = new CT_OfPieChart();
			EG_PieChartShared group = ct.Group;
			InitializeGroup(group, igChart, sheet, saveManager);

			// PieOfPie maps to the pie second plot and every other type reaching here, BarOfPie,
			// maps to bar.
			ST_OfPieType ofPieShape = igChart.ChartType == ChartType.PieOfPie ? ST_OfPieType.pie : ST_OfPieType.bar;

			// of pie type - pie or bar
			ct.OfPieType = new CT_OfPieType() { Val = ofPieShape };
			// gap width
			int? gapWidth = igChart.GapWidthResolved;
			if (gapWidth != null)
				ct.GapWidth = new CT_GapAmount() { Val = (ushort)gapWidth.Value };

			// ser lines
			if (igChart.SeriesLines != null)
			{
				ct.SerLines = new List<CT_ChartLines>();
				// These series lines do not go through To_CT_ChartLines. The series line object
				// becomes the line of a shape properties element directly, so a 0.75 pt line with
				// no fill is still written.
				CT_ChartLines serLines = new CT_ChartLines() { SpPr = To_CT_ShapeProperties_DML(sheet, null, igChart.SeriesLines, null) };
				ct.SerLines.Add(serLines);
			}

			// second pie size
			ct.SecondPieSize = new CT_SecondPieSize() { Val = (ushort)igChart.SecondPlotSize };

			return ct;
		}

		/// <summary>
		/// Series are built directly with To_CT_PieSer, idx equal to the collection index, and
		/// varyColors is always true. The sortedAxes list is not used.
		/// </summary>
		private static CT_DoughnutChart To_CT_DoughnutChart(WorksheetChart igChart, List<Axis> sortedAxes, WorkbookSaveManagerExcel2007 saveManager)
		{
			Sheet sheet = igChart.Sheet;
			CT_DoughnutChart ct = new CT_DoughnutChart();
			EG_PieChartShared group = ct.Group;

			// vary colors is technically per-series, but we actually serialze it for all
			group.VaryColors = true;

			#region   Serialize per-data point elements
			for (int i = 0; i < igChart.SeriesCollection.Count; i++)
			{
				Series igSeries = igChart.SeriesCollection[i];

				CT_PieSer ser = To_CT_PieSer(igChart, igSeries, (uint)i, saveManager);

				group.Ser.Add(ser);
			}

			#endregion //Serialize per-series elements 

			#region   Serialize per-chart elements

			if (igChart.FirstSliceAngle > 0)
				ct.FirstSliceAng = new CT_FirstSliceAng() { Val = (ushort)igChart.FirstSliceAngle };

			// The hole size is always written, cast to byte, so a hole size of 50 is stored as 50.
			ct.HoleSize = new CT_HoleSize() { Val = (byte)igChart.DoughnutHoleSize };
			#endregion //Serialize per-chart elements
			// pie charts don't have axes
			return ct;
		}

		/// <summary>
		/// Radar style comes from the chart type, and each series is added in collection order with
		/// its index as idx.
		/// </summary>
		private static CT_RadarChart To_CT_RadarChart(WorksheetChart igChart, List<Axis> sortedAxes, WorkbookSaveManagerExcel2007 saveManager)
		{
			Sheet sheet = igChart.Sheet;
			CT_RadarChart ct = new CT_RadarChart();
			ct.VaryColors = igChart.VaryColors;
			ct.RadarStyle = DMLChartUtils.To_CT_RadarStyle(igChart.ChartType);
			ct.Ser = new List<CT_RadarSer>();

			for (int i = 0; i < igChart.SeriesCollection.Count; i++)
			{
				Series igSeries = igChart.SeriesCollection[i];
				CT_RadarSer ser = To_CT_RadarSer(igChart, igSeries, (uint)i, saveManager);
				ct.Ser.Add(ser);
			}

			ct.AxId = ToAxIdList(sortedAxes);

			return ct;
		}

		/// <summary>
		/// The empty ExtLst assigned in the initializer is kept, since nothing else in this builder
		/// assigns it. The series list is created again before the loop, so only the series added
		/// there end up in the element.
		/// </summary>
		private static CT_BubbleChart To_CT_BubbleChart(WorksheetChart igChart, List<Axis> sortedAxes, WorkbookSaveManagerExcel2007 saveManager)
		{
			Sheet sheet = igChart.Sheet;

			// True only for the Bubble3DEffect chart type; it is passed to every bubble series and
			// sets its bubble3D flag.
			bool is3D = igChart.ChartType == ChartType.Bubble3DEffect;
			CT_BubbleChart ct = new CT_BubbleChart
			{
				AxId = new List<CT_UnsignedInt>(),
				Ser = new List<CT_BubbleSer>(),
				ExtLst = new List<CT_Extension>()
			};

			ct.VaryColors = igChart.VaryColors;

			ct.Ser = new List<CT_BubbleSer>();
			for (int i = 0; i < igChart.SeriesCollection.Count; i++)
			{
				Series igSeries = igChart.SeriesCollection[i];

				CT_BubbleSer ser = To_CT_BubbleSer(igChart, igSeries, (uint)i, is3D, saveManager);

				ct.Ser.Add(ser);
			}

			ct.AxId = ToAxIdList(sortedAxes);

			return ct;
		}

		/// <summary>
		/// Both surface builders share the surface InitializeGroup and differ only in element type
		/// and in the is3D flag passed to the series.
		/// </summary>
		private static CT_SurfaceChart To_CT_SurfaceChart(WorksheetChart igChart, List<Axis> sortedAxes, WorkbookSaveManagerExcel2007 saveManager)
		{
			Sheet sheet = igChart.Sheet;
			CT_SurfaceChart ct = new CT_SurfaceChart();

			EG_SurfaceChartShared group = ct.Group;
			InitializeGroup(group, sheet, igChart, false, saveManager);

			// Surface charts keep the series axis in their axis id list, so a chart with category,
			// value and series axes lists three ids where other builders would list two.
			ct.AxId = ToAxIdList(sortedAxes, axisGroup: null, excludeSeriesAxis: false);

			return ct;
		}

		private static CT_Surface3DChart To_CT_Surface3DChart(WorksheetChart igChart, List<Axis> sortedAxes, WorkbookSaveManagerExcel2007 saveManager)
		{
			Sheet sheet = igChart.Sheet;
			CT_Surface3DChart ct = new CT_Surface3DChart();
			// group
			EG_SurfaceChartShared group = ct.Group;
			InitializeGroup(group, sheet, igChart, true, saveManager);

			ct.AxId = ToAxIdList(sortedAxes, axisGroup: null, excludeSeriesAxis: false);

			return ct;
		}

		/// <summary>
		/// The stock chart's series list either covers a fixed count from GetMinRequiredSeriesCount
		/// or the whole collection. Up-down bars, high-low lines and drop lines are added after the
		/// series.
		/// </summary>
		private static CT_StockChart To_CT_StockChart(WorksheetChart igChart, List<Axis> sortedAxes, WorkbookSaveManagerExcel2007 saveManager, bool isVolumeChart = false)
		{
			Sheet sheet = igChart.Sheet;

			int? minRequiredSeries = WorksheetChart.GetMinRequiredSeriesCount(igChart.ChartType);

			CT_StockChart ct = new CT_StockChart();

			// axes, dropLines hiLowLines, upDownBar
			#region Axes
			ct.AxId = new List<CT_UnsignedInt>();
			// A plain stock chart lists every axis id. The volume variant skips primary axes,
			// which the companion bar chart uses instead.
			for (int i = 0; i < sortedAxes.Count; i++)
			{
				Axis igAxis = sortedAxes[i];
				if (isVolumeChart && igAxis.AxisGroup == AxisGroup.Primary)
				{
					// skip the primary axis for volume charts as we're going to serialize
					// a stock chart without it followed by a bar chart
					continue;
				}

				ct.AxId.Add(new CT_UnsignedInt() { Val = (uint)igAxis.AxisID });
			}
			#endregion //Axes

			#region Ser

			//NOTE: You have to have a minimum number of series based on the chart type, 
			// so for the extra series that we don't serialize we use an empty linefill.
			int count = minRequiredSeries != null 
				? 
				minRequiredSeries.Value - 1 : igChart.SeriesCollection.Count - 1;

			ct.Ser = new List<CT_LineSer>();
			// The loop runs to count inclusive. When GetMinRequiredSeriesCount returns 3, count is
			// 2 and indexes 0, 1 and 2 are read straight from the collection. Otherwise it runs
			// over every series.
			for (int i = 0; i <= count; i++)
			{
				Series igSeries = igChart.SeriesCollection[i];
				// In the volume variant, non-line series are skipped here and written by
				// To_CT_BarChart_StockChart instead, keeping their original index as idx.
				if (isVolumeChart)
				{
					if (igSeries.Type != SeriesType.Line)
						continue; // only the line series go into the stock chart
				}

				CT_LineSer ser = To_CT_LineSer(igChart, igSeries, (uint)i, saveManager);

				ct.Ser.Add(ser);
			}



			#endregion //Ser

			#region UpDown HiLoLines DropLines

			// Each of the three parts is written only when the chart has it. The two line kinds
			// can still come back null from the shared helper when they hold a 0.75 pt line with
			// no fill.
			var igUpDownBars = igChart.UpDownBars;
			var igHighLowLines = igChart.HighLowLines;
			var igDropLines = igChart.DropLines;

			if (igUpDownBars != null)
				ct.UpDownBars = To_CT_UpDownBars(igUpDownBars, sheet);

			if (igHighLowLines != null)
				ct.HiLowLines = To_CT_ChartLines(sheet, igChart, igHighLowLines);

			if (igDropLines != null)
				ct.DropLines = To_CT_ChartLines(sheet, igChart, igDropLines);
			#endregion //UpDown HiLoLines DropLines

			return ct;
		}

		/// <summary>
		/// Sets wireframe for the two wireframe types and adds one surface series per collection
		/// entry, each using its collection index as idx.
		/// </summary>
		private static void InitializeGroup(EG_SurfaceChartShared group, Sheet sheet, WorksheetChart igChart, bool is3D, WorkbookSaveManagerExcel2007 saveManager)
		{
			#region   Series and Wireframe

			bool isWireframe =
				igChart.ChartType == ChartType.SurfaceWireframe ||
				igChart.ChartType == ChartType.SurfaceTopViewWireframe;

			group.Wireframe = isWireframe;

			Series firstSeries = null;
			for (int i = 0; i < igChart.SeriesCollection.Count; i++)
			{
				Series igSeries = igChart.SeriesCollection[i];
				if (firstSeries == null)
					firstSeries = igSeries;
				
				CT_SurfaceSer ser = To_CT_SurfaceSer(igChart, igSeries, (uint)i, is3D, saveManager);
				group.Ser.Add(ser);
			}
			// Band formats are written only when at least one series exists. firstSeries serves
			// here only as a non-empty check.
			if (firstSeries != null)
				group.BandFmts = To_CT_BandFmts(sheet, igChart);
			#endregion //Series and Wireframe

		}

		/// <summary>
		/// Throws when a required primary category axis or primary value axis is missing, with the
		/// chart type in the message. When checkHasAxes is set, chart types that have no axes
		/// return before any check.
		/// </summary>
		private static void VerifyAxes(AxisCollection axes, ChartType chartType,
			bool requiresCatAx, bool requiresValAx, bool checkHasAxes = true)
		{
			// some chart types don't have c:axId elements, in which case we aren't
			// guaranteed to have axes of the type specified in our arguments so simply
			// return in this case
			if (checkHasAxes && !WorksheetChart.HasAxes(chartType))
				return;

			Axis catAxis = axes[AxisType.Category, AxisGroup.Primary];
			Axis valueAxis = axes[AxisType.Value, AxisGroup.Primary];

			#region Verify Category Axis
			if (requiresCatAx && catAxis == null)
				throw new Exception(Utilities.GetString("LE_Serialization_NoPrimaryCategoryAxis", chartType)); // Save Excel: Cannot serialize chart of type {0} because the chart does not have a primary category axis.
			#endregion

			#region Verify Value Axis
			if(requiresValAx && valueAxis == null)
				throw new Exception(Utilities.GetString("LE_Serialization_NoPrimaryValueAxis", chartType)); // Save Excel: Cannot serialize chart of type {0} because the chart does not have a primary value axis.
			#endregion 
		}

		/// <summary>
		/// Only the four surface types need a series axis; AddAxisElements uses this to append one.
		/// </summary>
		private static bool RequiresSeriesAxis(ChartType chartType)
		{
			switch (chartType)
			{
				case ChartType.Surface:
				case ChartType.SurfaceWireframe:
				case ChartType.SurfaceTopView:
				case ChartType.SurfaceTopViewWireframe:
					return true;
				default:
					return false;
			}
		}


		/// <summary>
		/// Adds the data-labels-range extension when the series' data labels have a range string,
		/// storing the formula without its leading equals sign. The extension is appended to the
		/// list passed in, or to a new list when that is null. With no range, the incoming list,
		/// possibly null, is returned unchanged.
		/// </summary>
		private static List<CT_Extension> To_CT_Extension_List(Sheet sheet, Series igSeries,
			List<CT_Extension> existing)
		{


			var seriesDataLabelsRange = igSeries.DataLabels.DataLabelsRangeString;
			if (igSeries == null || string.IsNullOrEmpty(seriesDataLabelsRange))
				return existing;

			// remove the equals sign if present because they won't recognize it
			seriesDataLabelsRange = SerializationUtils.RemoveEqualsSign(seriesDataLabelsRange);

			// Appending to the existing list keeps any extensions already attached to the series
			// element.
			List<CT_Extension> list = existing != null ? existing : new List<CT_Extension>();

			CT_Extension_DataLabelsRange ext = new CT_Extension_DataLabelsRange()
			{
				Uri = "{02D57815-91ED-43cb-92C2-25804820EDAC}",
				DataLabelsRange = new CT_SeriesDataLabelsRange()
				{
					F = seriesDataLabelsRange
				}
			};

			list.Add(ext);

			return list;
		}

		/// <summary>
		/// Bars take the series fill and border directly. Categories, values and error bars follow,
		/// then picture options, trendlines (null on 3D charts), data labels, data points and the
		/// extension list.
		/// </summary>
		public static CT_BarSer To_CT_BarSer(WorksheetChart igChart, Series igSeries, uint index, bool is3D, WorkbookSaveManagerExcel2007 saveManager)
		{
			Sheet sheet = igChart.Sheet;
			CT_BarSer ser = new CT_BarSer();
			EG_SerShared group = ser.Group;
			InitializeGroup(group, sheet, igSeries, saveManager, index, true);

			ser.InvertIfNegative = igSeries.InvertIfNegative;


			CT_AxDataSource catAxDataSource = To_CT_AxDataSource(igChart, igSeries);
			ser.Cat = catAxDataSource;

			CT_NumDataSource valDataSource = To_CT_NumDataSource(igChart, igSeries);
			ser.Val = valDataSource;

			ser.ErrBars = To_CT_ErrorBars(igChart, igSeries);

            ser.PictureOptions = new CT_PictureOptions();
            ser.PictureOptions.SetPicOptions(igSeries);

			// A per-series shape is written only for 3D bar types. It comes from the series'
			// BarShapeResolved, so one series can differ from the chart-level shape.
			if (is3D)
			{
				ST_Shape shape = igSeries.BarShapeResolved.To_ST_Shape();
				ser.Shape = new CT_Shape_Chart() { Val = shape };
			}

			ser.Trendline = To_CT_Trendline_List(sheet, igSeries);

			ser.DLbls = To_CT_DLbls(sheet, igSeries);

			ser.DPt = To_CT_DPt_List(sheet, igSeries);

			ser.ExtLst = To_CT_Extension_List(sheet, igSeries, ser.ExtLst);

			return ser;
		}

		/// <summary>
		/// Stock charts also use this builder, so stock series are written as line series.
		/// </summary>
		public static CT_LineSer To_CT_LineSer(WorksheetChart igChart, Series igSeries, uint index, WorkbookSaveManagerExcel2007 saveManager)
		{
			Sheet sheet = igChart.Sheet;
			CT_LineSer ser = new CT_LineSer();
			EG_SerShared group = ser.Group;
			// useFillAndBorder follows Is3D. 3D line series use the series fill and border, while
			// 2D line series take their outline from the series line and write no fill.
			InitializeGroup(group, sheet, igSeries, saveManager, index, WorksheetChart.Is3D(igChart.ChartType));

			CT_AxDataSource catAxDataSource = To_CT_AxDataSource(igChart, igSeries);
			ser.Cat = catAxDataSource;

			CT_NumDataSource valDataSource = To_CT_NumDataSource(igChart, igSeries);
			ser.Val = valDataSource;

			ser.ErrBars = To_CT_ErrorBars(igChart, igSeries);

			ser.Smooth =  igSeries.Smooth;

			// The marker is resolved against the series' own chart type, so within a combo chart
			// each series can imply its own default marker style.
			ser.Marker = To_CT_Marker_Chart(sheet, igSeries.MarkerStyle,
			                                igSeries.MarkerSizeResolved,
			                                igSeries.MarkerFill,
			                                igSeries.MarkerBorder,
			                                igSeries.ChartType);

			ser.Trendline = To_CT_Trendline_List(sheet, igSeries);

			ser.DLbls = To_CT_DLbls(sheet, igSeries);

			ser.DPt = To_CT_DPt_List(sheet, igSeries);

			ser.ExtLst = To_CT_Extension_List(sheet, igSeries, ser.ExtLst);

			return ser;
		}


		/// <summary>
		/// Serializes a <see cref="Series"/> to a <see cref="CT_AreaSer"/> element.
		/// </summary>
		/// <param name="igChart">Serialized for serializing relative urls to cells.</param>
		/// <param name="igSeries">Serialized <see cref="Series"/> to convert.</param>
		/// <param name="index">Index of the series.</param>
		/// <returns>a new <see cref="CT_AreaSer"/> node to describe the specified <see cref="Series"/>.</returns>
		public static CT_AreaSer To_CT_AreaSer(WorksheetChart igChart, Series igSeries, uint index, WorkbookSaveManagerExcel2007 saveManager)
		{
			Sheet sheet = igChart.Sheet;
			CT_AreaSer ser = new CT_AreaSer();
			EG_SerShared group = ser.Group;
			InitializeGroup(group, sheet, igSeries, saveManager, index, true);

			CT_AxDataSource catAxDataSource = To_CT_AxDataSource(igChart, igSeries);
			ser.Cat = catAxDataSource;

			CT_NumDataSource valDataSource = To_CT_NumDataSource(igChart, igSeries);
			ser.Val = valDataSource;
			// Error bars are wrapped in a list only when the series has them, so series without
			// error bars write no error bar element.
			CT_ErrBars errBars = To_CT_ErrorBars(igChart, igSeries);
			if (errBars != null)
			{
				ser.ErrBars = new List<CT_ErrBars>();
				ser.ErrBars.Add(errBars);
			}

            ser.PictureOptions = new CT_PictureOptions();
            ser.PictureOptions.SetPicOptions(igSeries);

			ser.Trendline = To_CT_Trendline_List(sheet, igSeries);

			ser.DLbls = To_CT_DLbls(sheet, igSeries);

			ser.DPt = To_CT_DPt_List(sheet, igSeries);

			ser.ExtLst = To_CT_Extension_List(sheet, igSeries, ser.ExtLst);

			return ser;
		}

		/// <summary>
		/// Pie series take the series fill and border. Explosion is written only when
		/// ExplosionResolved has a value, cast to uint.
		/// </summary>
		public static CT_PieSer To_CT_PieSer(WorksheetChart igChart, Series igSeries, uint index, WorkbookSaveManagerExcel2007 saveManager)
		{
			Sheet sheet = igChart.Sheet;

			CT_PieSer ser = new CT_PieSer();
			EG_SerShared group = ser.Group;
			InitializeGroup(group, sheet, igSeries, saveManager, index, true);
			ser.DPt = To_CT_DPt_List(sheet, igSeries);

			CT_AxDataSource catAxDataSource = To_CT_AxDataSource(igChart, igSeries);
			ser.Cat = catAxDataSource;

			CT_NumDataSource valDataSource = To_CT_NumDataSource(igChart, igSeries);
			ser.Val = valDataSource;

			int? explostion = igSeries.ExplosionResolved;
			if (explostion != null)
				ser.Explosion = new CT_UnsignedInt() { Val = (uint)explostion.Value };

			ser.DLbls = To_CT_DLbls(sheet, igSeries);

			ser.DPt = To_CT_DPt_List(sheet, igSeries);

			ser.ExtLst = To_CT_Extension_List(sheet, igSeries, ser.ExtLst);

			return ser;
		}
		/// <summary>
		/// When isCombo is true, no x values are written here. Otherwise x values come from the
		/// first series, falling back to its y values when it has none. A later series uses its own
		/// x values only when they were not created internally. With series 0 lacking x values and
		/// series 1 having user-set ones, series 0 plots against its own values and series 1
		/// against its own x values.
		/// </summary>
		public static CT_ScatterSer To_CT_ScatterSer(WorksheetChart igChart, Series igSeries, Series firstSeries, uint index, WorkbookSaveManagerExcel2007 saveManager, bool isCombo = false)
		{
			Sheet sheet = igChart.Sheet;

			CT_ScatterSer ser = new CT_ScatterSer();
			EG_SerShared group = ser.Group;
			// Scatter series draw from the series line, never from a fill. The no-fill fallback
			// for a missing line applies only to the plain XYScatter type.
			InitializeGroup(group, sheet, igSeries, saveManager, index, false, igChart.ChartType == ChartType.XYScatter);

			if (isCombo == false)
			{
				// xVal
				SeriesValuesBase xValues = firstSeries.XValues == null ? firstSeries.Values : (SeriesValuesBase)firstSeries.XValues;

				// if you pass in xvalues as created internally, doesn't write them...very confusing.
				if (index > 0 && igSeries.XValues != null && igSeries.XValues.CreatedInternally == false)
					xValues = igSeries.XValues;

				// Numeric x values become a number reference and anything else becomes a string
				// reference; see the SeriesValuesBase overload.
				CT_AxDataSource catAxDataSource = To_CT_AxDataSource(igChart, xValues);
				ser.XVal = catAxDataSource;

			}
			// yVal
			CT_NumDataSource valDataSource = To_CT_NumDataSource(igChart, igSeries);
			ser.YVal = valDataSource;

			// err bars
			ser.ErrBars = new List<CT_ErrBars>();
			ser.ErrBars.Add(To_CT_ErrorBars(igChart, igSeries));

			// smooth
			ser.Smooth = igSeries.SmoothResolved;

			// marker
			CT_Marker_Chart marker = null;

			// if its a line that undoesn't have markers, don't serialize a default white circle marker., 
			// otherwise we'll get weird results when we serialize and load in excel
			bool VectorStockChart = igSeries.ChartType != ChartType.XYScatterLinesNoMarkers && !(igSeries.ChartType == ChartType.XYScatterSmoothNoMarkers);

			// True for every scatter subtype except the two no-marker ones. The marker fill falls
			// back from the marker fill to the series line's fill, then to a contrasting fill
			// chosen by series index. A None style becomes Automatic, so To_CT_Marker_Chart can
			// substitute the chart type's explicit style.
			if (VectorStockChart)
			{
				// if theres no marker fill, we branch the color
				ChartFillBase fillColor = igSeries.MarkerFill != null ? igSeries.MarkerFill : igSeries.Line != null ? igSeries.Line.Fill : GetContrastingFill(igSeries, (int)index);
				MarkerStyle style = igSeries.MarkerStyle;
				if (style == MarkerStyle.None)
					style = MarkerStyle.Automatic;

				marker = To_CT_Marker_Chart(sheet, style,
															igSeries.MarkerSizeResolved,
															fillColor,
															igSeries.MarkerBorder, igSeries.ChartType);
			}
			else
			{
				// if we don't serialize our marker be specific about no marker
				marker = new CT_Marker_Chart() { Symbol = new CT_MarkerStyle() { Val = ST_MarkerStyle.none } };
			}

			// For plain XYScatter series with no marker style, the shape properties from
			// InitializeGroup are replaced. Fills are cleared, and the line gets a round cap, the
			// series line width, and no fill.
			if (igChart.ChartType == ChartType.XYScatter && // this is only supported on XYScatter
				igSeries.MarkerStyle == MarkerStyle.None)
			{
				// Without a series line the width defaults to 2.25 pt, which is 28575 EMU at 12700
				// EMU per point.
				int lineWidth = igSeries.Line != null 
					? Utilities.PointsToEMU(igSeries.Line.WidthInPoints) 
					: Utilities.PointsToEMU(2.25);

				group.SpPr = new CT_ShapeProperties_DML();
				group.SpPr.Group2.ClearAllFills();
				group.SpPr.Ln = new CT_LineProperties_DML() { Cap = ST_LineCap.rnd, WidthInEMUs = lineWidth };
				group.SpPr.Ln.Group_Fill.NoFill = new CT_NoFillProperties();
			}

			ser.Marker = marker;


			ser.Trendline = To_CT_Trendline_List(sheet, igSeries);

			ser.DLbls = To_CT_DLbls(sheet, igSeries);

			ser.DPt = To_CT_DPt_List(sheet, igSeries);

			ser.ExtLst = To_CT_Extension_List(sheet, igSeries, ser.ExtLst);

			return ser;
		}

		/// <summary>
		/// Radar series get markers, categories, values, data labels, data points and the extension
		/// list. Trendlines and error bars are not written.
		/// </summary>
		public static CT_RadarSer To_CT_RadarSer(WorksheetChart igChart, Series igSeries, uint index, WorkbookSaveManagerExcel2007 saveManager)
		{
			Sheet sheet = igChart.Sheet;

			CT_RadarSer ser = new CT_RadarSer();
			EG_SerShared group = ser.Group;
			// Only filled radar series use the series fill and border. The other radar styles draw
			// from the series line, and markers are resolved against the chart's type, not the
			// series' type.
			InitializeGroup(group, sheet, igSeries, saveManager, index, igChart.ChartType == ChartType.RadarFilled);

			ser.Marker = To_CT_Marker_Chart(sheet, igSeries.MarkerStyle,
															igSeries.MarkerSizeResolved,
															igSeries.MarkerFill,
															igSeries.MarkerBorder, igChart.ChartType); 
			
			CT_AxDataSource catAxDataSource = To_CT_AxDataSource(igChart, igSeries);
			ser.Cat = catAxDataSource;

			CT_NumDataSource valDataSource = To_CT_NumDataSource(igChart, igSeries);
			ser.Val = valDataSource;

			ser.DLbls = To_CT_DLbls(sheet, igSeries);

			ser.DPt = To_CT_DPt_List(sheet, igSeries);

			ser.ExtLst = To_CT_Extension_List(sheet, igSeries, ser.ExtLst);
			return ser;
		}

		/// <summary>
		/// X values are written through the category data source and y values through the numeric
		/// one. Bubble3D is set both from the chart-level flag and from the series' own chart type.
		/// </summary>
		private static CT_BubbleSer To_CT_BubbleSer(WorksheetChart igChart, Series igSeries, uint index, bool is3D, WorkbookSaveManagerExcel2007 saveManager)
		{
			Sheet sheet = igChart.Sheet;
			CT_BubbleSer ser = new CT_BubbleSer();
			EG_SerShared group = ser.Group;
			InitializeGroup(group, sheet, igSeries, saveManager, index, true);
			// Explicit bubble-size values are used when set. Otherwise
			// To_CT_NumDataSource_BubbleSizes writes a literal size of 1 for each y value.
			ser.BubbleSize = igSeries.BubbleSizes != null
				? To_CT_NumDataSource(igChart, igSeries.BubbleSizes, igSeries) : To_CT_NumDataSource_BubbleSizes(igChart, igSeries);
			ser.XVal = To_CT_AxDataSource(igChart, igSeries);
			ser.YVal = To_CT_NumDataSource(igChart, igSeries);

			if (igSeries.ErrorBars != null)
			{
				ser.ErrBars = new List<CT_ErrBars>();
				CT_ErrBars errBars = To_CT_ErrorBars(igChart, igSeries);
				if (errBars != null)
				{
					ser.ErrBars = new List<CT_ErrBars>();
					ser.ErrBars.Add(errBars);
				}
			}
			// Either the chart-level flag or the series' own Bubble3DEffect type makes the series
			// 3D; the later check can only set it, never clear it.
			if (is3D)
				ser.Bubble3D = true;
			ser.Trendline = To_CT_Trendline_List(sheet, igSeries);

			ser.DLbls = To_CT_DLbls(sheet, igSeries);

			ser.DPt = To_CT_DPt_List(sheet, igSeries);

			ser.ExtLst = To_CT_Extension_List(sheet, igSeries, ser.ExtLst);

			if (igSeries.ChartType == ChartType.Bubble3DEffect)
				ser.Bubble3D = true;

			return ser;
		}

		/// <summary>
		/// Surface series carry only the shared fields, categories and values. Fill and border come
		/// from the series, and color bands are written at chart level by To_CT_BandFmts.
		/// </summary>
		private static CT_SurfaceSer To_CT_SurfaceSer(WorksheetChart igChart, Series igSeries, uint index,
			bool is3D, WorkbookSaveManagerExcel2007 saveManager)
		{
			Sheet sheet = igChart.Sheet;

			CT_SurfaceSer ser = new CT_SurfaceSer();
			EG_SerShared group = ser.Group;
			InitializeGroup(group, sheet, igSeries, saveManager, index, true);

			CT_AxDataSource catAxDataSource = To_CT_AxDataSource(igChart, igSeries);
			ser.Cat = catAxDataSource;

			CT_NumDataSource valDataSource = To_CT_NumDataSource(igChart, igSeries);
			ser.Val = valDataSource;

			return ser;
		}

		/// <summary>
		/// Writes one element per data point that needs saving, indexed by its position in the
		/// collection, so skipped points leave gaps in idx. Explosion, bubble3D and
		/// invertIfNegative are always set, and a marker is added only for series types that
		/// support data-point markers.
		/// </summary>
		private static List<CT_DPt> To_CT_DPt_List(Sheet sheet, Series igSeries)
		{
			if (igSeries == null)
				return null;

			WorksheetChart igChart = igSeries.Chart;
			bool is3D = igSeries.ChartType == ChartType.Bubble3DEffect;
			bool varyColors = igChart != null ? igChart.VaryColors : true;

			DataPointCollection igDataPoints = igSeries.DataPointCollection;

			List<CT_DPt> dpts = new List<CT_DPt>(igDataPoints.Count);
			for (int i = 0; i < igDataPoints.Count; i++)
			{
				DataPoint igDataPoint = igDataPoints[i];
				if (igDataPoint.ShouldSerialize(false) == false)
					continue;

				ChartFillBase fillResolved = igDataPoint.FillResolved;

				// A point without a resolved fill gets a contrasting fill by point index when the
				// chart varies colors, or when the series has no chart. Otherwise no fill is
				// written and the series fill applies.
				if (fillResolved == null && varyColors)
					fillResolved = GetContrastingFill(igSeries, i);

				ChartBorder borderResolved = igDataPoint.BorderResolved;
				CT_DPt dpoint = new CT_DPt()
				{
					Idx = new CT_UnsignedInt() { Val = (uint)i },
					SpPr = To_CT_ShapeProperties_DML(sheet, fillResolved, borderResolved, null),
				};
				// ExplosionResolved is written even when zero, because this element is always
				// created rather than checked first.
				dpoint.Explosion = new CT_UnsignedInt() { Val = (uint)igDataPoint.ExplosionResolved };
				dpoint.Bubble3D = is3D;
				dpoint.InvertIfNegative = igDataPoint.InvertIfNegativeResolved;

				// marker
				bool supportsMarkers = WorksheetChart.SupportsDataPointMarkers(igSeries.ChartType);

				dpoint.Marker = supportsMarkers ? To_CT_Marker_Chart(sheet, igDataPoint.MarkerStyleResolved,
				                             igDataPoint.MarkerSizeResolved,
				                             igDataPoint.MarkerFillResolved,
				                             igDataPoint.MarkerBorderResolved, null) : null;	

				dpoint.PictureOptions.SetPicOptions(igDataPoint);

				dpts.Add(dpoint);
			}
			return dpts;
		}

		/// <summary>
		/// The band count is the largest value count across all series, so series with 3 and 5
		/// values give 5 bands with idx 0 to 4. Each band gets a contrasting solid fill taken from
		/// the chart and no border.
		/// </summary>
		private static CT_BandFmts To_CT_BandFmts(Sheet sheet, WorksheetChart igChart)
		{
			// check all series to see if we have a count greater than the first one
			// not sure this is correct, the xsd doesn't even specify a count, but it seems
			// logical that we should do this.
			int count = 0;
			foreach (Series ser in igChart.SeriesCollection)
			{
				SeriesValues seriesValues = ser.Values;
				object[] values = seriesValues != null ? seriesValues.GetValues() : null;

				if (values != null && values.Length > count)
					count = values.Length;
			}
			CT_BandFmts bandFmts = new CT_BandFmts()
			{
				BandFmt = new List<CT_BandFmt>()
			};

			// A chart whose series all have null or empty values yields an empty band list.
			for (int i = 0; i < count; i++)
			{
				ChartSolidFill fill = GetContrastingFill(igChart, i);
				CT_BandFmt bf = new CT_BandFmt()
				{
					Idx = new CT_UnsignedInt() { Val = (uint)i },
					// we enforce that only fills can be set on the Band
					SpPr = To_CT_ShapeProperties_DML(sheet, fill, null, null),
				};
				bandFmts.BandFmt.Add(bf);
			}

			return bandFmts;
		}

		/// <summary>
		/// Fills the fields shared by every series element: idx, plot order, name and shape
		/// properties. Callers choose whether the series fill and border or the series line supply
		/// the shape.
		/// </summary>
		private static void InitializeGroup(EG_SerShared group, Sheet sheet, Series igSeries,
			WorkbookSaveManagerExcel2007 saveManager, uint index, bool useFillAndBorder, bool useNoFillForLineIfNull = false)
		{
			// Idx comes from the caller, and order comes from the collection's resolved plot
			// order. Save resolves plot order before any series is built; order stays unset when
			// the series has no chart or no resolved order.
			group.Idx = (uint)index;
			WorksheetChart igChart = igSeries.Chart;
			SeriesCollection coll = igChart != null ? igChart.SeriesCollection : null;
			uint? order = null;
			if (coll != null)
				order = coll.GetResolvedPlotOrder(igSeries);
			if (order != null)
				group.Order = (uint)order.Value;

			if (igSeries.Name != null)
				group.Tx = DMLChartUtils.To_CT_SerTx(igSeries.Name, sheet, saveManager);

			// With useFillAndBorder the series fill and border feed the shape properties. Without
			// it the series line becomes the outline, and fill stays null, so line-style series
			// write only line properties.
			ChartFillBase fill = useFillAndBorder ? igSeries.Fill : null;
			ChartLineBase border = useFillAndBorder
				? igSeries.Border : igSeries.Line;

			var chart = igSeries.Chart;
			bool skipAutoBorderGeneration = useFillAndBorder == false && (chart != null && chart.ShouldAutoFillLine == false);

			// cheap hack for now to merge the fill onto the line
			if (useFillAndBorder == false)
			{
				// A missing line is replaced by a new ChartLine, so the shape properties still get
				// a line element and the series keeps a visible outline.
				if (border == null)
					// for PieOfPie charts, the line that serializes around pieces of pies is in plotArea, 
					// so if we serialize with no fill, the series doesn't have visible outlines
					border = new ChartLine(); 

				if (border.Fill == null)
					border.Fill = fill;
				fill = null;
			}

			// spPr could also be null if chartobject state was unavailable
			group.SpPr = To_CT_ShapeProperties_DML(sheet, fill, border, null);
			// Only callers that pass useNoFillForLineIfNull (the plain XYScatter type) reach this.
			// When the line or its fill is missing, the line is set to no fill, and a line element
			// is created first if needed.
			if (useFillAndBorder == false && useNoFillForLineIfNull == true)
			{
				if (border == null || border.Fill == null)
				{
					// if the series has no line element, for excel 2007 compatibility just
					// create specify it with nofill
					if (group.SpPr.Ln == null)
						group.SpPr.Ln = new CT_LineProperties_DML();

					// since we are not picking up any fills fromthe line, just write no line at all
					group.SpPr.Ln.Group_Fill.SetNoFill();
				}
			}

		}

		/// <summary>
		/// Pie, 3D pie and of-pie charts share this. It copies varyColors from the chart and adds
		/// one pie series per collection entry, with idx equal to the collection index.
		/// </summary>
		private static void InitializeGroup(EG_PieChartShared group, WorksheetChart igChart, Sheet sheet, WorkbookSaveManagerExcel2007 saveManager)
		{
			group.VaryColors = igChart.VaryColors;

			for (int i = 0; i < igChart.SeriesCollection.Count; i++)
			{
				Series igSeries = igChart.SeriesCollection[i];
				CT_PieSer ser = To_CT_PieSer(igChart, igSeries, (uint)i, saveManager);
				group.Ser.Add(ser);
			}
		}


		/// <summary>
		/// Data points, scatter markers and surface bands all get their fallback fill through this
		/// single entry point, keyed by owner and index.
		/// </summary>
		public static ChartSolidFill GetContrastingFill(IChartObject owner, int index)
		{
			return Utilities.GetContrastingFill(owner, index);
		}

		/// <summary>
		/// Returns null when the series has no error bars. Otherwise the element always carries a
		/// line element. A fill is added only when the error bars have one, the width is converted
		/// from points to EMU, and noEndCap is set for the NoCap end style.
		/// </summary>
		private static CT_ErrBars To_CT_ErrorBars(WorksheetChart igChart, Series igSeries)
		{
			Sheet sheet = igChart.Sheet;
			ErrorBars igErrBars = igSeries.ErrorBars;
			if (igErrBars == null)
				return null;

			CT_ErrBars errBars = new CT_ErrBars()
			{
				ErrBarType = new CT_ErrBarType() { Val = igErrBars.Direction.To_ST_ErrBarType() },
				ErrValType = new CT_ErrValType() { Val = igErrBars.ErrorValueType.To_ST_ErrValType() }
			};

			errBars.Val = igErrBars.Value;

			if (errBars.SpPr == null)
				errBars.SpPr = new CT_ShapeProperties_DML();

			if (errBars.SpPr.Ln == null)
				errBars.SpPr.Ln = new CT_LineProperties_DML();
			
			if (igErrBars.Fill != null)
				errBars.SpPr.Ln.Group_Fill.SetFill( igErrBars.Fill, sheet);

			// Error bar width is converted from points, so 1 pt becomes 12700 EMU.
			errBars.SpPr.Ln.WidthInEMUs = Utilities.PointsToEMU(igErrBars.WidthInPoints) ;
			errBars.NoEndCap = igErrBars.EndStyle == EndStyleCap.NoCap;

			return errBars;
		}

		/// <summary>
		/// Returns null when the series has no x values or they flatten to nothing. The width of
		/// the source area picks the form: more than one column gives a multi-level string
		/// reference, otherwise a single-level string cache. The formula, without its equals sign,
		/// is attached to whichever form was built.
		/// </summary>
		private static CT_AxDataSource To_CT_AxDataSource(WorksheetChart igChart, Series igSeries)
		{
			// This is a little messy, because it should really be something like: XValues: CT_Double, CT_String, CT_Date, or NumRef, StringRef
			Sheet sheet = igChart.Sheet;
			XValues xValues = igSeries.XValues;
			if (xValues == null)
				return null;

			// if this is a stock chart, we should be referencing multiple values that are stored in the series 
			object[] values = xValues.GetValuesFlat();
			if (values == null || values.Length == 0)
				return null;
			CT_AxDataSource ct = new CT_AxDataSource();

			// Each column of the source area becomes one level; a width of 1 takes the
			// single-level path.
			bool isMultiLevel = xValues._areaWidth > 1;

			if (isMultiLevel)
			{
				// Flat values are dealt out round-robin by column. With an area width of 2 and six
				// values, values 0, 2 and 4 form level 0 and values 1, 3 and 5 form level 1, each
				// level with idx 0 to 2 and ptCount 3. Integer division drops any leftover values
				// from ptCount.
				int valuePointCount = values.Length/ xValues._areaWidth;

				ct.MultiLvlStrRef = new CT_MultiLvlStrRef();
				ct.MultiLvlStrRef.MultiLvlStrCache = new CT_MultiLvlStrData() { PtCount = (uint)valuePointCount };

				CT_Lvl currentLevel = null;
				List<List<string>> tmpLvlsList = new List<List<string>>(xValues._areaWidth);
				for (int i = 0; i < xValues._areaWidth; i++)
				{
					tmpLvlsList.Add(new List<string>(valuePointCount));
				}
				for (int i = 0; i < values.Length; i++)
				{
					int lvlIndex = i % xValues._areaWidth;

					object value = values[i];
					string valueString = (value == null) ? string.Empty : value.ToString();
					tmpLvlsList[lvlIndex].Add(valueString);
				}
				for (int i = 0; i < tmpLvlsList.Count; i++)
				{
					List<string> currentData = tmpLvlsList[i];

					currentLevel = new CT_Lvl() { Pt = new List<CT_StrVal>() };
					ct.MultiLvlStrRef.MultiLvlStrCache.Lvl.Add(currentLevel);

					for (int j = 0; j < currentData.Count; j++)
					{
						currentLevel.Pt.Add(new CT_StrVal()
						{
							Idx = (uint)j,
							V = currentData[j]
						});
					}
				}

			}
			else
			{
				// ptCount is the value count and idx is each value's position. Null values become
				// empty strings.
				ct.StrRef = new CT_StrRef() { StrCache = new CT_StrData() };
				ct.StrRef.StrCache.PtCount = (uint)values.Length;

				if (values.Length != 0)
					ct.StrRef.StrCache.Pt = new List<CT_StrVal>();
				for (int i = 0; i < values.Length; i++)
				{
					object value = values[i];
					string valueString = (value == null) ? string.Empty : value.ToString();
					ct.StrRef.StrCache.Pt.Add(new CT_StrVal()
					{
						Idx = (uint)i,
						V = valueString
					});
				}

			}

			// The formula is written in the sheet's cell reference mode, and its equals sign is
			// stripped before it is stored as F.
			if (xValues._formula != null)
			{
				string areaString = xValues._formula.ToString(sheet.CellReferenceMode);

				// remove the equals sign if present because they won't recognize it
				areaString = SerializationUtils.RemoveEqualsSign(areaString);

				if (isMultiLevel)
				{
					if (ct.MultiLvlStrRef == null)
						ct.MultiLvlStrRef = new CT_MultiLvlStrRef();

					ct.MultiLvlStrRef.F = areaString;
				}
				else
				{
					if (ct.StrRef == null)
						ct.StrRef = new CT_StrRef();

					ct.StrRef.F = areaString;
				}


			}
			return ct;

		}

		/// <summary>
		/// Used for scatter x data. Returns null for no source or no values. Numeric XValues become
		/// a number reference whose cache turns non-numeric entries into 0. Anything else,
		/// including y values reused as x data, is written as strings, and the formula is attached
		/// without its equals sign.
		/// </summary>
		private static CT_AxDataSource To_CT_AxDataSource(WorksheetChart igChart, SeriesValuesBase yValues)
		{
			Sheet sheet = igChart.Sheet;
			if (yValues == null)
				return null;

			// reset the value for the formula
			string formula = null;
			object[] values = yValues.GetValues();
			if (values == null || values.Length == 0)
				return null;
			CT_AxDataSource ct = new CT_AxDataSource();


			// Only XValues typed as numbers take the numeric path. SeriesValues passed in as a
			// fallback are not XValues, so they fall through to the string cache.
			XValues xValues = yValues as XValues;
			if (xValues != null && xValues._dataType == XValuesDataType.Number)
			{
				ct.NumRef = To_CT_NumRef(values);
				if (yValues._formula != null)
				{
					formula = yValues._formula.ToString(sheet.CellReferenceMode);
					// remove the equals sign if present because they won't recognize it
					formula = SerializationUtils.RemoveEqualsSign(formula);
					ct.NumRef.F = formula;
				}
				return ct;
			}

			// Same string cache layout as the single-level path above: ptCount is the value count,
			// and nulls become empty strings.
			ct.StrRef = new CT_StrRef() { StrCache = new CT_StrData() };
			ct.StrRef.StrCache.PtCount = (uint)values.Length;

			if (values.Length != 0)
				ct.StrRef.StrCache.Pt = new List<CT_StrVal>();
			for (int i = 0; i < values.Length; i++)
			{
				object value = values[i];
				string valueString = (value == null) ? string.Empty : value.ToString();
				ct.StrRef.StrCache.Pt.Add(new CT_StrVal()
				{
					Idx = (uint)i,
					V = valueString
				});
			}

			if (yValues._formula != null)
			{
				formula = yValues._formula.ToString(sheet.CellReferenceMode);
				// remove the equals sign if present because they won't recognize it
				formula = SerializationUtils.RemoveEqualsSign(formula);
				
				if (ct.StrRef == null)
					ct.StrRef = new CT_StrRef();

				ct.StrRef.F = formula;
			}


			return ct;
		}

		private static CT_NumDataSource To_CT_NumDataSource(WorksheetChart igChart, Series igSeries)
		{
			return To_CT_NumDataSource(igChart, igSeries.Values, igSeries);
		}

		/// <summary>
		/// Returns null when there are no values. The cache comes from To_CT_NumRef, which is null
		/// for an empty array.
		/// </summary>
		private static CT_NumDataSource To_CT_NumDataSource(WorksheetChart igChart, SeriesValues yValues, Series igSeries)
		{
			Sheet sheet = igChart.Sheet;
			if (yValues == null)
				return null;

			CT_NumDataSource ct = new CT_NumDataSource();

			object[] values = yValues.GetValues();
			// When the values are empty but a formula exists, a number reference is created below
			// holding only the formula.
			ct.NumRef = To_CT_NumRef(values);
			if (yValues._formula != null)
			{
				string formula = yValues._formula.ToString(sheet.CellReferenceMode);

				// remove the equals sign if present because they won't recognize it
				formula = SerializationUtils.RemoveEqualsSign(formula);

				if (ct.NumRef == null)
					ct.NumRef = new CT_NumRef();

				ct.NumRef.F = formula;
		}

			return ct;
		}

		/// <summary>
		/// Writes literal numeric data with the General format: one point per y value, each with
		/// the value 1. Four values therefore give four points, all equal to 1.
		/// </summary>
		private static CT_NumDataSource To_CT_NumDataSource_BubbleSizes(WorksheetChart igChart, Series igSeries)
		{
			SeriesValues yValues = igSeries.Values;
			if (yValues == null)
				return null;

			Sheet sheet = igChart.Sheet;
			CT_NumDataSource ct = new CT_NumDataSource()
			{
				NumLit = new CT_NumData()
					{
						Pt = new List<CT_NumVal>(),
						FormatCode = "General",
					},
			};

			var bubbleSizes = ct.NumLit.Pt;
			object[] values = yValues.GetValues();
			for (int i = 0; i < values.Length; i++)
			{
				CT_NumVal pt = new CT_NumVal() { Idx = (uint)i, V = "1" };
				bubbleSizes.Add(pt);
			}

			return ct;
		}

		/// <summary>
		/// Returns null for a null or empty array. Otherwise ptCount is the array length, and each
		/// value becomes a point whose idx is its position.
		/// </summary>
		public static CT_NumRef To_CT_NumRef(object[] values)
		{
			CT_NumRef ct = null;

			if (values != null && values.Length != 0)
			{
				ct = new CT_NumRef();
				ct.NumCache = new CT_NumData() { PtCount = (uint)values.Length };
				ct.NumCache.PtCount = (uint)values.Length;
				ct.NumCache.Pt = new List<CT_NumVal>();

				for (int i = 0; i < values.Length; i++)
				{
					object value = values[i];
					string valueString = (value != null) ? value.ToString() : string.Empty;

					// A value whose text SerializationUtils.IsNumber rejects is cached as 0, so a
					// text value in a numeric series is stored as 0 rather than dropped.
					if (SerializationUtils.IsNumber(valueString) == false)
						valueString = "0";

					ct.NumCache.Pt.Add(new CT_NumVal() { Idx = (uint)i, V = valueString });
				}
			}

			return ct;
		}

		/// <summary>
		/// Returns null when the fill has no color. Otherwise the color group is initialized from
		/// the workbook color in the context of the sheet.
		/// </summary>
		public static CT_SolidColorFillProperties To_CT_SolidColorFillProperties(Sheet sheet, ChartSolidFill igFill)
		{
			CT_SolidColorFillProperties ct = new CT_SolidColorFillProperties();
			WorkbookColorInfo igColor = igFill.Color;
			if (igColor == null)
				return null;
			ct.Group.InitializeFrom(igColor, sheet);
			return ct;
		}

		/// <summary>
		/// Each gradient stop becomes a gsLst entry with its position and color. Linear and path
		/// shading are added only when the fill asks for them.
		/// </summary>
		public static CT_GradientFillProperties To_CT_GradientFillProperties(Sheet sheet, ChartGradientFill igFill)
		{
			CT_GradientFillProperties ct = new CT_GradientFillProperties()
			{
				GsLst = new List<CT_GradientStop>(),
			};

			IEnumerable<GradientStop> igGradientStops = igFill.GetStops();
			foreach (GradientStop igStop in igGradientStops)
			{
				// The stop position is converted with ST_PositiveFixedPercentage.ToPercent before
				// being wrapped as the stop's pos.
				double d = ST_PositiveFixedPercentage.ToPercent((double)igStop.Position);
				CT_GradientStop ctStop = new CT_GradientStop()
				{
					Pos = new ST_PositiveFixedPercentage((ST_Percentage)d)
				};
				ctStop.Group.InitializeFrom(igStop.Color, sheet);
				ct.GsLst.Add(ctStop);
			}

			// A linear shade with scaled set is added only for a non-zero angle, converted with
			// ST_Angle.DegreesToUnits.
			if (igFill.Angle != 0)
			{
				ct.Group.Lin = new CT_LinearShadeProperties()
				{
					Ang = ST_Angle.DegreesToUnits(igFill.Angle),
					Scaled = true,
				};
			}

			// A path shade is added only when the gradient type maps to a path type, so a gradient
			// with angle 0 and no path mapping writes only its stops.
			ST_PathShadeType? pathShadeType = igFill.GradientType.To_ST_PathShadeType();

			if (pathShadeType != null)
			{
				ct.Group.Path = new CT_PathShadeProperties()
				{
					Path = pathShadeType
				};
			}

			
			return ct;
		}

		/// <summary>
		/// Always returns an empty noFill element; neither argument is read.
		/// </summary>
		public static CT_NoFillProperties To_CT_NoFillProperties(Sheet sheet, ChartEmptyFill igFill)
		{
			CT_NoFillProperties ct = new CT_NoFillProperties();
			return ct;
		}

		/// <summary>
		/// Returns an empty layout unless the position is Custom. A custom layout stores left and
		/// top as x and y. Width and height are stored only when supplied, edge modes unless
		/// edgeMode is false, and the inner target only when inside is true.
		/// </summary>
		public static CT_Layout To_CT_Layout(Sheet sheet, ElementPosition position, double left, double top,
			double? width, double? height, bool inside = false, bool edgeMode = true)
		{
			CT_Layout ct = new CT_Layout();
			// A custom title at (0.1, 0.05) with no size writes x and y plus both edge modes and
			// nothing else.
			if (position == ElementPosition.Custom)
			{
				// if we don't serialize edgeMode, the position won't be set propertly
				CT_ManualLayout layout = new CT_ManualLayout { X = left, Y = top };

				if (width != null)
					layout.W = width.Value;

				if (height != null )
					layout.H = height.Value;

				if (edgeMode)
				{
					// inner mode means, xMode/yMode are edge which is the default
					layout.XMode = new CT_LayoutMode() { Val = ST_LayoutMode.edge };
					layout.YMode = new CT_LayoutMode() { Val = ST_LayoutMode.edge };
				}
				if (inside)
				{
					layout.LayoutTarget = new CT_LayoutTarget() { Val = ST_LayoutTarget.inner };
				}
				ct.ManualLayout = layout;
			}
		
			return ct;
		}

		/// <summary>
		/// Only font settings that differ from their defaults are written. An explicit font fill
		/// wins over the font's own color.
		/// </summary>
		private static CT_TextCharacterProperties_DML To_CT_TextCharacterProperties_DML(Sheet sheet, IWorkbookFont igFont,
			ChartFillBase fontFill = null)
		{
			CT_TextCharacterProperties_DML ct = new CT_TextCharacterProperties_DML();

			// Size is written only for a positive height, converted by TwipsToHundredthPoints.
			if (igFont.Height > 0)
				ct.Sz = SerializationUtils.TwipsToHundredthPoints(igFont.Height);

			if (igFont.Bold != ExcelDefaultableBoolean.Default)
				ct.B = igFont.Bold == ExcelDefaultableBoolean.True ? true : false;
			if (igFont.Italic != ExcelDefaultableBoolean.Default)
				ct.I = igFont.Italic == ExcelDefaultableBoolean.True ? true : false;
			if (igFont.Strikeout != ExcelDefaultableBoolean.Default)
				ct.Strike = igFont.Strikeout == ExcelDefaultableBoolean.True ? ST_TextStrikeType.sngStrike : ST_TextStrikeType.noStrike;

			if (igFont.UnderlineStyle != FontUnderlineStyle.Default)
				ct.U = igFont.UnderlineStyle.To_ST_TextUnderlineType();

			if (igFont.SuperscriptSubscriptStyle != FontSuperscriptSubscriptStyle.Default)
			{
				// Baseline offsets are in thousandths of a percent. None writes 0, subscript
				// writes -25000 (-25 %), and superscript writes 30000 (30 %).
				switch (igFont.SuperscriptSubscriptStyle)
				{
					case FontSuperscriptSubscriptStyle.None:
						ct.Baseline = (ST_Percentage)0;
						break;
					case FontSuperscriptSubscriptStyle.Subscript:
						ct.Baseline = (ST_Percentage)(-25 * 1000);
						break;
					case FontSuperscriptSubscriptStyle.Superscript:
						ct.Baseline = (ST_Percentage)(30 * 1000);
						break;
				}
			}

			// The Latin typeface falls back to the minor theme font reference when the font has no
			// name. East Asian and complex-script typefaces always refer to the minor theme fonts.
			var titleFont = new CT_TextFont
			{
				Typeface = !string.IsNullOrEmpty(igFont.Name) ? igFont.Name : "+mn-lt"
			};

			var eaTextFont = new CT_TextFont
			{
				Typeface = "+mn-ea"
			};

			var csTextFont = new CT_TextFont
			{
				Typeface = "+mn-cs"
			};

			ct.Latin = titleFont;
			ct.Ea = eaTextFont;
			ct.Cs = csTextFont;


			// An explicit font fill takes precedence, and the font's own color is used only when
			// no fill was passed.
			bool useFontColor = true;
			if (fontFill != null)
			{
				ct.Group_Fill.SetFill(fontFill, sheet);
				useFontColor = false;
			}

			if (useFontColor && igFont.ColorInfo != null)
			{
				ct.Group_Fill.SolidFill = DMLChartExtensions.To_CT_SolidColorFillProperties(igFont.ColorInfo, sheet);
			}


			return ct;
		}

		/// <summary>
		/// Rotation is written only when non-zero and converted by ST_Angle.DegreesToUnits. The
		/// vertical text type is written only for non-horizontal directions, and overflow only when
		/// given.
		/// </summary>
		public static CT_TextBodyProperties_DML To_CT_TextBodyProperties_DML(Sheet sheet, double rotation,
			TextHorizontalOverflow? horizontalOverflow, TextVerticalOverflow? verticalOverflow, TextDirection textDirection, bool wrapText, VerticalTitleAlignment? vAlign)
		{
			CT_TextBodyProperties_DML ct = new CT_TextBodyProperties_DML();
			//NOTE: For the case of the y title, Excel adds a consistent 10 degree rotation but since its the same definition
			// for all version, its the binning rendering engine's responsibility to know about that.
			if (rotation != 0)
				ct.Rot = ST_Angle.DegreesToUnits(rotation);

			if (textDirection != TextDirection.Horizontal)
				ct.Vert = textDirection.To_ST_TextVerticalType();

			if (verticalOverflow != null)
				ct.VertOverflow = verticalOverflow.Value.To_ST_TextVertOverflowType();

			// Wrap is always written, as square when wrapping and none otherwise.
			ct.Wrap = wrapText ? ST_TextWrappingType.square : ST_TextWrappingType.none;

			if (horizontalOverflow != null)
				ct.HorzOverflow = horizontalOverflow.Value.To_ST_TextHorzOverflowType();

			// The anchor is written only when a vertical alignment is given.
			if (vAlign != null)
			{
				ct.Anchor = vAlign.Value.To_ST_TextAnchoringType();
				if (ct.Anchor == ST_TextAnchoringType.ctr)
					// for some reason, to support center
					ct.AnchorCtr = true;
			}

			return ct;
		}

		/// <summary>
		/// Returns null when there is neither text nor a formula. A formula becomes a string
		/// reference in the sheet's reference mode, and text becomes rich text; when both exist,
		/// both are set.
		/// </summary>
		public static CT_Tx To_CT_Tx(Sheet sheet, CT_TextBodyProperties_DML bodyPr, IWorkbookFont defaultFont,
			ChartFillBase defaultFontFill, FormattedString fs, ReadingOrder readingOrder,
			SingleTargetFormula formula)
		{
			if (fs == null && formula == null)
				return null;
			CT_Tx ct = new CT_Tx();
			if (formula != null)
				ct.StrRef = new CT_StrRef() { F = formula.ToString(sheet.CellReferenceMode) };
			if (fs != null)
				ct.Rich = To_CT_TextBody_DML(bodyPr, defaultFont, fs, readingOrder, sheet);
			return ct;
		}

		/// <summary>
		/// Always produces exactly one paragraph. With fs null, as To_CT_TxPr passes, that
		/// paragraph has properties but no runs.
		/// </summary>
		public static CT_TextBody_DML To_CT_TextBody_DML(CT_TextBodyProperties_DML bodyPr,
	IWorkbookFont defaultFont, FormattedString fs, ReadingOrder readingOrder,
		Sheet sheet, ChartFillBase defaultFontFill = null, bool setEndParaRpr = false)
		{
			CT_TextBody_DML ct = null;

			ct = new CT_TextBody_DML() { BodyPr = bodyPr };

			CT_TextParagraph_DML para = new CT_TextParagraph_DML()
			{
				PPr = To_CT_TextParagraphProperties_DML(sheet, defaultFont, readingOrder),
			};
			// DefRPr is rebuilt after the paragraph properties are created so the default font
			// fill is included; the paragraph helper builds it without a fill.
			para.PPr.DefRPr = To_CT_TextCharacterProperties_DML(sheet, defaultFont, defaultFontFill);
			// setEndParaRpr reuses the same character properties object as the end-of-paragraph
			// properties.
			if (setEndParaRpr)
			{
				para.EndParaRPr = para.PPr.DefRPr as CT_TextCharacterProperties_DML;
			}
			ct.P.Add(para);

			if (fs != null)
			{
				//in the case where we don't have rich text runs but the string still has some text
				//we write out a <a:r> block, <a:rPr> + <a:td>, that will overwrite all rich text formatting
				//returned in GetFormattingRunInforInternal. This is intentional, since we want to 
				//reset the formatting in this block to that of the current font and we don't 
				//want to create two different blocks for each setting as excel has problems 
				//reading back multiple formats with the same runs. We are following a similar
				//model when we re-creating runs
				FormattingRunBase [] formatingRuns = fs.GetFormattingRunsInternal();

				// Each formatting run becomes one a:r with its unformatted text. Runs without
				// their own font get no run properties and so inherit the paragraph defaults.
				if (formatingRuns.Length > 0)
				{
					foreach (FormattingRunBase run in formatingRuns)
					{
						IWorkbookFont font = null;
						if (run.HasFont)
						{
							font = run.GetFont(sheet.Workbook);
						}
							CT_RegularTextRun_DML thisRun = new CT_RegularTextRun_DML()
							{
								RPr = font != null ? To_CT_TextCharacterProperties_DML(sheet, font): null,
								T = run.UnformattedString
							};
							para.Runs.Add(new EG_TextRun() { R = thisRun });
					}
				}
				else
				{
						// A string with no formatting runs is written as a single run holding the
						// whole text.
						CT_RegularTextRun_DML run = new CT_RegularTextRun_DML(){T = fs.UnformattedString};
						para.Runs.Add(new EG_TextRun() { R = run });
				}
			}
			return ct;
		}

		/// <summary>
		/// Writes text properties only. It delegates with no string, so only paragraph-level
		/// defaults and the default font fill are written.
		/// </summary>
		public static CT_TextBody_DML To_CT_TxPr(Sheet sheet, CT_TextBodyProperties_DML bodyPr, IWorkbookFont defaultFont, ChartFillBase defaultFontFill, ReadingOrder readingOrder)
		{
			return To_CT_TextBody_DML(bodyPr, defaultFont, null, readingOrder, sheet, defaultFontFill, false);

		}

		/// <summary>
		/// Default character properties come from the font with no fill, and rtl comes from the
		/// reading order through ToBoolean.
		/// </summary>
		public static CT_TextParagraphProperties_DML To_CT_TextParagraphProperties_DML(Sheet sheet, IWorkbookFont defaultFont,
			ReadingOrder readingOrder)
		{

			CT_TextParagraphProperties_DML ct = new CT_TextParagraphProperties_DML()
			{
				DefRPr = To_CT_TextCharacterProperties_DML(sheet, defaultFont, null),

				Rtl = readingOrder.ToBoolean()
			};

			return ct;
		}

		/// <summary>
		/// Uses the border's own line style as the dash preset.
		/// </summary>
		public static CT_LineProperties_DML To_CT_LineProperties_DML(Sheet sheet, ChartBorder border)
		{
			return To_CT_LineProperties_DML(sheet, border, border.LineStyle);
		}

		/// <summary>
		/// A null line still yields a line element at 0.75 pt with no fill child. The dash preset
		/// is written only when a style is supplied.
		/// </summary>
		public static CT_LineProperties_DML To_CT_LineProperties_DML(Sheet sheet, ChartLineBase line, BorderLineStyle? lineStyle)
		{
			// Width is given in points and converted to EMU, so the 0.75 pt default becomes 9525
			// EMU.
			double widthInMM = line != null ? line.WidthInPoints : 0.75;
			int width = Utilities.PointsToEMU(widthInMM);

			CT_LineProperties_DML ln = new CT_LineProperties_DML()
			{
				W = null,
				WidthInEMUs = width
			};

			if (lineStyle != null)
				ln.Group_Dash.PrstDash = new CT_PresetLineDashProperties() { Val = lineStyle.Value.To_ST_LineWidth() };


			// Fill types are checked as solid, then gradient, then empty. Any other fill type
			// writes no fill child.
			if (line != null)
			{
				ChartSolidFill solidFill = line.Fill as ChartSolidFill;
				ChartGradientFill gradientFill = solidFill == null ? line.Fill as ChartGradientFill : null;
				ChartEmptyFill emptyFill = solidFill == null && gradientFill == null ? line.Fill as ChartEmptyFill : null;

				if (solidFill != null)
				{
					ln.Group_Fill.SolidFill = To_CT_SolidColorFillProperties(sheet, solidFill);
				}
				else if (gradientFill != null)
				{
					ln.Group_Fill.GradFill = To_CT_GradientFillProperties(sheet, gradientFill);
				}
				else if (emptyFill != null)
				{
					ln.Group_Fill.NoFill = To_CT_NoFillProperties(sheet, emptyFill);
				}
			}

			return ln;
		}

		/// <summary>
		/// Builds shape properties from a fill and a line. Fill types are tried as solid, gradient,
		/// then empty; a null or any other fill writes no fill element.
		/// </summary>
		public static CT_ShapeProperties_DML To_CT_ShapeProperties_DML(Sheet sheet, ChartFillBase igFill, ChartLineBase igLine, BorderLineStyle? igLineStyle)
		{
			//EG_Fill - { blipFill, gradFill, grpFill, noFill, pattFill, solidFill)
			if (igLineStyle == null && igLine != null)
			{
				// When no style is passed, the line's internal style, if set, is converted and
				// used for the dash.
				if (igLine.LineStyleInternal != null)
					igLineStyle = igLine.LineStyleInternal.Value.ToBorderLineStyle();
			}

			CT_ShapeProperties_DML sp = new CT_ShapeProperties_DML();

			ChartSolidFill solidFill = igFill as ChartSolidFill;
			ChartGradientFill gradientFill = solidFill == null ? igFill as ChartGradientFill : null;
			ChartEmptyFill emptyFill = solidFill == null && gradientFill == null ? igFill as ChartEmptyFill : null;

			if (solidFill != null)
			{
				CT_SolidColorFillProperties solidFillProperties = To_CT_SolidColorFillProperties(sheet, solidFill);
				sp.Group2.SolidFill = solidFillProperties;
			}
			else if (gradientFill != null)
			{
				CT_GradientFillProperties gradientFillProperties = To_CT_GradientFillProperties(sheet, gradientFill);
				sp.Group2.GradFill = gradientFillProperties;
			}
			else if (emptyFill != null)
			{
				CT_NoFillProperties noFillProperties = To_CT_NoFillProperties(sheet, emptyFill);
				sp.Group2.NoFill = noFillProperties;
			}

			// The line element appears only when a line is given; a null line leaves ln out
			// entirely.
			if (igLine != null)
			{
				CT_LineProperties_DML ln = To_CT_LineProperties_DML(sheet, igLine, igLineStyle);
                sp.Ln = ln;
            }

			// An empty effect list is always added to every shape properties element built here.
			sp.Group3.EffectLst = new CT_EffectList();

			return sp;
		}

		/// <summary>
		/// Used for axis titles. It builds the same structure as the chart title in Save: layout
		/// position without size, and one body shared by the rich text and the text properties.
		/// </summary>
		public static CT_Title To_CT_Title(Sheet sheet, ChartTitle igTitle)
		{
			if (igTitle == null)
				return null;

			// first create a body properties so that we can pass it into our textbody creation routine
			// I don't really understand how to handle the different text directions really, but apparently
			// vert in the bodyPr is one of them. There seems to be a general excel behavior not related to the 
			// bodyPr that adds rotation to chart titles that are horizontal, and no matter what I do that isn't
			// changing.
			CT_TextBodyProperties_DML bodyPr = To_CT_TextBodyProperties_DML(sheet, igTitle.Rotation,
				igTitle.HorizontalOverflow, igTitle.VerticalOverflow, igTitle.TextDirection, igTitle.WrapText,
				igTitle.VerticalAlignment);

			CT_Title ct = new CT_Title()
			{
				Overlay = igTitle.Overlay,
				Layout = To_CT_Layout(sheet, igTitle.Position, igTitle.Left, igTitle.Top, null, null, false),

				SpPr = To_CT_ShapeProperties_DML(sheet, igTitle.Fill, igTitle.Border, null),

				Tx = To_CT_Tx(sheet, bodyPr, igTitle.DefaultFont, null, igTitle.Text, igTitle.ReadingOrder, igTitle.FormulaInternal),
				TxPr = To_CT_TxPr(sheet, bodyPr, igTitle.DefaultFont, null, igTitle.ReadingOrder),

			};

			return ct;
		}

		/// <summary>
		/// Returns null for a null trendline. Backward and forward values of 0 are omitted, and the
		/// intercept is written only when set.
		/// </summary>
		public static CT_Trendline To_CT_Trendline(Sheet sheet, Trendline igTrendline)
		{
			if (igTrendline == null)
				return null;
			CT_Trendline ct = new CT_Trendline()
			{
				TrendlineType = new CT_TrendlineType() { Val = igTrendline.TrendlineType.To_ST_TrendlineType()

				}


			};

			ct.Backward = (igTrendline.Backward == 0) ? null : new CT_Double() { Val = igTrendline.Backward };

			ct.Forward = (igTrendline.Forward == 0) ? null : new CT_Double() { Val = igTrendline.Forward };

			ct.Name = igTrendline.Name;

			// intercept
			TrendlineLabel label = igTrendline.Label;
			if (igTrendline.Intercept != null)
				ct.Intercept = igTrendline.Intercept.Value;

			if (label != null)
			{
				CT_TrendlineLbl lbl = new CT_TrendlineLbl();

				// Label layout passes edgeMode false, so a custom label position is written
				// without edge modes.
				lbl.Layout = To_CT_Layout(sheet, label.Position, label.Left, label.Top, null, null, false, false);

				if (!String.IsNullOrEmpty(label.NumberFormat))
				{
					// need c:numFmt
					lbl.NumFmt = To_CT_NumFmt(label);
				}

				CT_TextBodyProperties_DML tblBodyProperties = To_CT_TextBodyProperties_DML(sheet, label.Rotation, label.HorizontalOverflow, label.VerticalOverflow, label.TextDirection, label.WrapText, label.VerticalAlignment);

				lbl.Tx = To_CT_Tx(sheet, tblBodyProperties, label.DefaultFont, null, label.Text, label.ReadingOrder, label.FormulaInternal);

				lbl.TxPr = To_CT_TxPr(sheet, tblBodyProperties, label.DefaultFont, null, label.ReadingOrder);
				// The label gets shape properties only when it has a fill or a border.
				if (label.Fill != null || label.Border != null)
				{
					lbl.SpPr = To_CT_ShapeProperties_DML(sheet, label.Fill, label.Border, null);

				}

				ct.TrendlineLbl = lbl;
			}
			// document says this is required, but we aren't preserving this value from Excel anyway
			// so because whatever value we have on our control didn't get loaded from the file, we defualt it ourselves
			ct.DispEq = label != null ? label.DisplayEquation : false;
			// Both display flags are written; they are false when the trendline has no label.
			ct.DispRSqr = label != null ? label.DisplayRSquared : false;

			// Period applies only to moving averages and order only to polynomials. Both are cast
			// to byte, so a polynomial of order 3 is written as 3.
			switch (igTrendline.TrendlineType)
			{
				case TrendlineType.MovingAverage:
					ct.Period = new CT_Period() { Val = (byte)igTrendline.Period };
					break;

				case TrendlineType.Polynomial:
					ct.Order = new CT_Order() { Val = (byte)igTrendline.Order };
					break;
			}

			// line formatting
			if (igTrendline.Line != null)
			{
				// The trendline line style is converted to BorderLineStyle and passed explicitly,
				// overriding the internal-style lookup used for other lines.
				ct.SpPr = new CT_ShapeProperties_DML();
				BorderLineStyle lineStyle = igTrendline.Line.LineStyle.ToBorderLineStyle();

				ct.SpPr.Ln = To_CT_LineProperties_DML(sheet, igTrendline.Line, lineStyle);

			}	

			return ct;
		}


		/// <summary>
		/// Returns null when the series has no trendlines. Otherwise each trendline is converted in
		/// collection order, and any that convert to null are skipped.
		/// </summary>
		public static List<CT_Trendline> To_CT_Trendline_List(Sheet sheet, Series igSeries)
		{
			if (igSeries == null || igSeries.HasTrendlines == false)
				return null;
			// UI prevents you from setting them on a 3D chart, but just in case:
			WorksheetChart igChart = igSeries.Chart;
			// Trendlines on 3D charts are dropped entirely, returning null rather than an empty
			// list.
			if (igChart != null && WorksheetChart.Is3D(igChart.ChartType))
				return null;

			List<CT_Trendline> list = new List<CT_Trendline>(igSeries.TrendlineCollection.Count);

			foreach (Trendline igTrendline in igSeries.TrendlineCollection)
			{
				CT_Trendline trendline = To_CT_Trendline(sheet, igTrendline);
				if (trendline != null)
					list.Add(trendline);
			}

			return list;
		}

		/// <summary>
		/// Returns null unless the series shows data labels. Point-level labels come first, then
		/// series-level settings and the extension carrying the leader-line and range flags.
		/// </summary>
		public static CT_DLbls To_CT_DLbls(Sheet sheet, Series igSeries)
		{
			if (igSeries == null || igSeries.ShowDataLabels == false)
				return null;

			CT_DLbls dLbls = new CT_DLbls
			{
				ExtLst = new CT_ExtensionList()
			};

			// Point labels get idx equal to the point's position in the collection, so points
			// without labels leave gaps.
			DataPointCollection igDataPoints = igSeries.DataPointCollection;
			for (int i = 0; i < igDataPoints.Count; i++)
			{
				DataPoint igDataPoint = igDataPoints[i];
				if (igDataPoint.DataLabel == null)
					continue;

				CT_DLbl ctLabel = To_CT_DLbl(igDataPoint.DataLabel, igSeries, i, sheet);
				dLbls.DLbl.Add(ctLabel);
			}

			SeriesDataLabels igDataLabels = igSeries.DataLabels;
			IWorkbookFont defaultFont = igDataLabels != null ? igDataLabels.DefaultFont : null;
			
			// initialize dlbls last as it will serialize the number format, which we cache to avoid a
			//redundant redraw
			if (igDataLabels != null)
				dLbls.Group.Group.InitializeFrom(igDataLabels, igSeries, sheet);

			
			dLbls.Group.ShowLeaderLines = igDataLabels.ShowLeaderLines;

			CT_Extension_DataLabels ext = new CT_Extension_DataLabels() {
				Uri = "{CE6537A1-D6FC-4f65-9D91-7224C49458BB}",
				ShowLeaderLines = igSeries.DataLabels.ShowLeaderLines,
				ShowDataLabelsRange = !string.IsNullOrEmpty(igDataLabels.DataLabelsRangeString),
			};

			// The leader line element is added only when the series has leader lines, and may
			// still be null for a 0.75 pt line with no fill.
			if (igSeries.LeaderLines != null)
			{
				ext.LeaderLines = To_CT_ChartLines(sheet, igSeries.Chart, igSeries.LeaderLines);
			}
			dLbls.ExtLst.List.Add(ext);

			return dLbls;
		}

		/// <summary>
		/// Builds one point label: the shared label settings first, then manual position, size and
		/// range flag, then rich text when the label has its own text.
		/// </summary>
		public static CT_DLbl To_CT_DLbl(DataLabel igLabel, Series igSeries, int index, Sheet sheet)
		{
			CT_DLbl lbl = new CT_DLbl()
			{
				Idx = (uint)index,
			};

			// we won't roundtrip some elements, like layout with target.
			lbl.Group.Group.InitializeFrom(igLabel, igSeries, sheet);

			// Position goes into layout only when Left or Top is positive, so a label at (0, 0)
			// keeps its automatic position.
			if (igLabel.Left > 0 || igLabel.Top > 0)
			{
				lbl.Group.Layout = new CT_Layout()
				{
					ManualLayout = new CT_ManualLayout()
					{
						X = igLabel.Left,
						Y = igLabel.Top
					}
				};
			}

			// store the width and height of the label in DI units that excel will support
			CT_Layout lblOut = null;
			// Width and height, when either is positive, are stored in the extension's layout
			// rather than in the main layout element.
			if (igLabel.Width > 0 || igLabel.Height > 0)
			 lblOut = new CT_Layout()
				{
					ManualLayout = new CT_ManualLayout()
					{
						W = igLabel.Width,
						H = igLabel.Height
					}
				};
			//NOTE: If you save out a custom label range if tricks excel to reverting back to a cached version of the label...	
			bool shouldWriteLabelRange = !string.IsNullOrEmpty(igSeries.DataLabels.DataLabelsRangeString);
			
			// The extension is added only when there is a size or the series has a data-labels
			// range.
			if (lblOut != null || shouldWriteLabelRange)
			{
				lbl.ExtLst = new List<CT_Extension>();
				CT_Extension_DataLabels ext = new CT_Extension_DataLabels() {
					Layout = lblOut,
					ShowDataLabelsRange = shouldWriteLabelRange
				};

				lbl.ExtLst.Add(ext);
			}
			// Rich text is written only for labels with their own text, using the label's resolved
			// default font.
			if (igLabel.Text != null)
			{
				var dLblBodyProperties = To_CT_TextBodyProperties_DML(sheet, igLabel.Rotation, igLabel.HorizontalOverflow, igLabel.VerticalOverflow, igLabel.TextDirection, igLabel.WrapText, null);
				lbl.Group.Tx = To_CT_Tx(sheet, dLblBodyProperties, igLabel.DefaultFontResolved, null, igLabel.Text, igLabel.ReadingOrder, igLabel.FormulaInternal);
			}

			return lbl;
		}

		/// <summary>
		/// Returns null when the style stays Automatic and size, fill and border are all null,
		/// which leaves the marker to its defaults.
		/// </summary>
		public static CT_Marker_Chart To_CT_Marker_Chart(Sheet sheet, MarkerStyle markerStyle, int? markerSize, ChartFillBase markerFill, ChartBorder markerBorder, ChartType? chartType)
		{
			CT_Marker_Chart ct = null;

			// some chart types imply a specific marker style when the style is automatic
			MarkerStyle? explicitMarkerStyle = null;
			if (chartType != null)
				explicitMarkerStyle = WorksheetChart.GetExplicitMarkerStyle(chartType.Value);

			// For a chart type with an explicit marker style, Automatic is replaced by that style
			// before the test below, so such a type writes a marker element.
			if (markerStyle == MarkerStyle.Automatic && explicitMarkerStyle != null)
				markerStyle = explicitMarkerStyle.Value;

			if (markerStyle != MarkerStyle.Automatic || markerSize != null || markerFill != null || markerBorder != null)
			{
				ct = new CT_Marker_Chart()
				{
					SpPr = To_CT_ShapeProperties_DML(sheet, markerFill, markerBorder, null),
				};

				// Marker size is cast to byte, so a size of 7 is written as 7.
				if (markerSize != null)
					ct.Size = new CT_MarkerSize() { Val = (byte)markerSize.Value };

				if (markerStyle != MarkerStyle.Automatic)
					ct.Symbol = new CT_MarkerStyle() { Val = markerStyle.To_ST_MarkerStyle() };
			}

			return ct;
		}

		/// <summary>
		/// Returns null for a null label; otherwise uses the label's format code and linked flag.
		/// </summary>
		public static CT_NumFmt_Chart To_CT_NumFmt(ChartLabelBase label)
		{
			if (label == null)
				return null;

			return To_CT_NumFmt(label.NumberFormat, label.NumberFormatLinked);

		}

		/// <summary>
		/// An empty format code becomes General, unless allowNull is set, in which case it returns
		/// null.
		/// </summary>
		public static CT_NumFmt_Chart To_CT_NumFmt(string formatCode, bool sourceLinked, bool allowNull = false)
		{
			if (string.IsNullOrEmpty(formatCode))
			{
				if (allowNull)
					return null;

				// at the time the file was written, everything shows a default format type of General
				formatCode = "General";
			}

			CT_NumFmt_Chart ct = new CT_NumFmt_Chart()
			{
				FormatCode = formatCode,
				SourceLinked = sourceLinked
			};

			return ct;
		}

		/// <summary>
		/// Returns null for null input. The gap width is cast to ushort. The up and down bars each
		/// get shape properties from their fill and border, and both bar objects are read without a
		/// null check.
		/// </summary>
		public static CT_UpDownBars To_CT_UpDownBars(UpDownBars igUpDownBars, Sheet sheet)
		{
			if (igUpDownBars == null)
				return null;

			CT_UpDownBars ct = new CT_UpDownBars()
			{
				GapWidth = new CT_GapAmount() { Val = (ushort)igUpDownBars.GapWidth },
			};

			UpDownBar igUpBar = igUpDownBars.UpBar;
			UpDownBar igDownBar = igUpDownBars.DownBar;

			ct.UpBars = new CT_UpDownBar()
			{
				SpPr = To_CT_ShapeProperties_DML(sheet, igUpBar.Fill, igUpBar.Border, null),
			};

			ct.DownBars = new CT_UpDownBar()
			{
				SpPr = To_CT_ShapeProperties_DML(sheet, igDownBar.Fill, igDownBar.Border, null),
			};
			return ct;

		}

		/// <summary>
		/// Lists axis ids in the order given. Series axes are dropped unless excludeSeriesAxis is
		/// false, and when axisGroup is set, axes of the other group are dropped too. From [primary
		/// category, primary value, secondary category, secondary value] with axisGroup Secondary,
		/// it returns the two secondary ids.
		/// </summary>
		internal static List<CT_UnsignedInt> ToAxIdList(List<Axis> axes, AxisGroup? axisGroup = default(AxisGroup?), bool excludeSeriesAxis = true)
		{
			List<CT_UnsignedInt> ct = new List<CT_UnsignedInt>();
			for (int i = 0; i < axes.Count; i++)
			{
				Axis igAxis = axes[i];
				if (excludeSeriesAxis && igAxis.Type == AxisType.SeriesAxis)
					continue;

				if (axisGroup != null)
				{
					if (igAxis.AxisGroup != axisGroup.Value)
						continue;
				}

				ct.Add(new CT_UnsignedInt() { Val = (uint)igAxis.AxisID });
			}

			return ct;
		}



		#endregion // Save
		#endregion // Methods
	}
}
