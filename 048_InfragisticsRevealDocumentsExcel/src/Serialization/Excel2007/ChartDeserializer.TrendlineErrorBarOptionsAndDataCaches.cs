/*
 * Builds chart objects while chart XML is read, one handler per element. Each handler casts the
 * part manager, looks up the object it belongs to with Get or
 * SerializationUtils.GetISupportSetPropertyImpl, and returns without change if none is found.
 * Simple elements are read from the current element and assigned as a value. Container elements
 * get a new object that is attached to the parent and passed to Push, which is how later handlers
 * such as LoadNumCache and LoadFormatCode find their parent. So a parent's handler has to run
 * before its children's: numRef, then numCache, then formatCode.
 */
using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
	using System.Collections.Generic;
	using Excel.Serialization.XLSX;
	using Excel.Serialization.XLSX.DML.Chart;
	using Excel2007.XLSX.PartManagers;
	using OfficeOpenXml.Core;
	using OfficeOpenXml.Core.PartManagers;

	
	internal partial class ChartDeserializer
	{
		
		/// <summary>
		/// Fills the trendline's Forward value. When no CT_Trendline is found, CT_Double.Read is
		/// never called and the element leaves the model unchanged.
		/// </summary>
		public static void LoadForward(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			CT_Trendline trendline = Get<CT_Trendline>( chartPartManager, false );
			if ( trendline == null )
				return;

			CT_Double forward = CT_Double.Read( chartPartManager );
			trendline.Forward = forward;
		}

		
		/// <summary>
		/// Same pattern as LoadForward, filling Backward instead.
		/// </summary>
		public static void LoadBackward(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			CT_Trendline trendline = Get<CT_Trendline>( chartPartManager, false );
			if ( trendline == null )
				return;

			CT_Double backward = CT_Double.Read( chartPartManager );
			trendline.Backward = backward;
		}

		
		/// <summary>
		/// Same pattern as LoadForward, filling the trendline's Intercept.
		/// </summary>
		public static void LoadIntercept(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			CT_Trendline trendline = Get<CT_Trendline>( chartPartManager, false );
			if ( trendline == null )
				return;

			CT_Double intercept = CT_Double.Read( chartPartManager );
			trendline.Intercept = intercept;
		}

		
		public static void LoadDispRSqr(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			CT_Trendline trendline = Get<CT_Trendline>( chartPartManager, false );
			if ( trendline == null )
				return;

			// Boolean flags are read with the Chart namespace context, unlike the CT_Double reads
			// above, which take only the manager.
			CT_Boolean dispRSqr = CT_Boolean.Read( chartPartManager, ElementNamespaceContext.Chart );
			trendline.DispRSqr = dispRSqr;
		}

		
		public static void LoadDispEq(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			CT_Trendline trendline = Get<CT_Trendline>( chartPartManager, false );
			if ( trendline == null )
				return;

			CT_Boolean dispEq = CT_Boolean.Read( chartPartManager, ElementNamespaceContext.Chart );
			trendline.DispEq = dispEq;
		}

		
		public static void LoadTrendlineLbl(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			CT_Trendline trendline = Get<CT_Trendline>( chartPartManager, false );
			if ( trendline == null )
				return;

			// The label starts empty and is pushed so that the elements nested inside it can be
			// attached to it.
			CT_TrendlineLbl lbl = new CT_TrendlineLbl();
			trendline.TrendlineLbl = lbl;
			Push(chartPartManager, lbl);
		}

		
		public static void LoadErrDir(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			CT_ErrBars bars = Get<CT_ErrBars>( chartPartManager, false);
			if ( bars == null )
				return;

			ST_ErrDir val;
			// The enum value arrives through the out parameter and is wrapped in a new CT_ErrDir
			// before being assigned to the error bars. LoadErrBarType and LoadErrValType follow
			// the same steps for their own enums.
			CT_ErrDir.Read( chartPartManager, out val );
			CT_ErrDir dir = new CT_ErrDir { Val = val };
			bars.ErrDir = dir;
		}

		
		public static void LoadErrBarType(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			CT_ErrBars bars = Get<CT_ErrBars>( chartPartManager, false );
			if ( bars == null )
				return;

			ST_ErrBarType val;
			CT_ErrBarType.Read(chartPartManager, out val);
			CT_ErrBarType type = new CT_ErrBarType { Val = val};
			bars.ErrBarType = type;
		}

		
		public static void LoadErrValType(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			CT_ErrBars bars = Get<CT_ErrBars>( chartPartManager, false);
			if ( bars == null )
				return;

			ST_ErrValType val;
			CT_ErrValType.Read(chartPartManager, out val);
			CT_ErrValType type = new CT_ErrValType { Val = val };
			bars.ErrValType = type;
		}

		
		public static void LoadNoEndCap(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			CT_ErrBars bars = Get<CT_ErrBars>( chartPartManager, false );
			if ( bars == null )
				return;

			// NoEndCap is a plain boolean value on the error bars and, unlike Plus and Minus, is
			// not pushed.
			CT_Boolean noEndCap = CT_Boolean.Read( chartPartManager, ElementNamespaceContext.Chart );
			bars.NoEndCap = noEndCap;
		}

		
		public static void LoadPlus(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			CT_ErrBars bars = Get<CT_ErrBars>( chartPartManager, false );
			if ( bars == null )
				return;

			// Plus and Minus share the CT_NumDataSource type. Pushing it lets a following numRef
			// or numLit element attach to it through LoadNumRef or LoadNumLit.
			CT_NumDataSource plus = new CT_NumDataSource();
			bars.Plus = plus;
			Push( chartPartManager, plus );
		}

		
		public static void LoadMinus(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			CT_ErrBars bars = Get<CT_ErrBars>( chartPartManager, false );
			if ( bars == null )
				return;

			CT_NumDataSource minus = new CT_NumDataSource();
			bars.Minus = minus;
			Push( chartPartManager, minus );
		}

		
		public static void LoadNumRef(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			// Either parent type is accepted: a CT_NumDataSource such as the one pushed by
			// LoadPlus or LoadMinus, or a CT_AxDataSource. Since the parent's exact type is not
			// known, the new object is set through SetProperty with a property id.
			Type[] types = new Type[2] { typeof(CT_NumDataSource), typeof(CT_AxDataSource) };
			ISupportSetProperty obj = SerializationUtils.GetISupportSetPropertyImpl( chartPartManager, types, false );
			if ( obj == null )
				return;

			CT_NumRef numRef = new CT_NumRef();
			obj.SetProperty( ElementPropertyIds.NumRef, numRef );
			Push( chartPartManager, numRef );
		}

		
		public static void LoadNumLit(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			Type[] types = new Type[2] { typeof(CT_NumDataSource), typeof(CT_AxDataSource) };
			ISupportSetProperty obj = SerializationUtils.GetISupportSetPropertyImpl(chartPartManager, types, false);
			if ( obj == null )
				return;

			// Both lists start empty rather than null, so entries can be appended to them.
			var numLit = new CT_NumData
			{
				ExtLst = new List<CT_Extension>(),
				Pt = new List<CT_NumVal>(),
			};

			obj.SetProperty( ElementPropertyIds.NumLit, numLit );
			Push( chartPartManager, numLit );
		}

		
		public static void LoadNumCache(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			// Only a CT_NumRef parent, such as the one pushed by LoadNumRef, can hold the cache. A
			// numCache with no such parent is ignored.
			CT_NumRef numRef = Get<CT_NumRef>( chartPartManager, false );
			if ( numRef == null )
				return;

			var numData = new CT_NumData
			{
				ExtLst = new List<CT_Extension>(),
				Pt = new List<CT_NumVal>(),
			};

			numRef.NumCache = numData;
			Push( chartPartManager, numData );
		}

		
		public static void LoadFormatCode(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			// Works for both the cache from LoadNumCache and the literal from LoadNumLit, because
			// both are CT_NumData.
			CT_NumData numData = Get<CT_NumData>( chartPartManager, false );
			if ( numData == null )
				return;

			// The element's text is stored as is: a format code of 0.00% goes into FormatCode
			// unchanged. Nothing is pushed for this value.
			var value = chartPartManager.XmlReadManager.CurrentElementValue;

			numData.FormatCode = value;
		}

		
		public static void LoadMultiLvlStrRef(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			// MultiLvlStrRef and StrLit attach only to a CT_AxDataSource, never to a
			// CT_NumDataSource.
			CT_AxDataSource axDataSource = Get<CT_AxDataSource>( chartPartManager, false );
			if ( axDataSource == null )
				return;

			CT_MultiLvlStrRef multiLvlStrRef = new CT_MultiLvlStrRef();
			axDataSource.MultiLvlStrRef = multiLvlStrRef;
			Push( chartPartManager, multiLvlStrRef );
		}

		
		public static void LoadStrLit(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			CT_AxDataSource axDataSource = Get<CT_AxDataSource>( chartPartManager, false );
			if ( axDataSource == null )
				return;

			// Only Pt is initialized here, while the numeric literal in LoadNumLit also gets an
			// ExtLst.
			var strData = new CT_StrData
			{
				Pt = new List<CT_StrVal>(),
			};
			axDataSource.StrLit = strData;
			Push( chartPartManager, strData );
		}

		
		public static void LoadMultiLvlStrCache(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			// Continues the multiLvlStrRef chain. The pushed cache is what LoadLvl looks up next.
			CT_MultiLvlStrRef multiLvlStrRef = Get<CT_MultiLvlStrRef>( chartPartManager, false );
			if ( multiLvlStrRef == null )
				return;

			CT_MultiLvlStrData data = new CT_MultiLvlStrData();
			multiLvlStrRef.MultiLvlStrCache = data;
			Push(chartPartManager, data);
		}

		
		public static void LoadLvl(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			CT_MultiLvlStrData multiLvlStrData = Get<CT_MultiLvlStrData>( chartPartManager, false );
			if ( multiLvlStrData == null )
				return;

			// Pt is set here, while Lvl on the parent is used as its constructor leaves it.
			var lvl = new CT_Lvl
			{
				Pt = new List<CT_StrVal>(),
			};
			// Each level is appended rather than replacing the last. Two lvl elements therefore
			// leave Lvl with two entries in reading order, the first at index 0.
			multiLvlStrData.Lvl.Add( lvl );
			Push( chartPartManager, lvl );
		}

		
		public static void LoadShowLeaderLines(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			CT_DLbls dLbls = Get<CT_DLbls>( chartPartManager, false );
			if ( dLbls == null )
				return;

			CT_Boolean value = CT_Boolean.Read( chartPartManager, ElementNamespaceContext.Chart );
			// The value is stored through SetProperty with a property id rather than through a
			// typed setter.
			dLbls.SetProperty( ElementPropertyIds.ShowLeaderLines, value );
			Push(chartPartManager, value);
		}

		
		public static void LoadLeaderLines(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			CT_DLbls dLbls = Get<CT_DLbls>(chartPartManager, false);
			if (dLbls == null)
				return;

			// Leader lines use the same CT_ChartLines type as the high-low lines in
			// LoadHiLowLines. The new object is pushed so its nested elements can be applied to
			// it.
			var value = new CT_ChartLines();
			dLbls.SetProperty( ElementPropertyIds.LeaderLines, value );
			Push( chartPartManager, value );
		}

		
		public static void LoadGapDepth(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			// Gap depth is accepted only under a 3D area, line or bar chart. Under any other
			// parent the element is dropped.
			Type[] types = new Type[3] { typeof(CT_Area3DChart), typeof(CT_Line3DChart), typeof(CT_Bar3DChart) };
			ISupportSetProperty obj = SerializationUtils.GetISupportSetPropertyImpl(chartPartManager, types, false);
			if ( obj == null )
				return;

			ushort val;
			// The amount is read as an unsigned 16-bit value, so it cannot be negative. It is
			// wrapped in a new CT_GapAmount and not pushed.
			CT_GapAmount.Read( chartPartManager, out val );
			var gapAmount = new CT_GapAmount { Val = val };

			obj.SetProperty( ElementPropertyIds.GapDepth, gapAmount );
		}

		
		public static void LoadHiLowLines(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			// High-low lines, and the up-down bars in LoadUpDownBars, attach to either a line
			// chart or a stock chart.
			Type[] types = new Type[2] { typeof(CT_LineChart), typeof(CT_StockChart) };

			ISupportSetProperty obj = SerializationUtils.GetISupportSetPropertyImpl( chartPartManager, types, false );
			if ( obj == null )
				return;

			var hiLowLines = new CT_ChartLines();
			obj.SetProperty( ElementPropertyIds.HiLowLines, hiLowLines );
			Push( chartPartManager, hiLowLines );
		}

		
		public static void LoadUpDownBars(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			Type[] types = new Type[2] { typeof(CT_LineChart), typeof(CT_StockChart) };

			ISupportSetProperty obj = SerializationUtils.GetISupportSetPropertyImpl(chartPartManager, types, false);
			if ( obj == null )
				return;

			var upDownBars = new CT_UpDownBars();
			obj.SetProperty( ElementPropertyIds.UpDownBars, upDownBars );
			Push( chartPartManager, upDownBars );
		}

		
		public static void LoadSmooth(XmlPartManagerBase partManager)
		{
			ObjectModelChartPartManager chartPartManager = partManager as ObjectModelChartPartManager;

			// Smooth is accepted at chart level (CT_LineChart) or per series (CT_LineSer,
			// CT_ScatterSer). It is a plain value and is not pushed.
			Type[] types = new Type[3] { typeof(CT_LineChart), typeof(CT_LineSer), typeof(CT_ScatterSer) };

			ISupportSetProperty obj = SerializationUtils.GetISupportSetPropertyImpl( chartPartManager, types, false );
			if ( obj == null )
				return;

			CT_Boolean smooth = CT_Boolean.Read( chartPartManager, ElementNamespaceContext.Chart );
			obj.SetProperty( ElementPropertyIds.Smooth, smooth );
		}
	}
}
