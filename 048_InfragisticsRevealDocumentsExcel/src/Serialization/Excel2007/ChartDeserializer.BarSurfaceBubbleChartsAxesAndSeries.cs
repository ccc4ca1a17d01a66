/*
 * Builds the in-memory chart model while a chart part is read, with one static loader per element.
 * The plot-area loaders find the current CT_PlotArea with Get, create an empty chart, axis or
 * data-table object, attach it to the plot area and Push it. Once pushed, the object is the parent
 * that later loaders look up by type. LoadGrouping, LoadVaryColors and LoadSer find their owning
 * chart through a list of accepted chart types. They then set the value or series on that owner,
 * so a chart element has to be loaded before the elements nested in it.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
	internal partial class ChartDeserializer
	{
		#region LoadBarChart
		/// <summary>
		/// Creates a 2D bar chart in the current plot area; nothing is created or pushed when no
		/// plot area is found.
		/// </summary>
		public static void LoadBarChart( Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager )
		{
			var opm = partManager as Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartPartManager;

			var plotArea = Get<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_PlotArea>( opm, false );

			if ( plotArea == null )
				return;

            // The bar chart gets empty AxId, SerLines and ExtLst lists but no series list; its
            // series are attached later through SetProperty in TryLoad_CT_BarSer.
            var barChart = new Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_BarChart
            {
                AxId = new System.Collections.Generic.List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.CT_UnsignedInt>(),
                SerLines = new System.Collections.Generic.List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_ChartLines>(),
                ExtLst = new System.Collections.Generic.List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.CT_Extension>(),
            };

			// The plot area has two bar slots. The first bar chart read goes into BarChart and
			// every later one goes into BarChart2, so a third would replace the second there.
			// Charts below still keeps all of them.
			if ( plotArea.BarChart == null )
				plotArea.BarChart = barChart;
			else
				plotArea.BarChart2 = barChart;

			// Charts holds every chart of the plot area in reading order, whatever its type, next
			// to the typed slot set above.
			plotArea.Charts.Add( barChart );
			// Pushing the chart makes it the owner found by LoadGrouping, LoadVaryColors and
			// TryLoad_CT_BarSer for the elements read inside it.
			Push( opm, barChart );
		} 
		#endregion //LoadBarChart

		#region LoadBar3DChart
		/// <summary>
		/// Creates a 3D bar chart in the current plot area, or does nothing when there is no plot
		/// area.
		/// </summary>
		public static void LoadBar3DChart( Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager )
		{
			var opm = partManager as Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartPartManager;

			var plotArea = Get<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_PlotArea>( opm, false );

			if ( plotArea == null )
				return;

            var bar3DChart = new Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_Bar3DChart
            {
                AxId = new System.Collections.Generic.List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.CT_UnsignedInt>(),
                ExtLst = new System.Collections.Generic.List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.CT_Extension>()
            };

			// There is only one 3D bar slot, so a second 3D bar chart replaces the first here
			// while both stay in Charts.
			plotArea.Bar3DChart = bar3DChart;
			plotArea.Charts.Add( bar3DChart );
			Push( opm, bar3DChart );
		} 
		#endregion //LoadBar3DChart

		#region LoadOfPieChart
		
		/// <summary>
		/// Creates a bar-of-pie or pie-of-pie chart. Its CustSplit list is created empty so that
		/// split entries can be appended.
		/// </summary>
		public static void LoadOfPieChart( Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager )
		{
			var opm = partManager as Excel2007.XLSX.PartManagers.ObjectModelChartPartManager;

			var plotArea = Get<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_PlotArea>( opm, false );

			if ( plotArea == null )
				return;

            var ofpieChart = new Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_OfPieChart 
            {
                CustSplit = new System.Collections.Generic.List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.CT_UnsignedInt>(),
                ExtLst = new System.Collections.Generic.List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.CT_Extension>(),
                SerLines = new System.Collections.Generic.List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_ChartLines>()
            };

			// Fills OfPieChart first and then OfPieChart2. A third such chart gets neither slot,
			// yet it is still added to Charts and pushed, so its series and settings are still
			// read into it.
			if ( plotArea.OfPieChart == null )
				plotArea.OfPieChart = ofpieChart;
			else if ( plotArea.OfPieChart2 == null )
				plotArea.OfPieChart2 = ofpieChart;

			plotArea.Charts.Add( ofpieChart );
			Push( opm, ofpieChart );
		} 
		#endregion //LoadOfPieChart

		#region LoadSurfaceChart
		/// <summary>
		/// Creates a surface chart in the current plot area and makes it the current owner for its
		/// child elements.
		/// </summary>
		public static void LoadSurfaceChart( Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager )
		{
			var opm = partManager as Excel2007.XLSX.PartManagers.ObjectModelChartPartManager;

			var plotArea = Get<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_PlotArea>( opm, false );

			if ( plotArea == null )
				return;

            var surfaceChart = new Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_SurfaceChart
            {
                AxId = new System.Collections.Generic.List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.CT_UnsignedInt>(),
                ExtLst = new System.Collections.Generic.List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.CT_Extension>()
            };

			// Single slot: a later surface chart replaces this reference while Charts keeps both.
			plotArea.SurfaceChart = surfaceChart;
			plotArea.Charts.Add( surfaceChart );
			Push( opm, surfaceChart );
		} 
		#endregion //LoadSurfaceChart

		#region LoadSurface3DChart
		/// <summary>
		/// Creates a 3D surface chart in the current plot area, following the same sequence as
		/// LoadSurfaceChart.
		/// </summary>
		public static void LoadSurface3DChart( Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager )
		{
			var opm = partManager as Excel2007.XLSX.PartManagers.ObjectModelChartPartManager;

			var plotArea = Get<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_PlotArea>( opm, false );

			if ( plotArea == null )
				return;

            var surface3DChart = new Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_Surface3DChart
            {
                AxId = new System.Collections.Generic.List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.CT_UnsignedInt>(),
                ExtLst = new System.Collections.Generic.List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.CT_Extension>()
            };

			// Single slot: a later 3D surface chart replaces this reference, while Charts keeps
			// every one.
			plotArea.Surface3DChart = surface3DChart;
			plotArea.Charts.Add( surface3DChart );
			Push( opm, surface3DChart );
		} 
		#endregion //LoadSurface3DChart


		#region LoadBubbleChart
		/// <summary>
		/// Creates a bubble chart in the current plot area and pushes it as the owner of its
		/// series.
		/// </summary>
		public static void LoadBubbleChart( Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager )
		{
			var opm = partManager as Excel2007.XLSX.PartManagers.ObjectModelChartPartManager;

			var plotArea = Get<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_PlotArea>( opm, false );

			if ( plotArea == null )
				return;

            // Ser is created here because TryLoad_CT_BubbleSer appends to owner.Ser directly
            // instead of going through SetProperty.
            var bubbleChart = new Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_BubbleChart 
            {
                ExtLst = new System.Collections.Generic.List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.CT_Extension>(),
                Ser = new System.Collections.Generic.List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_BubbleSer>(),
                AxId = new System.Collections.Generic.List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.CT_UnsignedInt>()
            };

			plotArea.BubbleChart = bubbleChart;
			plotArea.Charts.Add( bubbleChart );
			Push( opm, bubbleChart );
		} 
		#endregion //LoadBubbleChart

		#region LoadValAx
		/// <summary>
		/// Creates a value axis. Like the other three axis loaders, it has no typed slot and only
		/// appends to the plot area's Axes list.
		/// </summary>
		public static void LoadValAx( Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager )
		{
			var opm = partManager as Excel2007.XLSX.PartManagers.ObjectModelChartPartManager;

			var plotArea = Get<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_PlotArea>( opm, false );

			if ( plotArea == null )
				return;

			var valAx = new Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_ValAx();

			// Axes keeps value, category, date and series axes together in the order they were
			// read; their kind is given only by their runtime type.
			plotArea.Axes.Add( valAx );
			Push( opm, valAx );
		} 
		#endregion //LoadValAx

		#region LoadCatAx
		/// <summary>
		/// Creates a category axis in the shared Axes list and pushes it so its child elements are
		/// read into it.
		/// </summary>
		public static void LoadCatAx( Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager )
		{
			var opm = partManager as Excel2007.XLSX.PartManagers.ObjectModelChartPartManager;

			var plotArea = Get<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_PlotArea>( opm, false );

			if ( plotArea == null )
				return;

			var catAx = new Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_CatAx();

			plotArea.Axes.Add( catAx );
			Push( opm, catAx );
		} 
		#endregion //LoadCatAx

		#region LoadDateAx
		/// <summary>
		/// Creates a date axis in the shared Axes list and pushes it so its child elements are read
		/// into it.
		/// </summary>
		public static void LoadDateAx( Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager )
		{
			var opm = partManager as Excel2007.XLSX.PartManagers.ObjectModelChartPartManager;

			var plotArea = Get<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_PlotArea>( opm, false );

			if ( plotArea == null )
				return;

			var dateAx = new Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_DateAx();

			plotArea.Axes.Add( dateAx );
			Push( opm, dateAx );
		} 
		#endregion //LoadDateAx

		#region LoadSerAx
		/// <summary>
		/// Creates a series axis in the shared Axes list and pushes it so its child elements are
		/// read into it.
		/// </summary>
		public static void LoadSerAx( Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager )
		{
			var opm = partManager as Excel2007.XLSX.PartManagers.ObjectModelChartPartManager;

			var plotArea = Get<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_PlotArea>( opm, false );

			if ( plotArea == null )
				return;

			var serAx = new Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_SerAx();

			plotArea.Axes.Add( serAx );
			Push( opm, serAx );
		} 
		#endregion //LoadSerAx

		#region LoadDTable
		/// <summary>
		/// Creates the plot area's data table. It goes into a single DTable property and into
		/// neither Charts nor Axes.
		/// </summary>
		public static void LoadDTable( Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager )
		{
			var opm = partManager as Excel2007.XLSX.PartManagers.ObjectModelChartPartManager;

			var plotArea = Get<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_PlotArea>( opm, false );

			if ( plotArea == null )
				return;

			var dTable = new Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_DTable();

			// A second data table would replace this one, because there is only one property.
			plotArea.DTable = dTable;
			Push( opm, dTable );
		} 
		#endregion //LoadDTable

		#region LoadGrouping
		/// <summary>
		/// Reads a grouping value for the chart being loaded. Bar charts use their own value type,
		/// ST_BarGrouping, and area and line charts share ST_Grouping, so the owner's type decides
		/// which reader runs.
		/// </summary>
		public static void LoadGrouping( Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager )
		{

			var opm = partManager as Excel2007.XLSX.PartManagers.ObjectModelChartPartManager;

			// Bar grouping

			var parentChartTypes = new System.Type[] { typeof( Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_BarChart ), 
				                                        typeof( Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_Bar3DChart ) };

			// Bar parents are looked up first. Only when neither bar type is found does the code
			// fall through to the area and line lookup.
			Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty iset = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SerializationUtils.GetISupportSetPropertyImpl( opm, parentChartTypes, false );

			if ( iset != null )
			{
				Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.ST_BarGrouping val;
				// Read fills val from the element being read through opm; the value is then
				// wrapped in a CT_BarGrouping for the owner.
				Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_BarGrouping.Read( opm, out val );

                var element = new Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_BarGrouping
                {
                    Val = val
                };

				// The owner decides through ElementPropertyIds.Grouping where the value goes, so
				// this code works for both bar chart types without knowing which one it has.
				iset.SetProperty( Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Grouping, element );
			}
			else
			{
				//Line, Area grouping

				parentChartTypes = new System.Type[] { 
					typeof( Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_AreaChart ), 
					typeof( Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_Area3DChart ), 
					typeof( Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_LineChart ), 
					typeof( Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_Line3DChart ) 
				};

				// Second lookup, over area, 3D area, line and 3D line charts.
				iset = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SerializationUtils.GetISupportSetPropertyImpl( opm, parentChartTypes, false );

				// With no bar, area or line owner, such as a grouping under a pie chart, the
				// element is dropped without being read.
				if ( iset == null )
					return;

				Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.ST_Grouping val2;
				// Same pattern as the bar branch, but with the shared ST_Grouping type.
				Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_Grouping.Read( opm, out val2 );

                var element2 = new Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_Grouping
                {
                    Val = val2
                };

				iset.SetProperty( Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Grouping, element2 );
			}
		} 
		#endregion //LoadGrouping

		#region LoadVaryColors
		/// <summary>
		/// Reads the varyColors flag and hands it to the owning chart.
		/// </summary>
		public static void LoadVaryColors( Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager )
		{
			var opm = partManager as Excel2007.XLSX.PartManagers.ObjectModelChartPartManager;

			// Accepts thirteen chart types. Surface, 3D surface and stock charts are not among
			// them, so varyColors under those charts is skipped by the early return below.
			var parentChartTypes = new System.Type[] { 
				typeof( Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_AreaChart ), 
				typeof( Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_Area3DChart ), 
				typeof( Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_LineChart ), 
				typeof( Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_Line3DChart ), 
				typeof( Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_RadarChart ),
				typeof( Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_ScatterChart ),
				typeof( Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_PieChart ),
				typeof( Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_Pie3DChart ),
				typeof( Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_DoughnutChart ),
				typeof( Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_BarChart ),
				typeof( Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_Bar3DChart ),
				typeof( Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_OfPieChart ),
				typeof( Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_BubbleChart )
			};

			Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty iset = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SerializationUtils.GetISupportSetPropertyImpl( opm, parentChartTypes, false );

			// No matching owner means the element is ignored and nothing is read from opm.
			if ( iset == null )
				return;

			// The flag is read as a CT_Boolean with the chart namespace context, then stored
			// through the generic VaryColors property id.
			var element = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.CT_Boolean.Read( opm, Infragistics.Reveal.Documents.Excel.Serialization.XLSX.ElementNamespaceContext.Chart );

			iset.SetProperty( Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.VaryColors, element );
		} 
		#endregion //LoadVaryColors

		#region LoadSer
		/// <summary>
		/// Creates the series object that matches the chart being loaded. The helpers are tried in
		/// a fixed order, and the first one that finds its owner type creates and pushes the
		/// series, so the rest are skipped.
		/// </summary>
		public static void LoadSer( Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager )
		{
			var opm = partManager as Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartPartManager;

			// Each TryLoad helper returns false without side effects when it finds no owner, which
			// lets the chain move on to the next chart family.
			if ( TryLoad_CT_AreaSer( opm ) )
				return;

			if ( TryLoad_CT_BarSer( opm ) )
				return;

			if ( TryLoad_CT_BubbleSer( opm ) )
				return;

			if ( TryLoad_CT_LineSer( opm ) )
				return;

			if ( TryLoad_CT_PieSer( opm ) )
				return;

			if ( TryLoad_CT_RadarSer( opm ) )
				return;

			if ( TryLoad_CT_ScatterSer( opm ) )
				return;

			// Last attempt; its result is ignored because there is nothing left to try, so a
			// series under an unmatched parent creates nothing.
			TryLoad_CT_SurfaceSer( opm );
		} 

		#region TryLoad_CT_AreaSer
		/// <summary>
		/// Creates an area series when the owner is a 2D or 3D area chart and returns whether it
		/// did.
		/// </summary>
		private static bool TryLoad_CT_AreaSer( Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase pm )
		{
			var parentChartTypes = new System.Type[] { 
				typeof( Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_AreaChart ), 
				typeof( Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_Area3DChart ) 
			};

			// The lookup takes either of the two area types, so the result is used through the
			// ISupportSetProperty interface instead of a concrete chart class.
			Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty owner = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SerializationUtils.GetISupportSetPropertyImpl( pm, parentChartTypes, false );

			if ( owner == null )
				return false;

            // Area series get DPt, Trendline, ErrBars and ExtLst lists. ParentChart keeps a
            // back-reference to the owner cast as IChart.
            var ser = new Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_AreaSer
            {
                DPt = new System.Collections.Generic.List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_DPt>(),
                Trendline = new System.Collections.Generic.List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_Trendline>(),
                ErrBars = new System.Collections.Generic.List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_ErrBars>(),
                ExtLst = new System.Collections.Generic.List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.CT_Extension>(),
                ParentChart = owner as Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.IChart
            };

			// The owner decides where the series is stored, which is how one helper can serve both
			// area chart types.
			owner.SetProperty( Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Ser, ser );
			// Pushing the series makes it the parent for the data points, trendlines and other
			// elements read inside it.
			Push( pm, ser );

			return true;
		} 
		#endregion //TryLoad_CT_AreaSer

		#region TryLoad_CT_BarSer
		/// <summary>
		/// Creates a bar series under a 2D or 3D bar chart, following the same steps as the area
		/// helper.
		/// </summary>
		private static bool TryLoad_CT_BarSer( Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase pm )
		{
			var parentChartTypes = new System.Type[] { 
				typeof( Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_BarChart ), 
				typeof( Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_Bar3DChart ) 
			};

			Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty owner = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SerializationUtils.GetISupportSetPropertyImpl( pm, parentChartTypes, false );

			if ( owner == null )
				return false;

            // Unlike the area series, the bar series gets no ErrBars list here; it gets DPt,
            // ExtLst and Trendline only.
            var ser = new Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_BarSer
            {
                DPt = new System.Collections.Generic.List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_DPt>(),
                ExtLst = new System.Collections.Generic.List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.CT_Extension>(),
                Trendline = new System.Collections.Generic.List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_Trendline>(),
                ParentChart = owner as Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.IChart
            };

			owner.SetProperty( Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Ser, ser );
			Push( pm, ser );

			return true;
		} 
		#endregion //TryLoad_CT_BarSer

		#region TryLoad_CT_BubbleSer
		/// <summary>
		/// Creates a bubble series. There is only one owner type, so a typed Get is used instead of
		/// a type list.
		/// </summary>
		private static bool TryLoad_CT_BubbleSer( Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase pm )
		{
			// With the concrete CT_BubbleChart available, the series can be added to its list
			// directly and ParentChart needs no cast.
			var owner = Get<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_BubbleChart>( pm, false );

			if ( owner == null )
				return false;

            var ser = new Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_BubbleSer
            {
                DPt = new System.Collections.Generic.List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_DPt>(),
                ExtLst = new System.Collections.Generic.List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.CT_Extension>(),
                Trendline = new System.Collections.Generic.List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_Trendline>(),
                ErrBars = new System.Collections.Generic.List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_ErrBars>(),
                ParentChart = owner
            };

			// Relies on the Ser list that LoadBubbleChart creates.
			owner.Ser.Add( ser );
			Push( pm, ser );

			return true;
		} 
		#endregion //TryLoad_CT_BubbleSer

		#region TryLoad_CT_LineSer
		/// <summary>
		/// Creates a line series under a 2D or 3D line chart or under a stock chart.
		/// </summary>
		private static bool TryLoad_CT_LineSer( Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase pm )
		{
			// Stock charts are accepted here, so their series are read as line series.
			var parentChartTypes = new System.Type[] { 
				typeof( Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_LineChart ), 
				typeof( Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_Line3DChart ),
				typeof( Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_StockChart)
			};

			// Any of the three owner types is handled through ISupportSetProperty, with the series
			// stored by the owner.
			Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty owner = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SerializationUtils.GetISupportSetPropertyImpl( pm, parentChartTypes, false );

			if ( owner == null )
				return false;

            // Line series get DPt, ExtLst and Trendline lists, but no ErrBars list.
            var ser = new Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_LineSer
            {
                DPt = new System.Collections.Generic.List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_DPt>(),
                ExtLst = new System.Collections.Generic.List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.CT_Extension>(),
                Trendline = new System.Collections.Generic.List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_Trendline>(),
                ParentChart = owner as Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.IChart
            };

			owner.SetProperty( Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Ser, ser );
			Push( pm, ser );

			return true;
		} 
		#endregion //TryLoad_CT_LineSer

		#region TryLoad_CT_PieSer
		/// <summary>
		/// Creates a pie series under any of four pie-like charts: pie, 3D pie, doughnut, and
		/// bar-of-pie or pie-of-pie.
		/// </summary>
		private static bool TryLoad_CT_PieSer( Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase pm )
		{
			// Because of the order in LoadSer, these four types are reached only after the area,
			// bar, bubble and line lookups have all returned false.
			var parentChartTypes = new System.Type[] { 
				typeof( Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_PieChart ), 
				typeof( Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_Pie3DChart ),
				typeof( Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_DoughnutChart ),
				typeof( Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_OfPieChart )
			};

			Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty owner = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SerializationUtils.GetISupportSetPropertyImpl( pm, parentChartTypes, false );

			if ( owner == null )
				return false;

            // Pie series get only DPt and ExtLst lists; no trendline or error-bar lists are
            // created.
            var ser = new Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_PieSer
            {
                DPt = new System.Collections.Generic.List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_DPt>(),
                ExtLst = new System.Collections.Generic.List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.CT_Extension>(),
                ParentChart = owner as Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.IChart
            };

			// The owner stores the series through the generic Ser property id, so one helper
			// serves all four pie-like types.
			owner.SetProperty( Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Ser, ser );
			Push( pm, ser );

			return true;
		} 
		#endregion //TryLoad_CT_PieSer

		#region TryLoad_CT_RadarSer
		/// <summary>
		/// Creates a radar series, looking up the single owner type with a typed Get as the bubble
		/// helper does.
		/// </summary>
		private static bool TryLoad_CT_RadarSer( Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase pm )
		{
			var owner = Get<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_RadarChart>( pm, false );

			if ( owner == null )
				return false;

            var ser = new Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_RadarSer
            {
                DPt = new System.Collections.Generic.List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_DPt>(),
                ExtLst = new System.Collections.Generic.List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.CT_Extension>(),
                ParentChart = owner
            };

			// Appends straight to the radar chart's Ser list and then pushes the series, so the
			// elements inside it are read into it.
			owner.Ser.Add( ser );
			Push( pm, ser );

			return true;
		} 
		#endregion //TryLoad_CT_RadarSer

		#endregion //LoadSer
	}
}
