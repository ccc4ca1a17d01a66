#region Using directives 

using System.Collections.Generic;
using System.Linq;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart;
 
#endregion // Using directives

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
	internal partial class ChartDeserializer
	{
		#region Methods

		#region Private Methods
		#region TryLoad_CT_ScatterSer

		private static bool TryLoad_CT_ScatterSer(XmlPartManagerBase pm)
		{
			// A scatter series is only loaded when a CT_ScatterChart can be found; otherwise false
			// is returned and nothing is pushed or attached.
			var parent = Get<CT_ScatterChart>(pm, false);
			if (parent == null)
				return false;

			// The list properties start empty rather than null so later data point, trendline,
			// error-bar and extension loads can add to them directly.
			var obj = new CT_ScatterSer()
			{
				DPt = new List<CT_DPt>(),
				ExtLst = new List<CT_Extension>(),
				ErrBars = new List<CT_ErrBars>(),
				Trendline = new List<CT_Trendline>(),

				ParentChart = parent
			};

			// Added to the parent's Ser list before the push so the series is attached even if
			// none of its children are read.
			parent.Ser.Add(obj);
			// Pushed so child elements such as order, dPt, trendline or errBars find this series
			// as their enclosing object.
			Push(pm, obj);
			return true;
		} 
		#endregion 

		#region TryLoad_CT_SurfaceSer

		private static bool TryLoad_CT_SurfaceSer(XmlPartManagerBase pm)
		{
			// A surface series may sit under either the 2D or the 3D surface chart.
			var parentTypes = new[] { typeof(CT_SurfaceChart), typeof(CT_Surface3DChart) };

			var impl = SerializationUtils.GetISupportSetPropertyImpl(pm, parentTypes, false);
			if (impl == null)
				return false;

			CT_SurfaceSer obj;

			obj = new CT_SurfaceSer()
			{
				ExtLst = new List<CT_Extension>(),
				ParentChart = impl as IChart
			};

			// Attached through SetProperty rather than a typed list, since the two possible
			// parents share no list property here.
			impl.SetProperty(ElementPropertyIds.series, obj);
			Push(pm, obj);
			return true;
		} 
		#endregion 
		#endregion // Private Methods

		#region Public Methods

		/// <summary>
		/// Reads the next Xml node in the Part and sets the {dLbls} property on the {obj} from the top of the stack.
		/// </summary>
		public static void LoadDLbls(XmlPartManagerBase partManager)
		{
			var pm = partManager as ObjectModelChartPartManager;

			// Data labels may belong to a whole chart or to one series; the first matching type
			// found on the stack receives them.
			var parentTypes = new[]
			{
				typeof(CT_AreaChart),
				typeof(CT_AreaSer),
				typeof(CT_Area3DChart),

				typeof(CT_LineChart),
				typeof(CT_LineSer),
				typeof(CT_Line3DChart),

				typeof(CT_StockChart),

				typeof(CT_RadarChart),
				typeof(CT_RadarSer),

				typeof(CT_ScatterChart),
				typeof(CT_ScatterSer),

				typeof(CT_PieChart),
				typeof(CT_PieSer),
				typeof(CT_Pie3DChart),

				typeof(CT_DoughnutChart),

				typeof(CT_BarChart),
				typeof(CT_BarSer),
				typeof(CT_Bar3DChart),

				typeof(CT_OfPieChart),

				typeof(CT_BubbleChart),
				typeof(CT_BubbleSer)
			};
			// When no listed parent is found the element is ignored and nothing is pushed, so its
			// children are not attached to this object.
			var impl = SerializationUtils.GetISupportSetPropertyImpl(pm, parentTypes, false);

			if (impl == null)
				return;

			var val = new CT_DLbls();
			impl.SetProperty(ElementPropertyIds.dLbls, val);
			// Pushed so the label settings read next attach to this CT_DLbls.
			Push(pm, val);
		}

		/// <summary>
		/// Reads the next Xml node in the Part and sets the {dropLines} property on the {obj} from the top of the stack.
		/// </summary>
		public static void LoadDropLines(XmlPartManagerBase partManager)
		{
			var pm = partManager as ObjectModelChartPartManager;

			// Only area, line and stock charts, 2D or 3D, accept drop lines.
			var parentTypes = new[]
			{
				typeof(CT_AreaChart),

				typeof(CT_Area3DChart),

				typeof(CT_LineChart),

				typeof(CT_Line3DChart),

				typeof(CT_StockChart)
			};
			var impl = SerializationUtils.GetISupportSetPropertyImpl(pm, parentTypes, false);

			if (impl == null)
				return;

			var val = new CT_ChartLines();
			impl.SetProperty(ElementPropertyIds.dropLines, val);
			Push(pm, val);
		}

		/// <summary>
		/// Reads the next Xml node in the Part and sets the {axId} property on the {obj} from the top of the stack.
		/// </summary>
		public static void LoadAxId(XmlPartManagerBase partManager)
		{
			var pm = partManager as ObjectModelChartPartManager;

			// Axis ids belong to chart groups and to the axes themselves; the same id value links
			// each chart group to its axes.
			var parentTypes = new[]
			{
				typeof(CT_AreaChart),

				typeof(CT_Area3DChart),

				typeof(CT_LineChart),

				typeof(CT_Line3DChart),

				typeof(CT_StockChart),

				typeof(CT_RadarChart),

				typeof(CT_ScatterChart),

				typeof(CT_BarChart),

				typeof(CT_Bar3DChart),

				typeof(CT_SurfaceChart),
				typeof(CT_Surface3DChart),

				typeof(CT_BubbleChart),

				typeof(CT_ValAx),
				typeof(CT_CatAx),
				typeof(CT_DateAx),
				typeof(CT_SerAx)
			};
			var impl = SerializationUtils.GetISupportSetPropertyImpl(pm, parentTypes, false);

			if (impl == null)
				return;

			// Read as a plain value and not pushed, since an axis id has no children.
			var val = CT_UnsignedInt.Read(pm, true);
			impl.SetProperty(ElementPropertyIds.axId, val);
		}

		/// <summary>
		/// Reads the next Xml node in the Part and sets the {order} property on the {obj} from the top of the stack.
		/// </summary>
		public static void LoadOrder(XmlPartManagerBase partManager)
		{
			var pm = partManager as ObjectModelChartPartManager;

			var parentTypes = new[]
			{
				typeof(CT_Trendline),

				typeof(CT_AreaSer),
				typeof(CT_LineSer),
				typeof(CT_RadarSer),
				typeof(CT_ScatterSer),
				typeof(CT_PieSer),
				typeof(CT_BarSer),
				typeof(CT_SurfaceSer),
				typeof(CT_BubbleSer)
			};

			var impl = SerializationUtils.GetISupportSetPropertyImpl(pm, parentTypes, false);

			if (impl == null)
				return;

			// Order under a trendline is read as a byte into a CT_Order, which is pushed; under a
			// series it is read as a CT_UnsignedInt and nothing is pushed.
			var trendLine = impl as CT_Trendline;
			if (trendLine != null)
			{
				byte val;
				CT_Order.Read(pm, out val);
				var order = new CT_Order(){ Val = val };
				trendLine.Order = order;
				Push(pm, order);
				return;
			}

			// Read with false, whereas LoadAxId reads with true; the flag's meaning is not shown
			// here.
			CT_UnsignedInt tmp = CT_UnsignedInt.Read(pm, false);
			impl.SetProperty(ElementPropertyIds.order, tmp);
		}

		/// <summary>
		/// Reads the next Xml node in the Part and sets the {dPt} property on the {obj} from the top of the stack.
		/// </summary>
		public static void LoadDPt(XmlPartManagerBase partManager)
		{
			var pm = partManager as ObjectModelChartPartManager;
			// Surface series are not listed, so data points under them are dropped.
			var parentTypes = new[]
			{
				typeof(CT_AreaSer), 
				typeof(CT_LineSer),
				typeof(CT_RadarSer),
				typeof(CT_ScatterSer),
				typeof(CT_PieSer),
				typeof(CT_BarSer),
				typeof(CT_BubbleSer)
			};
			var impl = SerializationUtils.GetISupportSetPropertyImpl(pm, parentTypes, false);

			if (impl == null)
				return;

			// Each dPt produces its own CT_DPt; SetProperty receives one per element.
			var dpt = new CT_DPt();
			impl.SetProperty(ElementPropertyIds.dPt, dpt);
			Push(pm, dpt);
		}

		/// <summary>
		/// Reads the next Xml node in the Part and sets the {trendline} property on the {obj} from the top of the stack.
		/// </summary>
		public static void LoadTrendline(XmlPartManagerBase partManager)
		{
			var pm = partManager as ObjectModelChartPartManager;

			// Radar, pie and surface series take no trendlines here.
			var parentTypes = new[]
			{
				typeof(CT_AreaSer), 
				typeof(CT_LineSer),
				typeof(CT_ScatterSer),
				typeof(CT_BarSer),
				typeof(CT_BubbleSer)
			};
			var impl = SerializationUtils.GetISupportSetPropertyImpl(pm, parentTypes, false);

			if (impl == null)
				return;

			var obj = new CT_Trendline();
			impl.SetProperty(ElementPropertyIds.trendline, obj);
			Push(pm, obj);
		}

		/// <summary>
		/// Reads the next Xml node in the Part and sets the {errBars} property on the {obj} from the top of the stack.
		/// </summary>
		public static void LoadErrBars(XmlPartManagerBase partManager)
		{
			var pm = partManager as ObjectModelChartPartManager;

			// Error bars share the trendline parent list, not the data point one.
			var parentTypes = new[]
			{
				typeof(CT_AreaSer),
				typeof(CT_LineSer),
				typeof(CT_ScatterSer),
				typeof(CT_BarSer),
				typeof(CT_BubbleSer)
			};
			var impl = SerializationUtils.GetISupportSetPropertyImpl(pm, parentTypes, false);

			if (impl == null)
				return;

			var obj = new CT_ErrBars();
			impl.SetProperty(ElementPropertyIds.errBars, obj);
			Push(pm, obj);
		}

		/// <summary>
		/// Reads the next Xml node in the Part and sets the {cat} property on the {obj} from the top of the stack.
		/// </summary>
		public static void LoadCat(XmlPartManagerBase partManager)
		{
			var pm = partManager as ObjectModelChartPartManager;

			// Scatter and bubble series are absent, so a cat element under them is ignored here.
			var parentTypes = new[]
			{
				typeof(CT_AreaSer),
				typeof(CT_LineSer),
				typeof(CT_RadarSer),
				typeof(CT_PieSer),
				typeof(CT_BarSer),
				typeof(CT_SurfaceSer)
			};
			var impl = SerializationUtils.GetISupportSetPropertyImpl(pm, parentTypes, false);

			if (impl == null)
				return;

			var obj = new CT_AxDataSource();
			impl.SetProperty(ElementPropertyIds.cat, obj);
			Push(pm, obj);
		}

		/// <summary>
		/// Reads the next Xml node in the Part and sets the {val} property on the {obj} from the top of the stack.
		/// </summary>
		public static void LoadVal(XmlPartManagerBase partManager)
		{
			// Checked before the series lookup, so a val read while an error-bars element is
			// nearest on the stack becomes its numeric value and nothing is pushed; only when no
			// CT_ErrBars is found does val become a series' numeric data source.
			var pm = partManager as ObjectModelChartPartManager;

			// In case of minus, we want to set the value to the CT_ErrBars
			var errBars = Get<CT_ErrBars>(pm, false);
			if (errBars != null)
			{
				errBars.Val = CT_Double.Read(pm);
				return;
			}

			var parentTypes = new[]
			{
				typeof(CT_AreaSer),
				typeof(CT_LineSer),
				typeof(CT_RadarSer),
				typeof(CT_PieSer),
				typeof(CT_BarSer),
				typeof(CT_SurfaceSer)
			};
			var impl = SerializationUtils.GetISupportSetPropertyImpl(pm, parentTypes, false);

			if (impl == null)
				return;

			var obj = new CT_NumDataSource();
			impl.SetProperty(ElementPropertyIds.val, obj);
			Push(pm, obj);
		}

		/// <summary>
		/// Reads the next Xml node in the Part and sets the {invertIfNegative} property on the {obj} from the top of the stack.
		/// </summary>
		public static void LoadInvertIfNegative(XmlPartManagerBase partManager)
		{
			var pm = partManager as ObjectModelChartPartManager;

			// CT_DPt is listed so a single data point can override the series setting.
			var parentTypes = new[]
			{
				typeof(CT_DPt), 
				typeof(CT_BarSer),
				typeof(CT_BubbleSer)
			};
			var impl = SerializationUtils.GetISupportSetPropertyImpl(pm, parentTypes, false);

			if (impl == null)
				return;

			// The boolean is read in the chart namespace context, and nothing is pushed.
			var val = CT_Boolean.Read(pm, ElementNamespaceContext.Chart);
			impl.SetProperty(ElementPropertyIds.invertIfNegative, val);
		}

		/// <summary>
		/// Reads the next Xml node in the Part and sets the {bubble3D} property on the {obj} from the top of the stack.
		/// </summary>
		public static void LoadBubble3D(XmlPartManagerBase partManager)
		{
			var pm = partManager as ObjectModelChartPartManager;

			// Accepted on the chart group, the series and single data points.
			var parentTypes = new[]
			{
				typeof(CT_DPt), 
				typeof(CT_BubbleChart),
				typeof(CT_BubbleSer)
			};
			var impl = SerializationUtils.GetISupportSetPropertyImpl(pm, parentTypes, false);

			if (impl == null)
				return;

			var val = CT_Boolean.Read(pm, ElementNamespaceContext.Chart);
			impl.SetProperty(ElementPropertyIds.bubble3D, val);
		}

		/// <summary>
		/// Reads the next Xml node in the Part and sets the {explosion} property on the {obj} from the top of the stack.
		/// </summary>
		public static void LoadExplosion(XmlPartManagerBase partManager)
		{
			var pm = partManager as ObjectModelChartPartManager;

			var parentTypes = new[]
			{
				typeof(CT_DPt), 
				typeof(CT_PieSer)
			};
			var impl = SerializationUtils.GetISupportSetPropertyImpl(pm, parentTypes, false);

			if (impl == null)
				return;

			// Explosion is read with false like series order and is not pushed.
			var val = CT_UnsignedInt.Read(pm, false);
			impl.SetProperty(ElementPropertyIds.explosion, val);
		}

		/// <summary>
		/// Reads the next Xml node in the Part and sets the {trendlineType} property on the {obj} from the top of the stack.
		/// </summary>
		public static void LoadTrendlineType(XmlPartManagerBase partManager)
		{
			var pm = partManager as ObjectModelChartPartManager;

			// Only a trendline on the stack takes a type; otherwise the element is ignored.
			var obj = Get<CT_Trendline>(pm, false);
			if (obj == null)
				return;

			ST_TrendlineType val;
			CT_TrendlineType.Read(pm, out val);
			var trendlineType = new CT_TrendlineType() { Val = val };
			obj.TrendlineType = trendlineType;
		}

		/// <summary>
		/// Reads the next Xml node in the Part and sets the {period} property on the {obj} from the top of the stack.
		/// </summary>
		public static void LoadPeriod(XmlPartManagerBase partManager)
		{
			var pm = partManager as ObjectModelChartPartManager;

			// Period applies only to trendlines; with none on the stack the element is skipped.
			var obj = Get<CT_Trendline>(pm, false);
			if (obj == null)
				return;

			// Read as a byte, as for trendline order.
			byte val;
			CT_Period.Read(pm, out val);
			var period = new CT_Period() { Val = val };
			obj.Period = period;
		}

		#endregion // Public Methods

		#endregion // Methods
	}
}
