/*
 * Static handlers build chart object-model nodes from XML elements as they are read. They cover
 * DrawingML connection sites and path commands, the external-data auto-update flag, print settings
 * with header/footer text, margins and page setup, and 2012 data-label extensions. Each handler
 * casts the part manager to ObjectModelChartPartManager and looks up the expected parent type with
 * Get or GetISupportSetPropertyImpl. If that parent is null, it returns without reading anything.
 * Handlers whose element has children create the node, attach it to the parent and pass it to
 * Push. The later handlers here look up those same types, so a parent element's handler must have
 * run before its children's.
 */
using System;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart2012;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using MainDMLChart = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart;


	namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
	{

		internal partial class ChartDeserializer
		{

			#region Methods

			#region Methods - Load

			#region Methods - Load - CT_ConnectionSite

			/// <summary>
			/// Sets the position of whichever connection-site or adjust-handle object the lookup
			/// returns, reading the point from the current element.
			/// </summary>
			public static void LoadPos(XmlPartManagerBase partManager)
			{
				var chartPartManager = partManager as ObjectModelChartPartManager;

				// Any of these three types is accepted as the parent, but the same
				// CT_ConnectionSite_Pos id is passed to SetProperty whichever one is found.
				Type[] rootTypes =
						{
							typeof(CT_XYAdjustHandle),
							typeof(CT_PolarAdjustHandle),
							typeof(CT_ConnectionSite),

						};

				// A null result means none of the accepted types is available, so the position is
				// dropped rather than attached elsewhere.
				ISupportSetProperty parentElement = SerializationUtils.GetISupportSetPropertyImpl(chartPartManager, rootTypes, false);
				if (parentElement == null)
					return;

				var pos = DMLUtils.Read_CT_AdjPoint2D(chartPartManager);
				parentElement.SetProperty(ElementPropertyIds.CT_ConnectionSite_Pos, pos);
			}

			#endregion Methods - Load - CT_ConnectionSite

			#region Methods - Load - CT_ConnectionSiteList

			/// <summary>
			/// Appends one connection site per element, so a list with three cxn elements ends with
			/// three entries in document order.
			/// </summary>
			public static void LoadCxn(XmlPartManagerBase partManager)
			{
				var chartPartManager = partManager as ObjectModelChartPartManager;

				// The false argument is passed to every Get and GetISupportSetPropertyImpl call in
				// this file, and each handler treats a null result as "skip this element".
				CT_ConnectionSiteList cxnList = ChartDeserializer.Get<CT_ConnectionSiteList>(chartPartManager, false);
				if (cxnList == null)
					return;

				// Create cxn
				var cxn = DMLUtils.Read_CT_ConnectionSite(chartPartManager);
				// The site is appended before Push, so it is already in the list when its child
				// elements are handled.
				cxnList.Cxn.Add(cxn);

				// Push
				ChartDeserializer.Push(chartPartManager, cxn);
			}

			#endregion Methods - Load - CT_ConnectionSiteList

			#region Methods - Load - CT_Path2D

			/// <summary>
			/// A close command carries no attributes or children, so it is only appended and is not
			/// pushed.
			/// </summary>
			public static void LoadClose(XmlPartManagerBase partManager)
			{
				var chartPartManager = partManager as ObjectModelChartPartManager;

				CT_Path2D p = ChartDeserializer.Get<CT_Path2D>(chartPartManager, false);
				if (p == null)
					return;

				var close = new CT_Path2DClose();
				// Commands keeps the order of the XML elements, which is the order the path is
				// drawn in; a moveTo, lnTo, close sequence yields three entries in that order.
				p.Commands.Add(close);
			}

			/// <summary>
			/// The moveTo node is created empty; its point arrives later through LoadPt_DML.
			/// </summary>
			public static void LoadMoveTo(XmlPartManagerBase partManager)
			{
				var chartPartManager = partManager as ObjectModelChartPartManager;

				CT_Path2D p = ChartDeserializer.Get<CT_Path2D>(chartPartManager, false);
				if (p == null)
					return;

				// create MoveTo
				var moveTo = new CT_Path2DMoveTo();
				p.Commands.Add(moveTo);

				// Push
				ChartDeserializer.Push(chartPartManager, moveTo);
			}

			/// <summary>
			/// Works the same way as LoadMoveTo, but for a line segment; the target point comes
			/// from a nested pt element.
			/// </summary>
			public static void LoadLnTo(XmlPartManagerBase partManager)
			{
				var chartPartManager = partManager as ObjectModelChartPartManager;

				CT_Path2D p = ChartDeserializer.Get<CT_Path2D>(chartPartManager, false);
				if (p == null)
					return;

				// create lineTo
				var lineTo = new CT_Path2DLineTo();
				p.Commands.Add(lineTo);

				// Push
				ChartDeserializer.Push(chartPartManager, lineTo);
			}

			/// <summary>
			/// Unlike the other commands with data, the arc is read whole from the current element
			/// by Read_CT_Path2DArcTo and is not pushed, because LoadPt_DML does not accept an arc
			/// as parent.
			/// </summary>
			public static void LoadArcTo(XmlPartManagerBase partManager)
			{
				var chartPartManager = partManager as ObjectModelChartPartManager;

				CT_Path2D p = ChartDeserializer.Get<CT_Path2D>(chartPartManager, false);
				if (p == null)
					return;

				// create ArcTo
				var arcTo = DMLUtils.Read_CT_Path2DArcTo(chartPartManager);
				p.Commands.Add(arcTo);
			}

			/// <summary>
			/// The curve is created empty and pushed; its points are supplied by the pt elements
			/// nested inside it.
			/// </summary>
			public static void LoadQuadBezTo(XmlPartManagerBase partManager)
			{
				var chartPartManager = partManager as ObjectModelChartPartManager;

				CT_Path2D p = ChartDeserializer.Get<CT_Path2D>(chartPartManager, false);
				if (p == null)
					return;

				// create QuadBezTo
				var quadBezTo = new CT_Path2DQuadBezierTo();
				p.Commands.Add(quadBezTo);

				// Push
				ChartDeserializer.Push(chartPartManager, quadBezTo);
			}

			/// <summary>
			/// Same pattern as LoadQuadBezTo; the pushed node is the target for the nested pt
			/// elements.
			/// </summary>
			public static void LoadCubicBezTo(XmlPartManagerBase partManager)
			{
				var chartPartManager = partManager as ObjectModelChartPartManager;

				CT_Path2D p = ChartDeserializer.Get<CT_Path2D>(chartPartManager, false);
				if (p == null)
					return;

				// create CubicBezTo
				var cubicBezTo = new CT_Path2DCubicBezierTo();
				p.Commands.Add(cubicBezTo);

				// Push
				ChartDeserializer.Push(chartPartManager, cubicBezTo);
			}

			#endregion Methods - Load - CT_Path2D

			#region Methods - Load - CT_PointsBase

			/// <summary>
			/// Sets a point on whichever of the four point-carrying path commands the lookup
			/// returns; each pt element triggers one SetProperty call with CT_PointsBase_Pt.
			/// </summary>
			public static void LoadPt_DML(XmlPartManagerBase partManager)
			{
				var chartPartManager = partManager as ObjectModelChartPartManager;

				// CT_Path2DArcTo and CT_Path2DClose are left out of this list, matching the
				// handlers above that do not push them.
				Type[] rootTypes =
						{
							typeof(CT_Path2DMoveTo),
							typeof(CT_Path2DLineTo),
							typeof(CT_Path2DQuadBezierTo),
							typeof(CT_Path2DCubicBezierTo),
						};

				ISupportSetProperty parentElement = SerializationUtils.GetISupportSetPropertyImpl(chartPartManager, rootTypes, false);
				if (parentElement == null)
					return;

				var adjPt = DMLUtils.Read_CT_AdjPoint2D(chartPartManager);
				parentElement.SetProperty(ElementPropertyIds.CT_PointsBase_Pt, adjPt);
			}
			/// <summary>
			/// Reads a chart-namespace boolean element and stores it on the external-data node,
			/// replacing any value set by an earlier element.
			/// </summary>
			public static void LoadAutoUpdate(XmlPartManagerBase partManager)
			{
				var chartPartManager = partManager as ObjectModelChartPartManager;

				CT_ExternalData externalData = ChartDeserializer.Get<CT_ExternalData>(chartPartManager, false);
				if (externalData == null)
					return;

				CT_Boolean autoUpdate = CT_Boolean.Read(chartPartManager, ElementNamespaceContext.Chart);

				externalData.AutoUpdate = autoUpdate;
			}

			#endregion Methods - Load - CT_PointsBase

			#region Methods - Load - CT_PrintSettings

			/// <summary>
			/// Creates the header/footer node from its three attributes, then pushes it so the six
			/// text handlers below can fill it.
			/// </summary>
			public static void LoadHeaderFooter(XmlPartManagerBase partManager)
			{
				var chartPartManager = partManager as ObjectModelChartPartManager;

				CT_PrintSettings printSettings = ChartDeserializer.Get<CT_PrintSettings>(chartPartManager, false);
				if (printSettings == null)
					return;

				bool alignWithMargins;
				bool differentOddEven;
				bool differentFirst;
				// The attributes are read from the current element before the node exists, so the
				// flags can be set in the initializer.
				CT_HeaderFooter_Chart.Read(partManager, out alignWithMargins, out differentOddEven, out differentFirst);

				// create HeaderFooter
				var hf = new CT_HeaderFooter_Chart
								{
									AlignWithMargins = alignWithMargins,
									DifferentOddEven = differentOddEven,
									DifferentFirst = differentFirst,
								};
				// Assigning replaces any earlier HeaderFooter on the same print settings.
				printSettings.HeaderFooter = hf;

				// Push
				ChartDeserializer.Push(chartPartManager, hf);
			}

			/// <summary>
			/// Reads the six margin values from the current element's attributes and stores them as
			/// one node; it has no children, so nothing is pushed.
			/// </summary>
			public static void LoadPageMargins(XmlPartManagerBase partManager)
			{
				var chartPartManager = partManager as ObjectModelChartPartManager;

				CT_PrintSettings printSettings = ChartDeserializer.Get<CT_PrintSettings>(chartPartManager, false);
				if (printSettings == null)
					return;

				Double l;
				Double r;
				Double t;
				Double b;
				Double header;
				Double footer;
				CT_PageMargins_Chart.Read(partManager, out l, out r, out t, out b, out header, out footer);

				// create PageMargins
				var pageMargins = new CT_PageMargins_Chart
										{
											L = l,
											R = r,
											B = b,
											T = t,
											Header = header,
											Footer = footer
										};
				printSettings.PageMargins = pageMargins;
			}

			/// <summary>
			/// Copies the nine page-setup values from the current element onto a new node without
			/// changing them.
			/// </summary>
			public static void LoadPageSetup(XmlPartManagerBase partManager)
			{
				var chartPartManager = partManager as ObjectModelChartPartManager;

				CT_PrintSettings printSettings = ChartDeserializer.Get<CT_PrintSettings>(chartPartManager, false);
				if (printSettings == null)
					return;

				// Every setting is nullable, and the values are copied as Read returns them, so a
				// null from Read stays null on the CT_PageSetup_Chart.
				UInt32? paperSize = null;
				UInt32? firstPageNumber = null;
				ST_PageSetupOrientation? orientation = null;
				Boolean? blackAndWhite = null;
				Boolean? draft = null;
				Boolean? useFirstPageNumber = null;
				Int32? horizontalDpi = null;
				Int32? verticalDpi = null;
				UInt32? copies = null;
				MainDMLChart.CT_PageSetup_Chart.Read(partManager,
													out paperSize,
													out firstPageNumber,
													out orientation,
													out blackAndWhite,
													out draft,
													out useFirstPageNumber,
													out horizontalDpi,
													out verticalDpi,
													out copies);

				// create PageSetup
				var pageSetup = new CT_PageSetup_Chart
									{
										BlackAndWhite = blackAndWhite,
										Copies = copies,
										Draft = draft,
										FirstPageNumber = firstPageNumber,
										HorizontalDpi = horizontalDpi,
										Orientation = orientation,
										PaperSize = paperSize,
										UseFirstPageNumber = useFirstPageNumber,
										VerticalDpi = verticalDpi
									};
				printSettings.PageSetup = pageSetup;
			}

			/// <summary>
			/// Stores the relationship reference read from the element as is; the referenced part
			/// is not loaded here.
			/// </summary>
			public static void LoadLegacyDrawingHF(XmlPartManagerBase partManager)
			{
				var chartPartManager = partManager as ObjectModelChartPartManager;

				CT_PrintSettings printSettings = ChartDeserializer.Get<CT_PrintSettings>(chartPartManager, false);
				if (printSettings == null)
					return;

				CT_RelId legacyDrawingHR = DMLChartUtils.Read_CT_RelId(chartPartManager);
				printSettings.LegacyDrawingHF = legacyDrawingHR;
			}

			#endregion Methods - Load - CT_PrintSettings

			#region Methods - CT_HeaderFooter_Chart

			/// <summary>
			/// This handler and the five after it differ only in the property they set: each takes
			/// the text of the current element and stores it on the pushed CT_HeaderFooter_Chart.
			/// </summary>
			public static void LoadOddHeader(XmlPartManagerBase partManager)
			{
				var chartPartManager = partManager as ObjectModelChartPartManager;

				CT_HeaderFooter_Chart hf = ChartDeserializer.Get<CT_HeaderFooter_Chart>(chartPartManager, false);
				if (hf == null)
					return;

				// The header/footer string is stored exactly as CurrentElementValue returns it,
				// with no parsing.
				var val = chartPartManager.XmlReadManager.CurrentElementValue;

				hf.OddHeader = val;
			}

			public static void LoadOddFooter(XmlPartManagerBase partManager)
			{
				var chartPartManager = partManager as ObjectModelChartPartManager;

				CT_HeaderFooter_Chart hf = ChartDeserializer.Get<CT_HeaderFooter_Chart>(chartPartManager, false);
				if (hf == null)
					return;

				var val = chartPartManager.XmlReadManager.CurrentElementValue;

				hf.OddFooter = val;
			}

			public static void LoadEvenHeader(XmlPartManagerBase partManager)
			{
				var chartPartManager = partManager as ObjectModelChartPartManager;

				CT_HeaderFooter_Chart hf = ChartDeserializer.Get<CT_HeaderFooter_Chart>(chartPartManager, false);
				if (hf == null)
					return;

				var val = chartPartManager.XmlReadManager.CurrentElementValue;

				hf.EvenHeader = val;
			}

			public static void LoadEvenFooter(XmlPartManagerBase partManager)
			{
				var chartPartManager = partManager as ObjectModelChartPartManager;

				CT_HeaderFooter_Chart hf = ChartDeserializer.Get<CT_HeaderFooter_Chart>(chartPartManager, false);
				if (hf == null)
					return;

				var val = chartPartManager.XmlReadManager.CurrentElementValue;

				hf.EvenFooter = val;
			}

			public static void LoadFirstHeader(XmlPartManagerBase partManager)
			{
				var chartPartManager = partManager as ObjectModelChartPartManager;

				CT_HeaderFooter_Chart hf = ChartDeserializer.Get<CT_HeaderFooter_Chart>(chartPartManager, false);
				if (hf == null)
					return;

				var val = chartPartManager.XmlReadManager.CurrentElementValue;

				hf.FirstHeader = val;
			}

			public static void LoadFirstFooter(XmlPartManagerBase partManager)
			{
				var chartPartManager = partManager as ObjectModelChartPartManager;

				CT_HeaderFooter_Chart hf = ChartDeserializer.Get<CT_HeaderFooter_Chart>(chartPartManager, false);
				if (hf == null)
					return;

				var val = chartPartManager.XmlReadManager.CurrentElementValue;

				hf.FirstFooter = val;
			}

			#endregion Methods - CT_HeaderFooter_Chart

			#region Methods - CT_SeriesDataLabelsRange

			/// <summary>
			/// Stores the element text as the formula on the data-labels-range node pushed by
			/// LoadDataLabelsRange.
			/// </summary>
			public static void LoadF_Chart2012(XmlPartManagerBase partManager)
			{
				var chartPartManager = partManager as ObjectModelChartPartManager;

				CT_SeriesDataLabelsRange p = ChartDeserializer.Get<CT_SeriesDataLabelsRange>(chartPartManager, false);
				if (p == null)
					return;

				String val = chartPartManager.XmlReadManager.CurrentElementValue;
				p.F = val;
			}

			#endregion Methods - CT_SeriesDataLabelsRange

			#region Methods - Load - Extensions

			/// <summary>
			/// Reads an extension's uri and chooses the node type to add. The data-labels type is
			/// tried first and then the data-labels-range type, and the first match wins. Each ext
			/// element therefore adds exactly one entry to List.
			/// </summary>
			public static void LoadExt_Chart(XmlPartManagerBase partManager)
			{
				var chartPartManager = partManager as ObjectModelChartPartManager;

				CT_ExtensionList extList = ChartDeserializer.Get<CT_ExtensionList>(chartPartManager, false);
				if (extList == null)
					return;

				// get uri
				String uri;
				CT_Extension.Read(chartPartManager, out uri);

				// try to cast to concrete extension
				var ext = CT_Extension_DataLabels.TryCreate(uri);
				// A recognised extension is pushed so that its 2012 child elements can find it.
				// The early return stops the generic extension from also being added.
				if (ext != null)
				{
					extList.List.Add(ext);
					ChartDeserializer.Push(chartPartManager, ext);
					return;
				}

				var ext2 = CT_Extension_DataLabelsRange.TryCreate(uri);
				if (ext2 != null)
				{
					extList.List.Add(ext2);
					ChartDeserializer.Push(chartPartManager, ext2);
					return;
				}

				// create Extension
				var extension = new CT_Extension
									{
										Uri = uri,
									};
				extList.List.Add(extension);
			}

			/// <summary>
			/// Sets the leader-line flag on the CT_Extension_DataLabels that LoadExt_Chart pushed,
			/// using the same boolean reader as LoadAutoUpdate.
			/// </summary>
			public static void LoadShowLeaderLines_Chart2012(XmlPartManagerBase partManager)
			{
				var chartPartManager = partManager as ObjectModelChartPartManager;

				CT_Extension_DataLabels p = ChartDeserializer.Get<CT_Extension_DataLabels>(chartPartManager, false);
				if (p == null)
					return;

				CT_Boolean val = CT_Boolean.Read(chartPartManager, ElementNamespaceContext.Chart);
				p.ShowLeaderLines = val;
			}

			/// <summary>
			/// Same as LoadShowLeaderLines_Chart2012, but it sets the ShowDataLabelsRange flag.
			/// </summary>
			public static void LoadShowDataLabelsRange_Chart2012(XmlPartManagerBase partManager)
			{
				var chartPartManager = partManager as ObjectModelChartPartManager;

				CT_Extension_DataLabels p = ChartDeserializer.Get<CT_Extension_DataLabels>(chartPartManager, false);
				if (p == null)
					return;

				CT_Boolean val = CT_Boolean.Read(chartPartManager, ElementNamespaceContext.Chart);
				p.ShowDataLabelsRange = val;
			}

			/// <summary>
			/// Creates an empty lines node on the data-labels extension and pushes it so that any
			/// nested formatting elements have a target.
			/// </summary>
			public static void LoadLeaderLines_Chart2012(XmlPartManagerBase partManager)
			{
				var chartPartManager = partManager as ObjectModelChartPartManager;

				CT_Extension_DataLabels p = ChartDeserializer.Get<CT_Extension_DataLabels>(chartPartManager, false);
				if (p == null)
					return;

				// create LeaderLines
				var ll = new CT_ChartLines();
				p.LeaderLines = ll;

				// Push
				ChartDeserializer.Push(chartPartManager, ll);
			}

			/// <summary>
			/// Creates an empty layout node on the data-labels extension and pushes it for its
			/// nested elements.
			/// </summary>
			public static void LoadLayout_Chart2012(XmlPartManagerBase partManager)
			{
				var chartPartManager = partManager as ObjectModelChartPartManager;

				CT_Extension_DataLabels p = ChartDeserializer.Get<CT_Extension_DataLabels>(chartPartManager, false);
				if (p == null)
					return;

				// create Layout
				var layout = new CT_Layout();
				p.Layout = layout;

				// Push
				ChartDeserializer.Push(chartPartManager, layout);
			}

			/// <summary>
			/// Creates the range node under the data-labels-range extension and pushes it, so
			/// LoadF_Chart2012 can set its formula.
			/// </summary>
			public static void LoadDataLabelsRange(XmlPartManagerBase partManager)
			{
				var chartPartManager = partManager as ObjectModelChartPartManager;

				// Get parent Extension element
				CT_Extension_DataLabelsRange p = ChartDeserializer.Get<CT_Extension_DataLabelsRange>(chartPartManager, false);
				if (p == null)
					return;

				// create DataLabelsRange
				var dlr = new CT_SeriesDataLabelsRange();
				p.DataLabelsRange = dlr;

				// Push
				ChartDeserializer.Push(chartPartManager, dlr);
			}

			#endregion Methods - Load - Extensions

			#endregion Methods - Load

			#endregion Methods

			#region Properties

			#region Properties - PartName

			/// <summary>
			/// An instance auto-property with no checks; none of the static handlers in this file
			/// reads it.
			/// </summary>
			public String PartName { get; set; }

			#endregion Properties - PartName

			#region Properties - Workbook

			/// <summary>
			/// Also an instance auto-property that none of the static handlers in this file uses.
			/// </summary>
			public Workbook Workbook { get; set; }

			#endregion Properties - Workbook

			#endregion Properties

		}
	}
