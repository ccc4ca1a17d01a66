/*
 * Builds an in-memory chart-space model while a chart part's XML is read, one static handler per
 * element. LoadChartSpace runs at the root element: it reuses a ChartDeserializer already on the
 * part manager's context stack or pushes a new one, then pushes an empty CT_ChartSpace root. The
 * child handlers look that root up with Get and store what they read on it. Most of them also push
 * the new object, so handlers for deeper elements can find it as their parent. LoadChartSpace_End
 * runs after the children and stores the finished root in the workbook's chart deserialization
 * cache, keyed by the chart's part name.
 */
using System;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.CustomXMLBinding;
using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.Excel;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
	internal partial class ChartDeserializer
	{
		#region ChartEx
		/// <summary>
		/// A chartSpace element in the chartex namespace is not loaded. Loading stops here with an
		/// InvalidXLSXElementException that carries that namespace URI.
		/// </summary>
		public static void LoadChartSpace_ChartEx(XmlPartManagerBase partManager)
		{
			throw new InvalidXLSXElementException("http://schemas.microsoft.com/office/drawing/2014/chartex/chartSpace");
		}
		#endregion
		#region ChartSpace
		/// <summary>
		/// Must run before any child handler in this file, because each of them returns or discards
		/// its data when no CT_ChartSpace is on the context.
		/// </summary>
		public static void LoadChartSpace(XmlPartManagerBase partManager)
		{
			// Callers pass an ObjectModelChartPartManager. With any other type the as cast gives
			// null, and the first member access on pm fails.
			ObjectModelChartPartManager pm = partManager as ObjectModelChartPartManager;

			// An existing deserializer is reused, so its Workbook and PartName stay as they were
			// and no second one is pushed.
			var deserializer = ChartDeserializer.Get<ChartDeserializer>(pm);

			if (deserializer == null)
			{
				// The short name of the part being read becomes PartName, which LoadChartSpace_End
				// uses as the cache key for this chart.
				string partName = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SerializationUtils.GetShortPartName(pm.ExcelDocumentManager.ActivePart.Uri);
				deserializer = new ChartDeserializer
				{
					Workbook = pm.ExcelDocumentManager.Workbook,
					PartName = partName,
				};
				deserializer.Workbook = pm.ExcelDocumentManager.Workbook;
				// The deserializer is pushed before the root so that LoadChartSpace_End can
				// retrieve both from the same context.
				pm.ContextStack.Push(deserializer);
			}
			// The root starts empty. Child element handlers fill its properties as their elements
			// are met.
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_ChartSpace collapseDocument = new Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_ChartSpace();
			pm.ContextStack.Push(collapseDocument);
		}

		/// <summary>
		/// Finishes the chart part by giving the collected root to the workbook cache. It does
		/// nothing if either the deserializer or the root is missing from the context.
		/// </summary>
		public static void LoadChartSpace_End(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager pm = partManager as ObjectModelChartPartManager;
			var deserializer = ChartDeserializer.Get<ChartDeserializer>(pm);
			if (deserializer == null)
				return;
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_ChartSpace collapseDocument = ChartDeserializer.Get<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_ChartSpace>(partManager);
			if (collapseDocument == null)
				return;

			// The document manager's Excel2007ChartData is attached to the root before caching, so
			// it travels with the stored chart.
			collapseDocument.Excel2007ChartData = pm.ExcelDocumentManager.Excel2007ChartData;
			// The cache is created lazily on the first chart part that finishes loading, and later
			// charts in the same workbook add to it.
			if (deserializer.Workbook.ChartDeserializationCache == null)
				deserializer.Workbook.ChartDeserializationCache = new ChartDeserializationCache();
			
			// Stored under the PartName set when the deserializer was created in LoadChartSpace.
			deserializer.Workbook.ChartDeserializationCache._Charts.Add(deserializer.PartName, collapseDocument);
		}

		/// <summary>
		/// Reads the element as a boolean in the chart namespace and stores it on the root. Without
		/// a root it returns before reading, so the value is not consumed.
		/// </summary>
		public static void LoadDate1904(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager pm = partManager as ObjectModelChartPartManager;
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_ChartSpace root = ChartDeserializer.Get<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_ChartSpace>(pm);
			if (null == root)
				return;

			// date1904 (Date 1904)
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.CT_Boolean date1904 = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.CT_Boolean.Read(pm, ElementNamespaceContext.Chart);
			root.Date1904 = date1904;
		}

		public static void LoadLang(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager pm = partManager as ObjectModelChartPartManager;
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_ChartSpace root = ChartDeserializer.Get<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_ChartSpace>(pm);
			if (null == root)
				return;

			// lang (Editing Language)
			string val;
			// Read hands back only the raw val attribute string, which is then wrapped in a new
			// CT_TextLanguageID.
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_TextLanguageID.Read(pm, out val);
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_TextLanguageID lang = new Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_TextLanguageID
			{
				Val = val
			};
			root.Lang = lang;
		}

		/// <summary>
		/// Same pattern as LoadDate1904: a chart-namespace boolean is read and stored as the root's
		/// RoundedCorners.
		/// </summary>
		public static void LoadRoundedCorners(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager pm = partManager as ObjectModelChartPartManager;
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_ChartSpace root = ChartDeserializer.Get<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_ChartSpace>(pm);
			if (null == root)
				return;

			// roundedCorners (Rounded Corners)
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.CT_Boolean roundedCorners = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.CT_Boolean.Read(pm, ElementNamespaceContext.Chart);
			root.RoundedCorners = roundedCorners;
		}

		public static void LoadStyle(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager pm = partManager as ObjectModelChartPartManager;
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_ChartSpace root = ChartDeserializer.Get<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_ChartSpace>(pm);
			if (null == root)
				return;
			// The style value comes back as a byte through the out parameter and is wrapped in a
			// new CT_Style on the root.
			byte val;
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_Style.Read(pm, out val);
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_Style style = new Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_Style
			{
				Val = val
			};
			root.Style = style;
		}

		/// <summary>
		/// Reads the twelve color-scheme mapping attributes and builds a CT_ColorMapping, which
		/// becomes the root's color map override.
		/// </summary>
		public static void LoadClrMapOvr(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager pm = partManager as ObjectModelChartPartManager;
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_ChartSpace root = ChartDeserializer.Get<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_ChartSpace>(pm);
			if (null == root)
				return;


			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_ColorSchemeIndex bg1;
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_ColorSchemeIndex tx1;
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_ColorSchemeIndex bg2;
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_ColorSchemeIndex tx2;
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_ColorSchemeIndex accent1;
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_ColorSchemeIndex accent2;
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_ColorSchemeIndex accent3;
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_ColorSchemeIndex accent4;
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_ColorSchemeIndex accent5;
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_ColorSchemeIndex accent6;
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_ColorSchemeIndex hlink;
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_ColorSchemeIndex folHlink;

			// Reads through partManager, which is the same object as pm, so the attributes come
			// from the current element.
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_ColorMapping.Read(partManager, out bg1, out tx1, out bg2, out tx2, out accent1, out accent2, out accent3, out accent4, out accent5, out accent6, out hlink, out folHlink);
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_ColorMapping clrMapOvr = new Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_ColorMapping
			{
				Accent1 = accent1,
				Accent2 = accent2,
				Accent3 = accent3,
				Accent4 = accent4,
				Accent5 = accent5,
				Accent6 = accent6,
				Bg1 = bg1,
				Bg2 = bg2,
				FolHlink = folHlink,
				Hlink = hlink,
				Tx1 = tx1,
				Tx2 = tx2,
			};
			root.ClrMapOvr = clrMapOvr;
			// Pushed after being attached so that handlers for elements nested inside clrMapOvr
			// find it on the context.
			Push(pm, clrMapOvr);
		}

		/// <summary>
		/// Attaches an empty CT_PivotSource to the root. Its content arrives through handlers for
		/// its child elements, which run after it is pushed.
		/// </summary>
		public static void LoadPivotSource(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager pm = partManager as ObjectModelChartPartManager;
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_ChartSpace root = ChartDeserializer.Get<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_ChartSpace>(pm);
			if (null == root)
				return;

			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_PivotSource pivotSource = new Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_PivotSource();
			root.PivotSource = pivotSource;
			Push(pm, pivotSource);
		}

		/// <summary>
		/// Same pattern as LoadPivotSource: an empty CT_Protection is attached to the root and
		/// pushed for its nested elements.
		/// </summary>
		public static void LoadProtection(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager pm = partManager as ObjectModelChartPartManager;
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_ChartSpace root = ChartDeserializer.Get<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_ChartSpace>(pm);
			if (null == root)
				return;

			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_Protection protection = new Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_Protection();
			root.Protection = protection;
			Push(pm, protection);
		}

		/// <summary>
		/// Attaches an empty CT_Chart to the root. Pushing it lets the handlers for plot area,
		/// axes, legend and similar children find their parent.
		/// </summary>
		public static void LoadChart(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager pm = partManager as ObjectModelChartPartManager;
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_ChartSpace root = ChartDeserializer.Get<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_ChartSpace>(pm);
			if (null == root)
				return;

			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_Chart chart = new Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_Chart();
			root.Chart = chart;
			Push(pm, chart);
		}

		/// <summary>
		/// spPr can appear under many chart elements, so the parent is not fixed. HierarchyTypes
		/// lists every parent type this handler accepts, and GetISupportSetPropertyImpl picks the
		/// matching parent from the context.
		/// </summary>
		public static void LoadSpPr(XmlPartManagerBase partManager)
		{
			// The array is rebuilt on every call. A parent whose type is missing from it does not
			// receive the spPr.
			System.Type[] HierarchyTypes = new System.Type[] { typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_ChartSpace), typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_Title), typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_PivotFmt), typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_Marker_Chart), typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_DLbl), typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_Surface), typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_PlotArea), typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_AreaSer), typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_DPt), typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_Trendline), typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_TrendlineLbl), typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_ErrBars), typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_DLbls), typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_ChartLines), typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_LineSer), typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_UpDownBar), typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_RadarSer), typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_ScatterSer), typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_PieSer), typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_BarSer), typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_SurfaceSer), typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_BandFmt), typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_BubbleSer), typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_ValAx), typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_DispUnitsLbl), typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_CatAx), typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_DateAx), typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_SerAx), typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_DTable), typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_Legend) };
			ObjectModelChartPartManager pm = partManager as ObjectModelChartPartManager;

			// spPr (Shape Properties)
			ST_BlackWhiteMode? bwMode;
			// Only the bwMode attribute is read here. Fill, line and effect content come from
			// nested element handlers after the push.
			Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_ShapeProperties.Read(pm, out bwMode);
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_ShapeProperties_DML spPr = new Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_ShapeProperties_DML
			{
				BwMode = bwMode,
			};
			ISupportSetProperty parent = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SerializationUtils.GetISupportSetPropertyImpl(pm, HierarchyTypes);
			// When no accepted parent is found, the shape properties are attached nowhere but
			// still pushed, so their child elements load into a detached object.
			if (parent != null) parent.SetProperty(ElementPropertyIds.SpPr, spPr);
			Push(pm, spPr);
		}

		/// <summary>
		/// Works like LoadSpPr but with its own parent list. That list includes CT_LegendEntry and
		/// leaves out the series, marker, surface, plot area and chart line types that spPr
		/// accepts.
		/// </summary>
		public static void LoadTxPr(XmlPartManagerBase partManager)
		{
			System.Type[] HierarchyTypes = new System.Type[] { typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_ChartSpace), typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_Title), typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_PivotFmt), typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_DLbl), typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_TrendlineLbl), typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_DLbls), typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_ValAx), typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_DispUnitsLbl), typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_CatAx), typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_DateAx), typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_SerAx), typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_DTable), typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_Legend), typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_LegendEntry) };
			ObjectModelChartPartManager pm = partManager as ObjectModelChartPartManager;

			// txPr (Text Properties)
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_TextBody_DML txPr = new Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_TextBody_DML();

			ISupportSetProperty parent = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SerializationUtils.GetISupportSetPropertyImpl(pm, HierarchyTypes);
			// If no listed parent is on the context, txPr is attached nowhere but is still pushed.
			if (parent != null) parent.SetProperty(ElementPropertyIds.TxPr, txPr);
			Push(pm, txPr);
		}

		/// <summary>
		/// Unlike the other root handlers, this one reads the attributes before it looks for the
		/// root. With no root, the values are read and then dropped, and nothing is pushed.
		/// </summary>
		public static void LoadExternalData(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager pm = partManager as ObjectModelChartPartManager;

			// externalData (External Data Relationship)
			string id;
			bool? autoUpdate;
			// Read returns the relationship id and an optional autoUpdate flag through out
			// parameters.
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_ExternalData.Read(pm, out autoUpdate, out id);
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_ExternalData externalData = new Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_ExternalData
			{
				Id = id,
			};
			// AutoUpdate is assigned only when the attribute was present, so an absent attribute
			// leaves the property at its default.
			if (autoUpdate.HasValue)
				externalData.AutoUpdate = autoUpdate.Value;

			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_ChartSpace inheritedProperties = ChartDeserializer.Get<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_ChartSpace>(pm);
			if (null == inheritedProperties)
				return;

			inheritedProperties.ExternalData = externalData;
			Push(pm, externalData);
		}

		/// <summary>
		/// Creates an empty CT_PrintSettings before checking for the root. If the root exists, it
		/// is attached and pushed so nested header, margin and page setup elements can fill it.
		/// </summary>
		public static void LoadPrintSettings(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager pm = partManager as ObjectModelChartPartManager;

			// printSettings (Printer Settings)
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_PrintSettings printSettings = new Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_PrintSettings();

			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_ChartSpace inheritedProperties = ChartDeserializer.Get<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_ChartSpace>(pm);
			if (null == inheritedProperties)
				return;

			inheritedProperties.PrintSettings = printSettings;
			Push(pm, printSettings);
		}

		/// <summary>
		/// The userShapes element holds only a relationship reference. The CT_RelId is read through
		/// DMLChartUtils and stored directly as the root's UserShapes.
		/// </summary>
		public static void LoadUserShapes(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager pm = partManager as ObjectModelChartPartManager;

			// userShapes (Chart User Shapes Part)
			Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_RelId id = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.DMLChartUtils.Read_CT_RelId(pm);

			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_ChartSpace inheritedProperties = ChartDeserializer.Get<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_ChartSpace>(pm);
			if (null == inheritedProperties)
				return;

			inheritedProperties.UserShapes = id;
			// The relationship id object itself is pushed, so anything nested under userShapes
			// sees it as the current context.
			Push(pm, id);
		}
		#endregion
	}
}
