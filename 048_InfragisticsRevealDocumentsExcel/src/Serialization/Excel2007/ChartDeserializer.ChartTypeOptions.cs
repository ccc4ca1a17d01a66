/*
 * Reads the chart elements that set type-specific options, such as gap width, bar direction, pie
 * splits, surface bands and bubble scale, onto the chart or series being built while a chart part
 * is loaded. Each handler casts the part manager to the chart part manager and looks up the
 * enclosing object of an expected type. When no such object is found, the handler returns and the
 * element is dropped. Value elements are read through the matching CT_ type's Read and attached at
 * once. Container elements are created empty, attached and then pushed, so the handlers for their
 * child elements can find them through Get; those child handlers need the container handler to
 * have run first.
 */
using System.Collections.Generic;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers;
namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
	internal partial class ChartDeserializer
	{
		public static void LoadGapWidth(XmlPartManagerBase partManager)
		{
			var om = partManager as ObjectModelChartPartManager;
			// Gap width can belong to any of four parent types, so the lookup takes the whole type
			// list and returns the parent through a common SetProperty interface; a single handler
			// then covers all four types without casting to each.
			var gapWidthSupportSetProperty = SerializationUtils.GetISupportSetPropertyImpl(om, new[] { typeof(CT_UpDownBars), typeof(CT_BarChart), typeof(CT_Bar3DChart), typeof(CT_OfPieChart) }, false);
			if (gapWidthSupportSetProperty == null)
				return;
			ushort gapWidth;
			// Read fills the unsigned 16-bit value, which is then wrapped in a new CT_GapAmount
			// and stored under the gap-width property id.
			CT_GapAmount.Read(om, out gapWidth);
			CT_GapAmount gamAmountObject = new CT_GapAmount { Val = gapWidth };
			gapWidthSupportSetProperty.SetProperty(ElementPropertyIds.ChartGapWidth, gamAmountObject);
		}

		public static void LoadUpBars(XmlPartManagerBase partManager)
		{
			var om = partManager as ObjectModelChartPartManager;
			var upDownBars = Get<CT_UpDownBars>(om, false);
			if (upDownBars == null)
				return;
			// The up-bar object starts empty and is pushed so that formatting elements nested
			// inside it attach to it. A second up-bars element under the same parent replaces the
			// first.
			CT_UpDownBar upBarsObject = new CT_UpDownBar();
			upDownBars.UpBars = upBarsObject;
			Push(om, upBarsObject);
		}

		public static void LoadDownBars(XmlPartManagerBase partManager)
		{
			var om = partManager as ObjectModelChartPartManager;
			var upDownBars = Get<CT_UpDownBars>(om, false);
			if (upDownBars == null)
				return;
			// Up and down bars share the CT_UpDownBar type, so only the property assigned here
			// separates them.
			CT_UpDownBar downBarsObject = new CT_UpDownBar();
			upDownBars.DownBars = downBarsObject;
			Push(om, downBarsObject);
		}

		public static void LoadRadarStyle(XmlPartManagerBase partManager)
		{
			var om = partManager as ObjectModelChartPartManager;
			var radarChart = Get<CT_RadarChart>(om, false);
			if (radarChart == null)
				return;
			ST_RadarStyle val;
			// Read yields the enum value, which gets its own CT_RadarStyle wrapper before being
			// set on the radar chart.
			CT_RadarStyle.Read(om, out val);
			CT_RadarStyle radarStyle = new CT_RadarStyle { Val = val };
			radarChart.RadarStyle = radarStyle;
		}

		public static void LoadScatterStyle(XmlPartManagerBase partManager)
		{
			var om = partManager as ObjectModelChartPartManager;
			var scatterChart = Get<CT_ScatterChart>(om, false);
			if (scatterChart == null)
				return;
			ST_ScatterStyle val;
			// Same pattern as the radar style, but for the scatter chart's ScatterStyle.
			CT_ScatterStyle.Read(om, out val);
			CT_ScatterStyle scatterStyle = new CT_ScatterStyle { Val = val };
			scatterChart.ScatterStyle = scatterStyle;
		}

		public static void LoadXVal(XmlPartManagerBase partManager)
		{
			var om = partManager as ObjectModelChartPartManager;
			// X values are accepted only under a scatter or bubble series; other series kinds are
			// not handled by this lookup.
			var axDataSourceSupportSetProperty =
				SerializationUtils.GetISupportSetPropertyImpl(om, new[] { typeof(CT_ScatterSer), typeof(CT_BubbleSer) },
															  false);
			if (axDataSourceSupportSetProperty == null)
				return;
			// X values use an axis data source, while LoadYVal builds a numeric data source. Both
			// are pushed so the reference or literal elements inside them attach to the right
			// object.
			CT_AxDataSource axDataSourceObject = new CT_AxDataSource();
			axDataSourceSupportSetProperty.SetProperty(ElementPropertyIds.ChartSerXValues, axDataSourceObject);
			Push(om, axDataSourceObject);
		}

		public static void LoadYVal(XmlPartManagerBase partManager)
		{
			var om = partManager as ObjectModelChartPartManager;
			var numDataSourceSupportSetProperty =
				SerializationUtils.GetISupportSetPropertyImpl(om, new[] { typeof(CT_ScatterSer), typeof(CT_BubbleSer) },
															  false);
			if (numDataSourceSupportSetProperty == null)
				return;
			CT_NumDataSource numDataSourceObject = new CT_NumDataSource();
			numDataSourceSupportSetProperty.SetProperty(ElementPropertyIds.ChartSerYValues, numDataSourceObject);
			Push(om, numDataSourceObject);
		}

		public static void LoadFirstSliceAng(XmlPartManagerBase partManager)
		{
			var om = partManager as ObjectModelChartPartManager;
			// The first-slice angle applies only to pie and doughnut charts; under any other
			// parent the lookup returns null and the value is not read.
			var firstSliceAngSupportSetProperty = SerializationUtils.GetISupportSetPropertyImpl(om, new[] { typeof(CT_PieChart), typeof(CT_DoughnutChart) }, false);
			if (firstSliceAngSupportSetProperty == null)
				return;
			ushort firstSliceAngVal;
			CT_FirstSliceAng.Read(om, out firstSliceAngVal);
			CT_FirstSliceAng firstSliceAngObject = new CT_FirstSliceAng { Val = firstSliceAngVal };
			firstSliceAngSupportSetProperty.SetProperty(ElementPropertyIds.ChartFirstSliceAng, firstSliceAngObject);
		}

		public static void LoadHoleSize(XmlPartManagerBase partManager)
		{
			var om = partManager as ObjectModelChartPartManager;
			var doughnutChart = Get<CT_DoughnutChart>(om, false);
			if (doughnutChart == null)
				return;
			// The hole size is held in a byte, so it stays in the range 0 to 255.
			byte val;
			CT_HoleSize.Read(om, out val);
			CT_HoleSize holeSize = new CT_HoleSize { Val = val };
			doughnutChart.HoleSize = holeSize;
		}

		public static void LoadBarDir(XmlPartManagerBase partManager)
		{
			var om = partManager as ObjectModelChartPartManager;
			// Bar direction is set the same way on both 2D and 3D bar charts through the property
			// id.
			var barDirSupportSetProperty = SerializationUtils.GetISupportSetPropertyImpl(om, new[] { typeof(CT_BarChart), typeof(CT_Bar3DChart) }, false);
			if (barDirSupportSetProperty == null)
				return;
			ST_BarDir val;
			CT_BarDir.Read(om, out val);
			CT_BarDir barDirObject = new CT_BarDir { Val = val };
			barDirSupportSetProperty.SetProperty(ElementPropertyIds.ChartBarDir, barDirObject);
		}

		public static void LoadOverlap(XmlPartManagerBase partManager)
		{
			var om = partManager as ObjectModelChartPartManager;
			var barChart = Get<CT_BarChart>(om, false);
			if (barChart == null)
				return;
			// Overlap is signed (sbyte), so negative values are kept. Only a 2D bar chart takes
			// it; under a 3D bar chart Get returns null and the element is skipped.
			sbyte overlapVal;
			CT_Overlap.Read(om, out overlapVal);
			CT_Overlap overlap = new CT_Overlap { Val = overlapVal };
			barChart.Overlap = overlap;
		}

		public static void LoadSerLines(XmlPartManagerBase partManager)
		{
			var om = partManager as ObjectModelChartPartManager;
			var serLinesSupportSetProperty =
				SerializationUtils.GetISupportSetPropertyImpl(om,
															  new[] { typeof(CT_BarChart), typeof(CT_OfPieChart) }, false);
			if (serLinesSupportSetProperty == null)
				return;
			CT_ChartLines serLinesObject = new CT_ChartLines();
			serLinesSupportSetProperty.SetProperty(ElementPropertyIds.ChartSerLines, serLinesObject);
			Push(om, serLinesObject);
		}

		public static void LoadShape(XmlPartManagerBase partManager)
		{
			var om = partManager as ObjectModelChartPartManager;
			var shapeSupportSetProperty =
				SerializationUtils.GetISupportSetPropertyImpl(om,
															  new[] { typeof(CT_BarSer), typeof(CT_Bar3DChart) }, false);
			if (shapeSupportSetProperty == null)
				return;
			ST_Shape val;
			CT_Shape_Chart.Read(om, out val);
			CT_Shape_Chart shapeObject = new CT_Shape_Chart { Val = val };
			shapeSupportSetProperty.SetProperty(ElementPropertyIds.ChartShape, shapeObject);
		}

		public static void LoadOfPieType(XmlPartManagerBase partManager)
		{
			var om = partManager as ObjectModelChartPartManager;
			var ofPieChart = Get<CT_OfPieChart>(om, false);
			if (ofPieChart == null)
				return;
			ST_OfPieType val;
			// Of-pie type, split type, split position and second-pie size all need a CT_OfPieChart
			// as the enclosing object.
			CT_OfPieType.Read(om, out val);
			CT_OfPieType ofPieType = new CT_OfPieType { Val = val };
			ofPieChart.OfPieType = ofPieType;
		}

		public static void LoadSplitType(XmlPartManagerBase partManager)
		{
			var om = partManager as ObjectModelChartPartManager;
			var ofPieChart = Get<CT_OfPieChart>(om, false);
			if (ofPieChart == null)
				return;
			ST_SplitType val;
			CT_SplitType.Read(om, out val);
			CT_SplitType splitType = new CT_SplitType { Val = val };
			ofPieChart.SplitType = splitType;
		}

		public static void LoadSplitPos(XmlPartManagerBase partManager)
		{
			var om = partManager as ObjectModelChartPartManager;
			var ofPieChart = Get<CT_OfPieChart>(om, false);
			if (ofPieChart == null)
				return;
			// Unlike the other value handlers, CT_Double.Read returns the element object directly,
			// with no out parameter.
			var splitPos = CT_Double.Read(om);
			ofPieChart.SplitPos = splitPos;
		}

		public static void LoadCustSplit(XmlPartManagerBase partManager)
		{
			var om = partManager as ObjectModelChartPartManager;
			var ofPieChart = Get<CT_OfPieChart>(om, false);
			if (ofPieChart == null)
				return;
			// The custom split is pushed so that LoadSecondPiePt, which looks for a CT_CustSplit,
			// finds this instance for each point element inside it.
			var custSplit = new CT_CustSplit();
			ofPieChart.CustSplit = custSplit.SecondPiePt;
			Push(om, custSplit);
		}

		public static void LoadSecondPieSize(XmlPartManagerBase partManager)
		{
			var om = partManager as ObjectModelChartPartManager;
			var ofPieChart = Get<CT_OfPieChart>(om, false);
			if (ofPieChart == null)
				return;
			ushort secondPieSize;
			// The second pie size is read as an unsigned 16-bit value and wrapped like the other
			// numeric options.
			CT_SecondPieSize.Read(om, out secondPieSize);
			CT_SecondPieSize secondPieSlizeObject = new CT_SecondPieSize { Val = secondPieSize };
			ofPieChart.SecondPieSize = secondPieSlizeObject;
		}

		public static void LoadSecondPiePt(XmlPartManagerBase partManager)
		{
			var om = partManager as ObjectModelChartPartManager;
			var custSplit = Get<CT_CustSplit>(om, false);
			if (custSplit == null)
				return;
			// Each second-pie-point element yields one unsigned integer, read in document order.
			var secondPiePt = CT_UnsignedInt.Read(om, false);
			// LoadCustSplit gives the split the same list the chart holds, so each point is
			// appended to the chart's list in document order.
			if (custSplit.SecondPiePt == null)
				custSplit.SecondPiePt = new List<CT_UnsignedInt>();
			custSplit.SecondPiePt.Add(secondPiePt);
		}

		public static void LoadWireframe(XmlPartManagerBase partManager)
		{
			var om = partManager as ObjectModelChartPartManager;
			var surfaceWireframeSupportSetProperty =
				SerializationUtils.GetISupportSetPropertyImpl(om,
															  new[] { typeof(CT_SurfaceChart), typeof(CT_Surface3DChart) }, false);
			if (surfaceWireframeSupportSetProperty == null)
				return;
			// Wireframe is read as a chart-namespace boolean and set through the property id on
			// either a 2D or a 3D surface chart.
			CT_Boolean wireframeObject = CT_Boolean.Read(om, ElementNamespaceContext.Chart);
			surfaceWireframeSupportSetProperty.SetProperty(ElementPropertyIds.ChartSurfaceWireframe, wireframeObject);
		}

		public static void LoadBandFmts(XmlPartManagerBase partManager)
		{
			var om = partManager as ObjectModelChartPartManager;
			var bandFmtsSupportSetProperty =
				SerializationUtils.GetISupportSetPropertyImpl(om,
															  new[] { typeof(CT_SurfaceChart), typeof(CT_Surface3DChart) }, false);
			if (bandFmtsSupportSetProperty == null)
				return;
			// The band list is created here because LoadBandFmt adds to it without a null check; a
			// band-fmt element arriving before this list exists would have no container to join.
			CT_BandFmts bandFmtsObject = new CT_BandFmts { BandFmt = new List<CT_BandFmt>() };
			bandFmtsSupportSetProperty.SetProperty(ElementPropertyIds.ChartBandFmts, bandFmtsObject);
			Push(om, bandFmtsObject);
		}

		public static void LoadBandFmt(XmlPartManagerBase partManager)
		{
			var om = partManager as ObjectModelChartPartManager;
			var bandFmts = Get<CT_BandFmts>(om, false);
			if (bandFmts == null)
				return;
			// Each band format is added to the list in the order it appears and then pushed, so
			// its nested elements attach to this entry rather than to the list.
			CT_BandFmt bandFmt = new CT_BandFmt();
			bandFmts.BandFmt.Add(bandFmt);
			Push(om, bandFmt);
		}

		public static void LoadBubbleScale(XmlPartManagerBase partManager)
		{
			var om = partManager as ObjectModelChartPartManager;
			var bubbleChart = Get<CT_BubbleChart>(om, false);
			if (bubbleChart == null)
				return;
			uint val;
			// Bubble scale is read as an unsigned 32-bit value.
			CT_BubbleScale.Read(om, out val);
			CT_BubbleScale bubbleScale = new CT_BubbleScale { Val = val };
			bubbleChart.BubbleScale = bubbleScale;
		}

		public static void LoadShowNegBubbles(XmlPartManagerBase partManager)
		{
			var om = partManager as ObjectModelChartPartManager;
			var bubbleChart = Get<CT_BubbleChart>(om, false);
			if (bubbleChart == null)
				return;
			// Read through the chart namespace context, as LoadWireframe does; the resulting
			// boolean object is assigned directly.
			var showNegBubbles = CT_Boolean.Read(om, ElementNamespaceContext.Chart);
			bubbleChart.ShowNegBubbles = showNegBubbles;
		}
	}
}
