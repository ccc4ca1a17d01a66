/*
 * These handlers fill the chart object model while chart XML is read. Each one finds a suitable
 * owner object through the part manager, reads the current element with the matching CT_ type's
 * Read method, and attaches the value to that owner. Handlers for elements that have children
 * (pivot format, marker, data label) create the child, attach it and push it onto the manager.
 * Handlers for the nested elements then find that child through Get or GetISupportSetPropertyImpl,
 * so they depend on the parent's handler having run first. When no owner is found, a handler
 * returns without reading, and the element's value is dropped.
 */
using System;
using System.Linq;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
    partial class ChartDeserializer
	{
		/// <summary>
		/// Reads the layout-mode enum through an out parameter, wraps it in a new CT_LayoutMode and
		/// stores it as HMode on the manual layout being built.
		/// </summary>
		public static void LoadHMode(XmlPartManagerBase partManager)
		{
			var chartsPartManager = partManager as ObjectModelChartPartManager;
			// A null result means no manual layout is available to own the value, so the method
			// returns before reading anything.
			var manualLayout = chartsPartManager.Get<CT_ManualLayout>( false);
			if ( manualLayout == null ) return;

			ST_LayoutMode val_Item;
			CT_LayoutMode.Read(chartsPartManager, out val_Item);
			CT_LayoutMode obj = new CT_LayoutMode() { Val = val_Item };
            manualLayout.HMode = obj;
		}

		/// <summary>
		/// LoadX, LoadY, LoadW and LoadH differ only in the target member: each reads one CT_Double
		/// and assigns it to the matching position or size field of the manual layout.
		/// </summary>
		public static void LoadX(XmlPartManagerBase partManager)
		{
			var chartsPartManager = partManager as ObjectModelChartPartManager;
			var manualLayout = chartsPartManager.Get<CT_ManualLayout>( false);
			if ( manualLayout == null ) return;

			CT_Double obj = CT_Double.Read(chartsPartManager);
            manualLayout.X = obj;
		}

		/// <summary>
		/// Same pattern as LoadX, storing the value in Y.
		/// </summary>
		public static void LoadY(XmlPartManagerBase partManager)
		{
			var chartsPartManager = partManager as ObjectModelChartPartManager;
			var manualLayout = chartsPartManager.Get<CT_ManualLayout>( false);
			if ( manualLayout == null ) return;

			CT_Double obj = CT_Double.Read(chartsPartManager);
            manualLayout.Y = obj;
		}

		public static void LoadW(XmlPartManagerBase partManager)
		{
			var chartsPartManager = partManager as ObjectModelChartPartManager;
			var manualLayout = chartsPartManager.Get<CT_ManualLayout>( false);
			if ( manualLayout == null ) return;

			CT_Double obj = CT_Double.Read(chartsPartManager);
            manualLayout.W = obj;
		}

		/// <summary>
		/// Same pattern as LoadX, storing the value in H.
		/// </summary>
		public static void LoadH(XmlPartManagerBase partManager)
		{
			var chartsPartManager = partManager as ObjectModelChartPartManager;
			var manualLayout = chartsPartManager.Get<CT_ManualLayout>( false);
			if ( manualLayout == null ) return;

			CT_Double obj = CT_Double.Read(chartsPartManager);
            manualLayout.H = obj;
		}

        /// <summary>
        /// Appends a new empty CT_PivotFmt to the pivot-format collection and pushes it, so nested
        /// idx, marker and dLbl elements find it as their owner, since CT_PivotFmt appears in those
        /// handlers' type lists.
        /// </summary>
        public static void LoadPivotFmt(XmlPartManagerBase partManager)
        {
            var _om = partManager as ObjectModelChartPartManager;
            var ct_pivotFmts = _om.Get<CT_PivotFmts>( false);

            if ( ct_pivotFmts == null)
                return ;

            CT_PivotFmt child = new CT_PivotFmt();
            ct_pivotFmts.PivotFmt.Add(child);
            // The push must follow the Add. Without it, the nested handlers would not see this
            // pivot format and would attach their values elsewhere or drop them.
            _om.Push( child);
        }

		/// <summary>
		/// The idx element is shared by many owners. Its unsigned value goes to the object that
		/// GetISupportSetPropertyImpl finds among the listed types, under the Index property id.
		/// </summary>
		public static void LoadIdx(XmlPartManagerBase partManager)
		{
			var chartsPartManager = partManager as ObjectModelChartPartManager;

            // This list decides where idx is accepted. A new owner type must be added here and
            // must handle ElementPropertyIds.Index in its SetProperty.
            var isSetPropImpl = SerializationUtils.GetISupportSetPropertyImpl( chartsPartManager, new [] {typeof(CT_PivotFmt), typeof(CT_DLbl), typeof(CT_AreaSer), typeof(CT_DPt), typeof(CT_LineSer), typeof(CT_RadarSer), typeof(CT_ScatterSer), typeof(CT_PieSer), typeof(CT_BarSer), typeof(CT_SurfaceSer), typeof(CT_BandFmt), typeof(CT_BubbleSer), typeof(CT_LegendEntry)}, false);

            if (isSetPropImpl == null) return;

			CT_UnsignedInt unsignedInt = CT_UnsignedInt.Read(chartsPartManager, false);
            isSetPropImpl.SetProperty(ElementPropertyIds.Index, unsignedInt);
		}

        /// <summary>
        /// A marker element is read in one of two forms. Under a CT_LineChart it may be a plain
        /// boolean, which is stored in MarkerAsBoolean with no object pushed. In every other case a
        /// CT_Marker_Chart is created, attached and pushed so LoadSymbol and LoadSize can fill it.
        /// </summary>
        public static void LoadMarker(XmlPartManagerBase partManager) 
        {
            var chartsPartManager = partManager as ObjectModelChartPartManager;

            var isSetPropImpl = SerializationUtils.GetISupportSetPropertyImpl ( chartsPartManager, new [] {typeof(CT_PivotFmt), typeof(CT_DPt), typeof(CT_LineSer), typeof(CT_LineChart), typeof(CT_RadarSer), typeof(CT_ScatterSer)}, false);

            if (isSetPropImpl == null) return;

            var isLineChart = isSetPropImpl as CT_LineChart;

            if (isLineChart != null)
            {
                bool val = false;
                // If ReadBoolean returns false, control falls through to the object form below,
                // even when the owner is a line chart.
                if (CT_Marker_Chart.ReadBoolean(chartsPartManager, out val))
                {
                    isLineChart.MarkerAsBoolean = val;
                    // Returning here means no marker object is pushed for this element.
                    return;
                }
            }
            var marker = new CT_Marker_Chart();
            isSetPropImpl.SetProperty( ElementPropertyIds.CT_Marker_Chart, marker);
            chartsPartManager.Push ( marker);
        }

        /// <summary>
        /// Creates a data label under a pivot format or a data-label collection and pushes it. The
        /// idx, delete, numFmt, dLblPos and show* handlers can then target it, since CT_DLbl
        /// appears in their type lists.
        /// </summary>
        public static void LoadDLbl(XmlPartManagerBase partManager)
        {
            var chartsPartManager = partManager as ObjectModelChartPartManager;
            var isSetPropImpl = SerializationUtils.GetISupportSetPropertyImpl ( chartsPartManager, new [] {typeof(CT_PivotFmt), typeof(CT_DLbls)}, false);

            if (isSetPropImpl == null) return;

            var obj =new CT_DLbl();
            isSetPropImpl.SetProperty (ElementPropertyIds.DataLabel, obj);
            chartsPartManager.Push ( obj);
        }

        /// <summary>
        /// This only takes effect when a CT_Marker_Chart is available, which LoadMarker supplies in
        /// its object form. The enum read through the out parameter is wrapped in a new
        /// CT_MarkerStyle.
        /// </summary>
        public static void LoadSymbol(XmlPartManagerBase partManager)
        {
            var chartsPartManager = partManager as ObjectModelChartPartManager;
            var marker = chartsPartManager.Get<CT_Marker_Chart>( false);
            if ( marker == null) return;

            ST_MarkerStyle val_Item;
            CT_MarkerStyle.Read(chartsPartManager, out val_Item);
            CT_MarkerStyle obj = new CT_MarkerStyle() { Val = val_Item };
            marker.Symbol = obj;
        }

        /// <summary>
        /// The size is read as a byte and wrapped in a CT_MarkerSize. This method does not check
        /// the value's range.
        /// </summary>
        public static void LoadSize(XmlPartManagerBase partManager)
        {
            var chartsPartManager = partManager as ObjectModelChartPartManager;
            var marker = chartsPartManager.Get<CT_Marker_Chart>( false);
            if ( marker == null) return;

            byte val_Item;
            CT_MarkerSize.Read(chartsPartManager, out val_Item);
            CT_MarkerSize obj = new CT_MarkerSize() { Val = val_Item };
            marker.Size = obj;
        }

		/// <summary>
		/// The delete flag applies to data labels, label collections, the four axis types and
		/// legend entries. It is read as a CT_Boolean in the chart namespace context.
		/// </summary>
		public static void LoadDelete(XmlPartManagerBase partManager)
		{
			var chartsPartManager = partManager as ObjectModelChartPartManager;

			var isSetPropImpl = SerializationUtils.GetISupportSetPropertyImpl( chartsPartManager, new [] {typeof(CT_DLbl), typeof(CT_DLbls), typeof(CT_ValAx), typeof(CT_CatAx), typeof(CT_DateAx), typeof(CT_SerAx), typeof(CT_LegendEntry)}, false);

			if (isSetPropImpl == null) return;

			CT_Boolean obj = CT_Boolean.Read(chartsPartManager, ElementNamespaceContext.Chart);
			isSetPropImpl.SetProperty(ElementPropertyIds.Delete, obj);
		}

        /// <summary>
        /// Builds a CT_NumFmt_Chart from the format code and source-linked flag, and stores it
        /// under the Format property of a label, trendline label or axis.
        /// </summary>
        public static void LoadNumFmt(XmlPartManagerBase partManager)
        {
            var chartsPartManager = partManager as ObjectModelChartPartManager;

            var isSetPropImpl = SerializationUtils.GetISupportSetPropertyImpl( chartsPartManager, new [] {typeof(CT_DLbl), typeof(CT_TrendlineLbl), typeof(CT_DLbls), typeof(CT_ValAx), typeof(CT_CatAx), typeof(CT_DateAx), typeof(CT_SerAx)}, false);

			if (isSetPropImpl == null) return;

			// These initial values are never used: Read returns both through out parameters, which
			// it must assign.
			string formatCode = null;
			bool sourceLinked = false;
            // Passes the original partManager rather than the cast variable; both refer to the
            // same object.
            CT_NumFmt_Chart.Read(partManager, out formatCode, out sourceLinked);
			CT_NumFmt_Chart val_Item = new CT_NumFmt_Chart() { FormatCode = formatCode, SourceLinked = sourceLinked };
            isSetPropImpl.SetProperty(ElementPropertyIds.Format, val_Item);
        }

        /// <summary>
        /// Reads the label-position enum and stores it on a single data label or on a label
        /// collection under DataLabelPosition.
        /// </summary>
        public static void LoadDLblPos(XmlPartManagerBase partManager)
        {
            var chartsPartManager = partManager as ObjectModelChartPartManager;

            var isSetPropImpl = SerializationUtils.GetISupportSetPropertyImpl ( chartsPartManager, new[] { typeof(CT_DLbl), typeof(CT_DLbls)}, false);

            if (isSetPropImpl == null) return;

            ST_DLblPos val_Item;
            CT_DLblPos.Read(chartsPartManager, out val_Item);
            CT_DLblPos obj = new CT_DLblPos() { Val = val_Item };
            isSetPropImpl.SetProperty(ElementPropertyIds.DataLabelPosition, obj);
        }

        /// <summary>
        /// The show* handlers share one pattern: each reads a chart-namespace CT_Boolean and stores
        /// it under its own property id on a CT_DLbl or CT_DLbls. Only the id differs, so a new
        /// flag can follow the same shape.
        /// </summary>
        public static void LoadShowLegendKey(XmlPartManagerBase partManager)
        {
            var chartsPartManager = partManager as ObjectModelChartPartManager;

            var isSetPropImpl = SerializationUtils.GetISupportSetPropertyImpl ( chartsPartManager, new[] { typeof(CT_DLbl), typeof(CT_DLbls)}, false);

            if (isSetPropImpl == null) return;

            CT_Boolean obj = CT_Boolean.Read(chartsPartManager, ElementNamespaceContext.Chart);
            isSetPropImpl.SetProperty(ElementPropertyIds.ShowLegendKey, obj);
        }

        /// <summary>
        /// Same pattern as LoadShowLegendKey, under the ShowValue id.
        /// </summary>
        public static void LoadShowVal(XmlPartManagerBase partManager)
        {
            var chartsPartManager = partManager as ObjectModelChartPartManager;

            var isSetPropImpl = SerializationUtils.GetISupportSetPropertyImpl(chartsPartManager, new[] { typeof(CT_DLbl), typeof(CT_DLbls) }, false);

            if (isSetPropImpl == null) return;

            CT_Boolean obj = CT_Boolean.Read(chartsPartManager, ElementNamespaceContext.Chart);
            isSetPropImpl.SetProperty(ElementPropertyIds.ShowValue, obj);
        }

        public static void LoadShowCatName(XmlPartManagerBase partManager)
        {
            var chartsPartManager = partManager as ObjectModelChartPartManager;

            var isSetPropImpl = SerializationUtils.GetISupportSetPropertyImpl(chartsPartManager, new[] { typeof(CT_DLbl), typeof(CT_DLbls) }, false);

            if (isSetPropImpl == null) return;

            CT_Boolean obj = CT_Boolean.Read(chartsPartManager, ElementNamespaceContext.Chart);
            isSetPropImpl.SetProperty(ElementPropertyIds.ShowCategoryName, obj);
        }

        public static void LoadShowSerName(XmlPartManagerBase partManager)
        {
            var chartsPartManager = partManager as ObjectModelChartPartManager;

            var isSetPropImpl = SerializationUtils.GetISupportSetPropertyImpl(chartsPartManager, new[] { typeof(CT_DLbl), typeof(CT_DLbls) }, false);

            if (isSetPropImpl == null) return;

            CT_Boolean obj = CT_Boolean.Read(chartsPartManager, ElementNamespaceContext.Chart);
            isSetPropImpl.SetProperty(ElementPropertyIds.ShowSeriesName, obj);
        }

        /// <summary>
        /// Same pattern as LoadShowLegendKey, under the ShowPercentage id.
        /// </summary>
        public static void LoadShowPercent(XmlPartManagerBase partManager)
        {
            var chartsPartManager = partManager as ObjectModelChartPartManager;

            var isSetPropImpl = SerializationUtils.GetISupportSetPropertyImpl(chartsPartManager, new[] { typeof(CT_DLbl), typeof(CT_DLbls) }, false);

            if (isSetPropImpl == null) return;

            CT_Boolean obj = CT_Boolean.Read(chartsPartManager, ElementNamespaceContext.Chart);
            isSetPropImpl.SetProperty(ElementPropertyIds.ShowPercentage, obj );
        }

        /// <summary>
        /// Same pattern as LoadShowLegendKey, under the ShowBubbleSize id. If no label or label
        /// collection is found, the flag is skipped without being read.
        /// </summary>
        public static void LoadShowBubbleSize(XmlPartManagerBase partManager)
        {
            var chartsPartManager = partManager as ObjectModelChartPartManager;

            var isSetPropImpl = SerializationUtils.GetISupportSetPropertyImpl(chartsPartManager, new[] { typeof(CT_DLbl), typeof(CT_DLbls) }, false);

            if (isSetPropImpl == null) return;

            CT_Boolean obj = CT_Boolean.Read(chartsPartManager, ElementNamespaceContext.Chart);
            isSetPropImpl.SetProperty(ElementPropertyIds.ShowBubbleSize, obj);
        }
	}
}
