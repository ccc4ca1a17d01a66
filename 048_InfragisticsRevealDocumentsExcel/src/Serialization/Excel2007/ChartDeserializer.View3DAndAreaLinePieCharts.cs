/*
 * These static handlers build the chart object model while chart XML is read. Each one casts the
 * part manager to ObjectModelChartPartManager and looks up the object the element belongs to,
 * either with Get for one type or with SerializationUtils.GetISupportSetPropertyImpl for a list of
 * types, and returns without doing anything when none is found. Value handlers read one value and
 * store it on that owner: view 3D angles and percentages, surface thickness, picture option flags
 * and the data label separator. Container handlers create an object, attach it to its owner, add
 * chart groups to plotArea.Charts, and Push the object so handlers for its child elements can find
 * it. A child handler therefore takes effect only after its container's handler has pushed the
 * container.
 */
using System;
using System.Collections.Generic;

using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers;
using XLSX = Infragistics.Reveal.Documents.Excel.Serialization.XLSX;
using DML = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;
using Chart = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
	internal partial class ChartDeserializer
	{
		#region Public Methods
		#region Static Methods
		/// <summary>
		/// The separator is stored as the element's text, without parsing, through the generic
		/// SetProperty route rather than a typed property.
		/// </summary>
		public static void LoadSeparator( XmlPartManagerBase partManager )
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;
			// A separator can belong to a single data label or to a data labels collection, so the
			// lookup gets both types and sets the property on whichever owner it returns.
			Type[] types = new Type[] { typeof( Chart.CT_DLbl ), typeof( Chart.CT_DLbls ) };
			ISupportSetProperty setPropertyObject = Serialization.XLSX.SerializationUtils.GetISupportSetPropertyImpl( chartPartManager, types, false );
			if ( setPropertyObject == null )
				return;

			string separatorText = chartPartManager.XmlReadManager.CurrentElementValue;
			setPropertyObject.SetProperty( ElementPropertyIds.DataLabelSeparator, separatorText );
		}
        /// <summary>
        /// Rotation about the X axis is read as a signed byte (-128 to 127), so negative tilts are
        /// kept, unlike RotY, HPercent and DepthPercent, which are read as ushort.
        /// </summary>
        public static void LoadRotX( XmlPartManagerBase partManager )
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;
			var view3D = Get<Chart.CT_View3D>( chartPartManager, false );
			if ( view3D == null )
				return;
			sbyte val;
			// Read fills val through the out parameter, and the value is then wrapped in a new
			// CT_RotX so that view3D holds an element object rather than a bare number.
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_RotX.Read( chartPartManager, out val );
			var item = new DML.Chart.CT_RotX() { Val = val };
			view3D.RotX = item;
		}
        /// <summary>
        /// Height percentage is read as a ushort and wrapped in a CT_HPercent. It is dropped when
        /// no CT_View3D has been pushed.
        /// </summary>
        public static void LoadHPercent( XmlPartManagerBase partManager )
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;
			var view3D = Get<Chart.CT_View3D>( chartPartManager, false );
			if ( view3D == null )
				return;
			ushort val;
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_HPercent.Read( chartPartManager, out val );
			var item = new DML.Chart.CT_HPercent() { Val = val };
			view3D.HPercent = item;
		}
        /// <summary>
        /// Rotation about the Y axis is read as an unsigned 16-bit value (0 to 65535) and stored as
        /// a new CT_RotY on the current view.
        /// </summary>
        public static void LoadRotY( XmlPartManagerBase partManager )
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;
			var view3D = Get<Chart.CT_View3D>( chartPartManager, false );
			if ( view3D == null )
				return;
			ushort val;
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_RotY.Read( chartPartManager, out val );
			var item = new DML.Chart.CT_RotY() { Val = val };
			view3D.RotY = item;
		}
        /// <summary>
        /// Depth percentage follows the same read, wrap and assign pattern as HPercent.
        /// </summary>
        public static void LoadDepthPercent( XmlPartManagerBase partManager )
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;
			var view3D = Get<Chart.CT_View3D>( chartPartManager, false );
			if ( view3D == null )
				return;
			ushort val;
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_DepthPercent.Read( chartPartManager, out val );
			var item = new DML.Chart.CT_DepthPercent() { Val = val };
			view3D.DepthPercent = item;
		}
        /// <summary>
        /// The right-angle-axes flag is read straight into a CT_Boolean in the Chart namespace
        /// context, so no wrapper object is built here.
        /// </summary>
        public static void LoadRAngAx( XmlPartManagerBase partManager )
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;
			var view3D = Get<Chart.CT_View3D>( chartPartManager, false );
			if ( view3D == null )
				return;
			Serialization.XLSX.CT_Boolean val = Serialization.XLSX.CT_Boolean.Read( chartPartManager,  Serialization.XLSX.ElementNamespaceContext.Chart );
			view3D.RAngAx = val;
		}
        /// <summary>
        /// Perspective is read as a byte (0 to 255). The other numeric view3D handlers read a wider
        /// type.
        /// </summary>
        public static void LoadPerspective( XmlPartManagerBase partManager )
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;
			var view3D = Get<Chart.CT_View3D>( chartPartManager, false );
			if ( view3D == null )
				return;
			byte val;
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_Perspective.Read( chartPartManager, out val );
			var item = new DML.Chart.CT_Perspective() { Val = val };
			view3D.Perspective = item;
		}
        /// <summary>
        /// Thickness belongs only to a surface (floor, side wall or back wall). CT_UnsignedInt.Read
        /// is called with false, and its result is assigned as returned.
        /// </summary>
        public static void LoadThickness( XmlPartManagerBase partManager )
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;
			var surface = Get<Chart.CT_Surface>( chartPartManager, false );
			if ( surface == null )
				return;
			var val = Serialization.XLSX.CT_UnsignedInt.Read( chartPartManager, false );
			surface.Thickness = val;
		}
        /// <summary>
        /// Picture options can belong to a surface, an area series, a data point or a bar series,
        /// so the owner is found through the multi-type lookup and set by property id.
        /// </summary>
        public static void LoadPictureOptions( XmlPartManagerBase partManager )
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;
			Type[] types = new Type[] { typeof( Chart.CT_Surface ), typeof( Chart.CT_AreaSer ), typeof( Chart.CT_DPt ), typeof( Chart.CT_BarSer ) };
			ISupportSetProperty setPropertyObject = Serialization.XLSX.SerializationUtils.GetISupportSetPropertyImpl( chartPartManager, types, false );
			if ( setPropertyObject == null )
				return;

			var item = new DML.Chart.CT_PictureOptions();
			// The object is attached to its owner before it is filled. The child handlers then
			// change the same instance that the owner already refers to.
			setPropertyObject.SetProperty( ElementPropertyIds.PictureOptions, item );
			// Pushing makes this instance the one that LoadApplyToFront, LoadApplyToSides,
			// LoadApplyToEnd, LoadPictureFormat and LoadPictureStackUnit find through
			// Get<CT_PictureOptions>.
			Push( chartPartManager, item );
		}
        /// <summary>
        /// Each of the next five handlers needs a pushed CT_PictureOptions and silently ignores its
        /// element otherwise.
        /// </summary>
        public static void LoadApplyToFront( XmlPartManagerBase partManager )
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;
			var pictureOptions = Get<Chart.CT_PictureOptions>( chartPartManager, false );
			if ( pictureOptions == null )
				return;
			Serialization.XLSX.CT_Boolean val = Serialization.XLSX.CT_Boolean.Read( chartPartManager,  Serialization.XLSX.ElementNamespaceContext.Chart );
			pictureOptions.ApplyToFront = val;
		}
        public static void LoadApplyToSides( XmlPartManagerBase partManager )
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;
			var pictureOptions = Get<Chart.CT_PictureOptions>( chartPartManager, false );
			if ( pictureOptions == null )
				return;
			Serialization.XLSX.CT_Boolean val = Serialization.XLSX.CT_Boolean.Read( chartPartManager, Serialization.XLSX.ElementNamespaceContext.Chart );
			pictureOptions.ApplyToSides = val;
		}
        public static void LoadApplyToEnd( XmlPartManagerBase partManager )
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;
			var pictureOptions = Get<Chart.CT_PictureOptions>( chartPartManager, false );
			if ( pictureOptions == null )
				return;
			Serialization.XLSX.CT_Boolean val = Serialization.XLSX.CT_Boolean.Read( chartPartManager, Serialization.XLSX.ElementNamespaceContext.Chart );
			pictureOptions.ApplyToEnd = val;
		}
        /// <summary>
        /// The picture format is read as an ST_PictureFormat enumeration value and then wrapped in
        /// a CT_PictureFormat.
        /// </summary>
        public static void LoadPictureFormat( XmlPartManagerBase partManager )
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;
			var pictureOptions = Get<Chart.CT_PictureOptions>( chartPartManager, false );
			if ( pictureOptions == null )
				return;
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.ST_PictureFormat val;
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_PictureFormat.Read( chartPartManager, out val );
			var item = new DML.Chart.CT_PictureFormat() { Val = val };
			pictureOptions.PictureFormat = item;
		}
        /// <summary>
        /// The stack unit is read as a double. It is the only picture option here held as a
        /// floating-point value.
        /// </summary>
        public static void LoadPictureStackUnit( XmlPartManagerBase partManager )
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;
			var pictureOptions = Get<Chart.CT_PictureOptions>( chartPartManager, false );
			if ( pictureOptions == null )
				return;
			double val;
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_PictureStackUnit.Read( chartPartManager, out val );
			var item = new DML.Chart.CT_PictureStackUnit() { Val = val };
			pictureOptions.PictureStackUnit = item;
		}
        /// <summary>
        /// The plot area has two slots for area charts. The first area chart read goes into
        /// AreaChart and the second into AreaChart2.
        /// </summary>
        public static void LoadAreaChart( XmlPartManagerBase partManager )
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;
			var plotArea = Get<DML.Chart.CT_PlotArea>( chartPartManager, false );
			if ( plotArea == null )
				return;
			// AxId and ExtLst start as empty lists, so handlers for later axis id and extension
			// elements can append to them without null checks.
			var areaChart = new DML.Chart.CT_AreaChart() { AxId = new List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.CT_UnsignedInt>(), ExtLst = new List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.CT_Extension>() };

			// Slot choice example: with AreaChart null, the chart goes into AreaChart. On the next
			// call AreaChart is set, so the chart goes into AreaChart2, and any later one also
			// takes AreaChart2.
			if ( plotArea.AreaChart == null )
				plotArea.AreaChart = areaChart;
			else
				plotArea.AreaChart2 = areaChart;
			// Charts receives every chart group in reading order, whichever slot it was given.
			plotArea.Charts.Add( areaChart );
			// Pushing the chart group lets later series, grouping and axis id handlers find it as
			// their owner.
			Push( chartPartManager, areaChart );
		}
        /// <summary>
        /// The plot area has one slot for a 3D area chart, so it is assigned directly with no null
        /// check.
        /// </summary>
        public static void LoadArea3DChart( XmlPartManagerBase partManager )
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;
			var plotArea = Get<DML.Chart.CT_PlotArea>( chartPartManager, false );
			if ( plotArea == null )
				return;
			var area3DChart = new DML.Chart.CT_Area3DChart() { AxId = new List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.CT_UnsignedInt>(), ExtLst = new List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.CT_Extension>() };
			plotArea.Area3DChart = area3DChart;
			plotArea.Charts.Add( area3DChart );
			Push( chartPartManager, area3DChart );
		}
        public static void LoadLineChart( XmlPartManagerBase partManager )
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;
			var plotArea = Get<DML.Chart.CT_PlotArea>( chartPartManager, false );
			if ( plotArea == null )
				return;
			var lineChart = new DML.Chart.CT_LineChart() { AxId = new List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.CT_UnsignedInt>(), ExtLst = new List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.CT_Extension>() };

			// Line charts use the same two-slot rule as area charts: LineChart first, then
			// LineChart2.
			if ( plotArea.LineChart == null )
				plotArea.LineChart = lineChart;
			else
				plotArea.LineChart2 = lineChart;
			plotArea.Charts.Add( lineChart );
			Push( chartPartManager, lineChart );
		}
        /// <summary>
        /// 3D line charts, like 3D area charts, have a single slot that is assigned directly.
        /// </summary>
        public static void LoadLine3DChart( XmlPartManagerBase partManager )
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;
			var plotArea = Get<DML.Chart.CT_PlotArea>( chartPartManager, false );
			if ( plotArea == null )
				return;
			var line3DChart = new DML.Chart.CT_Line3DChart() { AxId = new List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.CT_UnsignedInt>(), ExtLst = new List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.CT_Extension>() };
			plotArea.Line3DChart = line3DChart;
			plotArea.Charts.Add( line3DChart );
			Push( chartPartManager, line3DChart );
		}
        public static void LoadStockChart( XmlPartManagerBase partManager )
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;
			var plotArea = Get<DML.Chart.CT_PlotArea>( chartPartManager, false );
			if ( plotArea == null )
				return;
			// Besides AxId and ExtLst, the stock chart starts with an empty Ser list of line
			// series, so series handlers can add to it right away.
			var stockChart = new DML.Chart.CT_StockChart() { AxId = new List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.CT_UnsignedInt>(), Ser = new List<DML.Chart.CT_LineSer>(), ExtLst = new List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.CT_Extension>() };
			plotArea.StockChart = stockChart;
			plotArea.Charts.Add( stockChart );
			Push( chartPartManager, stockChart );
		}
        /// <summary>
        /// Radar charts have four slots, RadarChart through RadarChart4, which are filled in order.
        /// </summary>
        public static void LoadRadarChart( XmlPartManagerBase partManager )
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;
			var plotArea = Get<DML.Chart.CT_PlotArea>( chartPartManager, false );
			if ( plotArea == null )
				return;
			var radarChart = new DML.Chart.CT_RadarChart() { Ser = new List<DML.Chart.CT_RadarSer>(), AxId = new List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.CT_UnsignedInt>(), ExtLst = new List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.CT_Extension>() };

			// Each call takes the first empty slot. A fifth radar chart finds all four slots set
			// and is placed in none of them, but it is still added to Charts and pushed below.
			if ( plotArea.RadarChart == null )
				plotArea.RadarChart = radarChart;
			else if ( plotArea.RadarChart2 == null )
				plotArea.RadarChart2 = radarChart;
			else if ( plotArea.RadarChart3 == null )
				plotArea.RadarChart3 = radarChart;
			else if ( plotArea.RadarChart4 == null )
				plotArea.RadarChart4 = radarChart;

			plotArea.Charts.Add( radarChart );
			Push( chartPartManager, radarChart );
		}
        public static void LoadScatterChart( XmlPartManagerBase partManager )
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;
			var plotArea = Get<DML.Chart.CT_PlotArea>( chartPartManager, false );
			if ( plotArea == null )
				return;
			// The scatter chart creates its Ser list up front, just as the radar and stock charts
			// do.
			var scatterChart = new DML.Chart.CT_ScatterChart() { AxId = new List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.CT_UnsignedInt>(), ExtLst = new List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.CT_Extension>(), Ser = new List<DML.Chart.CT_ScatterSer>() };

			// Scatter charts use the same four-slot cascade as radar charts.
			if ( plotArea.ScatterChart == null )
				plotArea.ScatterChart = scatterChart;
			else if ( plotArea.ScatterChart2 == null )
				plotArea.ScatterChart2 = scatterChart;
			else if ( plotArea.ScatterChart3 == null )
				plotArea.ScatterChart3 = scatterChart;
			else if ( plotArea.ScatterChart4 == null )
				plotArea.ScatterChart4 = scatterChart;

			plotArea.Charts.Add( scatterChart );
			Push( chartPartManager, scatterChart );
		}
        public static void LoadPieChart( XmlPartManagerBase partManager )
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;
			var plotArea = Get<DML.Chart.CT_PlotArea>( chartPartManager, false );
			if ( plotArea == null )
				return;
			// Only ExtLst is created for the pie chart. No AxId or Ser list is set up here.
			var pieChart = new DML.Chart.CT_PieChart() { ExtLst = new List<Serialization.XLSX.CT_Extension>() };

			// Pie charts have two slots. A third pie chart is placed in neither slot but is still
			// added to Charts.
			if ( plotArea.PieChart == null )
				plotArea.PieChart = pieChart;
			else if ( plotArea.PieChart2 == null )
				plotArea.PieChart2 = pieChart;
			plotArea.Charts.Add( pieChart );
			Push( chartPartManager, pieChart );
		}
        public static void LoadPie3DChart( XmlPartManagerBase partManager )
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;
			var plotArea = Get<DML.Chart.CT_PlotArea>( chartPartManager, false );
			if ( plotArea == null )
				return;
			// The 3D pie chart is created with no lists and fills its single slot directly.
			var pie3DChart = new DML.Chart.CT_Pie3DChart();

			plotArea.Pie3DChart = pie3DChart;
			plotArea.Charts.Add( pie3DChart );
			Push( chartPartManager, pie3DChart );
		}
        public static void LoadDoughnutChart( XmlPartManagerBase partManager )
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;
			var plotArea = Get<DML.Chart.CT_PlotArea>( chartPartManager, false );
			if ( plotArea == null )
				return;
			// The doughnut chart is created with no lists, and like pie charts it has two slots,
			// DoughnutChart and DoughnutChart2.
			var doughnutChart = new DML.Chart.CT_DoughnutChart();

			if ( plotArea.DoughnutChart == null )
				plotArea.DoughnutChart = doughnutChart;
			else if ( plotArea.DoughnutChart2 == null )
				plotArea.DoughnutChart2 = doughnutChart;
			plotArea.Charts.Add( doughnutChart );
			// After this push, child elements of the doughnut group, such as its series, find this
			// doughnut as their owner.
			Push( chartPartManager, doughnutChart );
		}
		#endregion //Static Methods
		#endregion //Public Methods
	}
}
