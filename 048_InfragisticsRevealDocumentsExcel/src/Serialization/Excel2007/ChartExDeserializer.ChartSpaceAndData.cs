/*
 * Builds the in-memory model of an extended chart part as its XML is read: each static Load method
 * handles one element, creates the matching model object, attaches it to an enclosing object
 * fetched with Get, and usually Pushes it so the element's children can find it. LoadChartSpace
 * must run first, since it pushes both the deserializer and the CT_ChartSpaceEx root that later
 * handlers attach to. LoadChartSpace_End closes the part by storing the finished chart space in
 * the workbook's ChartDeserializationCache under the part's short name. Handlers that find no
 * parent return early and push nothing.
 */
using System;
using System.Globalization;
using TS = Infragistics.Reveal.Documents.Excel.Serialization.XLSX;
using TSPartManagers = Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using TSDML = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;
using TSChartEx = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx;
using TSChart = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
	internal partial class ChartExDeserializer
	{
		/// <summary>
		/// Opens a chart part by pushing two objects in order: the deserializer carrying the short
		/// part name, then the empty CT_ChartSpaceEx root that the other handlers look up with Get.
		/// </summary>
		public static void LoadChartSpace(XmlPartManagerBase partManager)
		{
			TSPartManagers.ObjectModelChartExPartManager m = partManager as TSPartManagers.ObjectModelChartExPartManager;
			ChartExDeserializer obj = new ChartExDeserializer(m);
			// The short name of the part being read becomes the cache key used in
			// LoadChartSpace_End.
			obj.PartName = TS.SerializationUtils.GetShortPartName(m.ExcelDocumentManager.ActivePart.Uri);
			Push(m, obj);
			TSChartEx.CT_ChartSpaceEx chartExSpace = new TSChartEx.CT_ChartSpaceEx();
			Push(m, chartExSpace);
		}

		/// <summary>
		/// Finishes the part: named references are loaded, the document manager's
		/// Excel2007ChartData is attached, and the chart space is added to the workbook cache.
		/// </summary>
		public static void LoadChartSpace_End(XmlPartManagerBase partManager)
		{
			TSPartManagers.ObjectModelChartExPartManager m = partManager as TSPartManagers.ObjectModelChartExPartManager;
			ChartExDeserializer obj = Get<ChartExDeserializer>(m, true);
			TSChartEx.CT_ChartSpaceEx chartEx = Get<TSChartEx.CT_ChartSpaceEx>(partManager, true);
			PopulateNamedReferenceTable(m.ExcelDocumentManager.LoadManager, chartEx.NamedReferences);
			chartEx.Excel2007ChartData = m.ExcelDocumentManager.Excel2007ChartData;
			// The cache is created lazily, so the first chart part read in a workbook creates it
			// and later parts reuse it.
			if (obj.Workbook.ChartDeserializationCache == null)
			{
				obj.Workbook.ChartDeserializationCache = new ChartDeserializationCache();
			}
			obj.Workbook.ChartDeserializationCache._Charts.Add(obj.PartName, chartEx);
		}

		/// <summary>
		/// Creates the chartData container and pushes it, so that externalData and data children
		/// can attach to it through Get&lt;CT_ChartData&gt;.
		/// </summary>
		public static void LoadChartData(XmlPartManagerBase partManager)
		{
			TSPartManagers.ObjectModelChartExPartManager m = partManager as TSPartManagers.ObjectModelChartExPartManager;
			TSChartEx.CT_ChartData chartData = new TSChartEx.CT_ChartData();
			TSChartEx.CT_ChartSpaceEx chartEx = Get<TSChartEx.CT_ChartSpaceEx>(m, true);
			if (chartEx == null)
			{
				return;
			}
			chartEx.ChartData = chartData;
			Push(m, chartData);
		}

		/// <summary>
		/// Creates the chart element under the chart space and pushes it; LoadTitle and
		/// LoadPlotArea attach to it.
		/// </summary>
		public static void LoadChart(XmlPartManagerBase partManager)
		{
			TSPartManagers.ObjectModelChartExPartManager m = partManager as TSPartManagers.ObjectModelChartExPartManager;
			TSChartEx.CT_ChartEx chart = new TSChartEx.CT_ChartEx();
			TSChartEx.CT_ChartSpaceEx chartEx = Get<TSChartEx.CT_ChartSpaceEx>(m, true);
			if (chartEx == null)
			{
				return;
			}
			chartEx.Chart = chart;
			Push(m, chart);
		}

		/// <summary>
		/// Reads shape properties and attaches them to whichever listed element type
		/// GetISupportSetPropertyImpl returns. Only the black and white mode is read from the
		/// attributes here.
		/// </summary>
		public static void LoadSpPr(XmlPartManagerBase partManager)
		{
			// Element types that can own an spPr child; the order is the order passed to
			// GetISupportSetPropertyImpl.
			var sp = new[] {
				typeof(TSChartEx.CT_ChartSpaceEx),                typeof(TSChartEx.CT_ChartTitle),                typeof(TSChartEx.CT_PlotAreaEx),                typeof(TSChartEx.CT_PlotSurface),                typeof(TSChartEx.CT_Series),                typeof(TSChartEx.CT_DataPoint),                typeof(TSChartEx.CT_DataLabels),                typeof(TSChartEx.CT_DataLabel),                typeof(TSChartEx.CT_Axis),                typeof(TSChartEx.CT_AxisTitle),                typeof(TSChartEx.CT_AxisUnitsLabel),                typeof(TSChartEx.CT_Gridlines),                typeof(TSChartEx.CT_LegendEx),                typeof(TSChartEx.CT_FormatOverride)            };
			TSPartManagers.ObjectModelChartExPartManager m = partManager as TSPartManagers.ObjectModelChartExPartManager;
			ST_BlackWhiteMode? bwMode = null;
			TSDML.CT_ShapeProperties_DML.Read(m, out bwMode);
			TSDML.CT_ShapeProperties_DML obj = new TSDML.CT_ShapeProperties_DML()
			{
				BwMode = bwMode,
			};
			ISupportSetProperty isp = TS.SerializationUtils.GetISupportSetPropertyImpl(m, sp, false);
			if (isp != null)
			{
				isp.SetProperty(ElementPropertyIds.ExcelChartEx_Sp, obj);
			}
			// The properties object is pushed even when no owner was found, so its child elements
			// still have an object to fill.
			Push(m, obj);
		}

		/// <summary>
		/// Same pattern as LoadSpPr for text properties, with a shorter list of owner types,
		/// because text formatting applies only to titles, labels, axes, legend and chart space.
		/// </summary>
		public static void LoadTxPr(XmlPartManagerBase partManager)
		{
			var tx = new[] {
				typeof(TSChartEx.CT_ChartSpaceEx),                typeof(TSChartEx.CT_ChartTitle),                typeof(TSChartEx.CT_DataLabels),                typeof(TSChartEx.CT_DataLabel),                typeof(TSChartEx.CT_Axis),                typeof(TSChartEx.CT_AxisTitle),                typeof(TSChartEx.CT_AxisUnitsLabel),                typeof(TSChartEx.CT_LegendEx)            };
			TSPartManagers.ObjectModelChartExPartManager m = partManager as TSPartManagers.ObjectModelChartExPartManager;
			TSDML.CT_TextBody_DML obj = new TSDML.CT_TextBody_DML();
			ISupportSetProperty isp = TS.SerializationUtils.GetISupportSetPropertyImpl(m, tx, false);
			if (isp != null)
			{
				isp.SetProperty(ElementPropertyIds.ExcelChartEx_TxPr, obj);
			}
			Push(m, obj);
		}

		/// <summary>
		/// The colour mapping is read before the chart space is looked up, so when no chart space
		/// is found the mapping is read and then dropped.
		/// </summary>
		public static void LoadClrMapOvr(XmlPartManagerBase partManager)
		{
			TSPartManagers.ObjectModelChartExPartManager m = partManager as TSPartManagers.ObjectModelChartExPartManager;
			TSDML.CT_ColorMapping clrMapOvr = TSDML.CT_ColorMapping.Read(m);
			TSChartEx.CT_ChartSpaceEx chartEx = Get<TSChartEx.CT_ChartSpaceEx>(m, true);
			if (chartEx == null)
			{
				return;
			}
			chartEx.ClrMapOvr = clrMapOvr;
			Push(m, clrMapOvr);
		}

		/// <summary>
		/// No new collection is built. The wrapper's FmtOvr is set to the chart space's FmtOvrs,
		/// and the wrapper is pushed so that fmtOvr children have a container.
		/// </summary>
		public static void LoadFmtOvrs(XmlPartManagerBase partManager)
		{
			TSPartManagers.ObjectModelChartExPartManager m = partManager as TSPartManagers.ObjectModelChartExPartManager;
			TSChartEx.CT_FormatOverrides fmtOvrs = new TSChartEx.CT_FormatOverrides();
			TSChartEx.CT_ChartSpaceEx chartEx = Get<TSChartEx.CT_ChartSpaceEx>(m, true);
			if (chartEx == null)
			{
				return;
			}
			// Assigned only after the null check, because chartEx.FmtOvrs cannot be read when
			// there is no chart space.
			fmtOvrs.FmtOvr = chartEx.FmtOvrs;
			Push(m, fmtOvrs);
		}

		public static void LoadPrintSettings(XmlPartManagerBase partManager)
		{
			TSPartManagers.ObjectModelChartExPartManager m = partManager as TSPartManagers.ObjectModelChartExPartManager;
			TSChartEx.CT_PrintSettingsEx printSettings = new TSChartEx.CT_PrintSettingsEx();
			TSChartEx.CT_ChartSpaceEx chartEx = Get<TSChartEx.CT_ChartSpaceEx>(m, true);
			if (chartEx == null)
			{
				return;
			}
			chartEx.PrintSettings = printSettings;
			Push(m, printSettings);
		}

		/// <summary>
		/// Extension lists can appear under almost every chart element, so this list of owner types
		/// is the longest; the list is stored on the first owner found.
		/// </summary>
		public static void LoadExtLst(XmlPartManagerBase partManager)
		{
			var ext = new[] {
				typeof(TSChartEx.CT_ChartSpaceEx),                typeof(TSChartEx.CT_ChartData),                typeof(TSChartEx.CT_Data),                typeof(TSChartEx.CT_ChartEx),                typeof(TSChartEx.CT_ChartTitle),                typeof(TSChartEx.CT_PlotAreaEx),                typeof(TSChartEx.CT_PlotAreaRegion),                typeof(TSChartEx.CT_PlotSurface),                typeof(TSChartEx.CT_Series),                typeof(TSChartEx.CT_DataPoint),                typeof(TSChartEx.CT_DataLabels),                typeof(TSChartEx.CT_DataLabel),                typeof(TSChartEx.CT_SeriesLayoutProperties),                typeof(TSChartEx.CT_Axis),                typeof(TSChartEx.CT_AxisTitle),                typeof(TSChartEx.CT_AxisUnits),                typeof(TSChartEx.CT_AxisUnitsLabel),                typeof(TSChartEx.CT_Gridlines),                typeof(TSChartEx.CT_TickMarks),                typeof(TSChartEx.CT_TickLabels),                typeof(TSChartEx.CT_LegendEx),                typeof(TSChartEx.CT_FormatOverride)            };
			TSPartManagers.ObjectModelChartExPartManager m = partManager as TSPartManagers.ObjectModelChartExPartManager;
			TS.CT_ExtensionList obj = new TS.CT_ExtensionList();
			ISupportSetProperty isp = TS.SerializationUtils.GetISupportSetPropertyImpl(m, ext, false);
			if (isp != null)
			{
				isp.SetProperty(ElementPropertyIds.ExcelChartEx_Extensions, obj);
			}
			Push(m, obj);
		}

		/// <summary>
		/// Reads the externalData id and autoUpdate flag and attaches them to the current chart
		/// data. Nothing is pushed, because this handler gives no child elements a container.
		/// </summary>
		public static void LoadExternalData(XmlPartManagerBase partManager)
		{
			TSPartManagers.ObjectModelChartExPartManager m = partManager as TSPartManagers.ObjectModelChartExPartManager;
			bool? autoUpdate = null;
			string id = null;
			TSChart.CT_ExternalData.Read(m, out autoUpdate, out id);
			TSChartEx.CT_ExternalDataEx obj = new TSChartEx.CT_ExternalDataEx()
			{
				Id = id,
			};
			// AutoUpdate is set only when the attribute was present; otherwise the property keeps
			// whatever default CT_ExternalDataEx gives it.
			if (autoUpdate.HasValue)
			{
				obj.AutoUpdate = autoUpdate.Value;
			}
			TSChartEx.CT_ChartData chartData = Get<TSChartEx.CT_ChartData>(m, true);
			if (chartData == null)
			{
				return;
			}
			chartData.ExternalData = obj;
		}

		/// <summary>
		/// Each data element is appended to chartData.Data, so several data blocks keep their
		/// document order, and each one is pushed so its dimensions attach to it.
		/// </summary>
		public static void LoadData(XmlPartManagerBase partManager)
		{
			TSPartManagers.ObjectModelChartExPartManager m = partManager as TSPartManagers.ObjectModelChartExPartManager;
			uint id = 0;
			TSChartEx.CT_Data.Read(m, out id);
			TSChartEx.CT_Data data = new TSChartEx.CT_Data()
			{
				Id = id,
			};
			TSChartEx.CT_ChartData chartData = Get<TSChartEx.CT_ChartData>(m, true);
			if (chartData == null)
			{
				return;
			}
			chartData.Data.Add(data);
			Push(m, data);
		}

		/// <summary>
		/// Attaches the numeric dimension to the current data block; a second numDim in the same
		/// block replaces the first.
		/// </summary>
		public static void LoadNumDim(XmlPartManagerBase partManager)
		{
			TSPartManagers.ObjectModelChartExPartManager m = partManager as TSPartManagers.ObjectModelChartExPartManager;
			TSChartEx.CT_Data data = Get<TSChartEx.CT_Data>(m, true);
			if (data == null)
			{
				return;
			}
			TSChartEx.ST_NumericDimensionType type;
			TSChartEx.CT_NumericDimension.Read(m, out type);
			TSChartEx.CT_NumericDimension numDim = new TSChartEx.CT_NumericDimension()
			{
				Type = type,
			};
			data.NumDim = numDim;
			Push(m, numDim);
		}

		/// <summary>
		/// String dimensions go to one of two slots depending on their type: cat goes to StrDim and
		/// colorStr goes to StrDimColor.
		/// </summary>
		public static void LoadStrDim(XmlPartManagerBase partManager)
		{
			TSPartManagers.ObjectModelChartExPartManager m = partManager as TSPartManagers.ObjectModelChartExPartManager;
			TSChartEx.CT_Data data = Get<TSChartEx.CT_Data>(m, true);
			if (data == null)
			{
				return;
			}
			TSChartEx.ST_StringDimensionType type;
			TSChartEx.CT_StringDimension.Read(m, out type);
			TSChartEx.CT_StringDimension strDim = new TSChartEx.CT_StringDimension()
			{
				Type = type,
			};
			// Any other string dimension type matches no case and is stored nowhere, but it is
			// still pushed below, so its children are read into an object that no parent holds.
			switch (type)
			{
				case TSChartEx.ST_StringDimensionType.cat:
					data.StrDim = strDim;
					break;
				case TSChartEx.ST_StringDimensionType.colorStr:
					data.StrDimColor = strDim;
					break;
			}
			Push(m, strDim);
		}

		/// <summary>
		/// A formula element can sit under a numeric dimension, a string dimension or text data; it
		/// is stored as ExcelChartEx_F on the owner that is found.
		/// </summary>
		public static void LoadF(XmlPartManagerBase partManager)
		{
			var f = new[] {
				typeof(TSChartEx.CT_NumericDimension),                typeof(TSChartEx.CT_StringDimension),                typeof(TSChartEx.CT_TextData)            };
			TSPartManagers.ObjectModelChartExPartManager m = partManager as TSPartManagers.ObjectModelChartExPartManager;
			TSChartEx.CT_Formula formula = TSChartEx.CT_Formula.Read(m);
			ISupportSetProperty isp = TS.SerializationUtils.GetISupportSetPropertyImpl(m, f, false);
			if (isp != null)
			{
				isp.SetProperty(ElementPropertyIds.ExcelChartEx_F, formula);
			}
			Push(m, formula);
		}

		/// <summary>
		/// A number format is read with the same CT_Formula reader as f, but it is stored as
		/// ExcelChartEx_Nf and only under dimensions.
		/// </summary>
		public static void LoadNf(XmlPartManagerBase partManager)
		{
			var nf = new[] {
				typeof(TSChartEx.CT_NumericDimension),                typeof(TSChartEx.CT_StringDimension)            };
			TSPartManagers.ObjectModelChartExPartManager m = partManager as TSPartManagers.ObjectModelChartExPartManager;
			TSChartEx.CT_Formula formula = TSChartEx.CT_Formula.Read(m);
			ISupportSetProperty isp = TS.SerializationUtils.GetISupportSetPropertyImpl(m, nf, false);
			if (isp != null)
			{
				isp.SetProperty(ElementPropertyIds.ExcelChartEx_Nf, formula);
			}
			Push(m, formula);
		}

		/// <summary>
		/// Creates a numeric level with its point count, format code and name, appends it to the
		/// dimension's Lvl list and pushes it so pt elements can attach.
		/// </summary>
		public static void LoadLvl(XmlPartManagerBase partManager)
		{
			TSPartManagers.ObjectModelChartExPartManager m = partManager as TSPartManagers.ObjectModelChartExPartManager;
			TSChartEx.CT_NumericDimension numericDimension = Get<TSChartEx.CT_NumericDimension>(m, true);
			if (numericDimension == null)
			{
				return;
			}
			uint ptCount = 0;
			string formatCode = null;
			string name = null;
			// This reader is passed partManager, while the other readers in this file are passed
			// the cast m.
			TSChartEx.CT_NumericLevel.Read(partManager, out ptCount, out formatCode, out name);
			TSChartEx.CT_NumericLevel obj = new TSChartEx.CT_NumericLevel()
			{
				FormatCode = formatCode,
				Name = name,
				PtCount = ptCount,
			};
			numericDimension.Lvl.Add(obj);
			Push(m, obj);
		}

		/// <summary>
		/// Each pt is read, its text is parsed as a number and the value is appended to the current
		/// numeric level. It is not pushed, because points have no children handled here.
		/// </summary>
		public static void LoadPt(XmlPartManagerBase partManager)
		{
			TSPartManagers.ObjectModelChartExPartManager m = partManager as TSPartManagers.ObjectModelChartExPartManager;
			TSChartEx.CT_NumericLevel level = Get<TSChartEx.CT_NumericLevel>(m, true);
			if (level == null)
			{
				return;
			}
			TSChartEx.CT_NumericValue val = TSChartEx.CT_NumericValue.Read(m);
			string strValue = partManager.XmlReadManager.CurrentElementValue;
			double numValue;
			// The parse uses the invariant culture and allows exponents, so "1.5E3" gives 1500
			// whatever the machine's locale. If the parse fails, TryParse leaves numValue at 0, so
			// "abc" is stored as 0 rather than raising an error.
			double.TryParse(strValue, NumberStyles.Float, CultureInfo.InvariantCulture, out numValue);
			val.Value = numValue;
			level.Pt.Add(val);
		}

		/// <summary>
		/// The same title element name serves both axes and charts. If Get finds a CT_Axis, an axis
		/// title is created; otherwise a chart title is read and attached to the chart.
		/// </summary>
		public static void LoadTitle(XmlPartManagerBase partManager)
		{
			TSPartManagers.ObjectModelChartExPartManager m = partManager as TSPartManagers.ObjectModelChartExPartManager;
			object obj = null;
			// Get is called here with false, while most handlers pass true.
			TSChartEx.CT_Axis axis = Get<TSChartEx.CT_Axis>(m, false);
			if (axis != null)
			{
				TSChartEx.CT_AxisTitle title = new TSChartEx.CT_AxisTitle();
				axis.Title = title;
				obj = title;
			}
			else
			{
				TSChartEx.CT_ChartTitle chartTitle = TSChartEx.CT_ChartTitle.Read(m);
				TSChartEx.CT_ChartEx chartEx = Get<TSChartEx.CT_ChartEx>(m, false);
				if (chartEx != null)
				{
					chartEx.Title = chartTitle;
					obj = chartTitle;
				}
			}
			// The title is pushed only if it was attached to an axis or a chart, so an orphan
			// title leaves no object for its children.
			if (obj != null)
			{
				Push(m, obj);
			}
		}

		/// <summary>
		/// Creates the plot area under the current chart and pushes it so regions and axes can
		/// attach to it.
		/// </summary>
		public static void LoadPlotArea(XmlPartManagerBase partManager)
		{
			TSPartManagers.ObjectModelChartExPartManager m = partManager as TSPartManagers.ObjectModelChartExPartManager;
			TSChartEx.CT_ChartEx chart = Get<TSChartEx.CT_ChartEx>(m, true);
			if (chart == null)
			{
				return;
			}
			TSChartEx.CT_PlotAreaEx plotArea = new TSChartEx.CT_PlotAreaEx();
			chart.PlotArea = plotArea;
			Push(m, plotArea);
		}
	}
}
