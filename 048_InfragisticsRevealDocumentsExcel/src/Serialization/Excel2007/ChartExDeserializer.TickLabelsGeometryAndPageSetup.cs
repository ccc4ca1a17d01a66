/*
 * Handlers that build an in-memory chart-ex object model while the part is read, one per XML
 * element. Each handler casts the generic part manager to ObjectModelChartExPartManager, fetches
 * the parent object it expects with Get<T>, and returns quietly if none is found. Container
 * handlers create a child object, attach it to the parent's property or list, and Push it so that
 * handlers for nested elements can fetch it with Get. Leaf handlers (offset, rect, margins, page
 * setup, header and footer text) read the value through the manager and assign it without pushing.
 * Each handler therefore depends on the handler for its enclosing element having pushed the parent
 * first.
 */
using System;

using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers;

using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx;

using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart;
using System.Diagnostics.CodeAnalysis;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
	internal partial class ChartExDeserializer
	{
		public static void LoadMinorTickMarks( XmlPartManagerBase partManager )
		{
			// The as cast gives null rather than throwing if a different manager type is passed;
			// every handler below starts the same way.
			ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;

			// Get looks up the axis that an earlier handler pushed. If there is none, nothing is
			// read or attached, so a tick-mark element outside an axis is skipped.
			var axis = Get<CT_Axis>( manager, true );

			if ( axis == null )
				return;

			// The tick-mark type is nullable. Whatever Read yields, including null, is stored
			// unchanged in Type.
			ST_TickMarksType? val;
			CT_TickMarks.Read( manager, out val );
			var group = new CT_TickMarks() { Type = val };
			axis.MinorTickMarks = group;
			// Pushed so that children of the minor tick-mark element can attach to this object.
			Push( manager, group );
		}

		public static void LoadTickLabels( XmlPartManagerBase partManager )
		{
			ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;

			var axis = Get<CT_Axis>( manager, true );

			if ( axis == null )
				return;

			// The tick-labels object starts empty. Its content comes only from nested handlers,
			// which find it through the following Push.
			var group = new CT_TickLabels();
			axis.TickLabels = group;
			Push( manager, group );
		}

		public static void LoadUnitsLabel( XmlPartManagerBase partManager )
		{
			ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;

			// Units labels attach to an axis-units object, not directly to the axis.
			var axisUnits = Get<CT_AxisUnits>( manager, true );

			if ( axisUnits == null )
				return;

			var group = new CT_AxisUnitsLabel();
			axisUnits.UnitsLabel = group;
			Push( manager, group );
		}

		public static void LoadCustGeom( XmlPartManagerBase partManager )
		{
			ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;

			// Custom and preset geometry are both stored on the same shape-properties Group1. Each
			// handler sets only its own member and does not clear the other.
			var shapeProperties = Get<CT_ShapeProperties_DML>( manager, true );

			if ( shapeProperties == null )
				return;

			var group = new CT_CustomGeometry2D();
			shapeProperties.Group1.CustGeom = group;
			Push( manager, group );
		}

		public static void LoadPrstGeom( XmlPartManagerBase partManager )
		{
			ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;

			// Despite the variable name, this is the shape-properties object. The preset geometry
			// goes on its Group1.PrstGeom.
			var prstGeom = Get<CT_ShapeProperties_DML>( manager, true );

			if ( prstGeom == null )
				return;

			var group = new CT_PresetGeometry2D();
			prstGeom.Group1.PrstGeom = group;
			Push( manager, group );
		}

		public static void LoadOff( XmlPartManagerBase partManager )
		{
			ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;

			var transform2D = Get<CT_Transform2D>( manager, true );

			if ( transform2D == null )
				return;

			// The offset is a leaf. The point is read in full here and is not pushed, so nothing
			// nested can attach to it.
			CT_Point2D val = DMLUtils.Read_CT_Point2D( manager );
			transform2D.Offset = val;
		}

		public static void LoadGdLst( XmlPartManagerBase partManager )
		{
			ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;

			// The guide, adjust-handle, connection-site, rect and path list handlers all need a
			// CT_CustomGeometry2D pushed by LoadCustGeom. Without one, each of them returns
			// without reading.
			var customGeometry2D = Get<CT_CustomGeometry2D>( manager, true );

			if ( customGeometry2D == null )
				return;

			var group = new CT_GeomGuideList();
			customGeometry2D.GdLst = group;
			// Pushing the guide list lets its child elements find it.
			Push( manager, group );
		}

		public static void LoadAhLst( XmlPartManagerBase partManager )
		{
			ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;

			var customGeometry2D = Get<CT_CustomGeometry2D>( manager, true );

			if ( customGeometry2D == null )
				return;

			var group = new CT_AdjustHandleList();
			customGeometry2D.AhLst = group;
			// Pushed so that LoadAhXY and LoadAhPolar can fetch it and add handles to it.
			Push( manager, group );
		}

		public static void LoadCxnLst( XmlPartManagerBase partManager )
		{
			ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;

			var customGeometry2D = Get<CT_CustomGeometry2D>( manager, true );

			if ( customGeometry2D == null )
				return;

			var group = new CT_ConnectionSiteList();
			customGeometry2D.CxnLst = group;
			// Pushed so that LoadCxn can fetch it and add connection sites.
			Push( manager, group );
		}

		public static void LoadRect( XmlPartManagerBase partManager )
		{
			ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;

			var customGeometry2D = Get<CT_CustomGeometry2D>( manager, true );

			if ( customGeometry2D == null )
				return;

			// The rect is read in full and assigned. It replaces any rect set earlier on the same
			// geometry.
			CT_GeomRect val = DMLUtils.Read_CT_GeomRect( manager );
			customGeometry2D.Rect = val;
		}

		public static void LoadPathLst( XmlPartManagerBase partManager )
		{
			ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;

			var customGeometry2D = Get<CT_CustomGeometry2D>( manager, true );

			if ( customGeometry2D == null )
				return;

			var group = new CT_Path2DList();
			// Pushed so that path handlers nested under the list can reach it.
			customGeometry2D.PathLst = group;
			Push( manager, group );
		}

		public static void LoadAhXY( XmlPartManagerBase partManager )
		{
			ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;

			var adjustHandleList = Get<CT_AdjustHandleList>( manager, true );

			if ( adjustHandleList == null )
				return;

			var group = new CT_XYAdjustHandle();
			// XY and polar handles go into the same Handles list, so their document order is kept.
			// A duplicate element adds a second entry rather than replacing the first.
			adjustHandleList.Handles.Add( group );
			Push( manager, group );
		}

		public static void LoadAhPolar( XmlPartManagerBase partManager )
		{
			ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;

			var adjustHandleList = Get<CT_AdjustHandleList>( manager, true );

			if ( adjustHandleList == null )
				return;

			var group = new CT_PolarAdjustHandle();
			adjustHandleList.Handles.Add( group );
			Push( manager, group );
		}

		public static void LoadPos( XmlPartManagerBase partManager )
		{
			// A position can belong to any of these three owners. GetISupportSetPropertyImpl is
			// asked for whichever of them the manager can supply.
			Type[] typeArray = new Type[] { typeof( CT_XYAdjustHandle ), typeof( CT_PolarAdjustHandle ), typeof( CT_ConnectionSite ) };

			ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;

			// The point is created empty and is not pushed. It is only handed to the owner, if one
			// is found.
			var pos = new CT_AdjPoint2D();
			var impl = SerializationUtils.GetISupportSetPropertyImpl( manager, typeArray, false );

			if ( impl != null )
				impl.SetProperty( ElementPropertyIds.CT_XYAdjustHandle_Pos, pos );
		}

		public static void LoadCxn( XmlPartManagerBase partManager )
		{
			ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;

			var connectionSiteList = Get<CT_ConnectionSiteList>( manager, true );

			if ( connectionSiteList == null )
				return;

			var group = new CT_ConnectionSite();
			// Each connection-site element appends a new entry, so sites keep their document
			// order.
			connectionSiteList.Cxn.Add( group );
			Push( manager, group );
		}

		public static void LoadClose( XmlPartManagerBase partManager )
		{
			ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;

			var path2D = Get<CT_Path2D>( manager, true );

			if ( path2D == null )
				return;

			var group = new CT_Path2DClose();
			// A close command is appended but not pushed, because nothing nests inside it here.
			path2D.Commands.Add( group );
		}

		public static void LoadMoveTo( XmlPartManagerBase partManager )
		{
			ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;

			var path2D = Get<CT_Path2D>( manager, true );

			if ( path2D == null )
				return;

			var group = new CT_Path2DMoveTo();
			path2D.Commands.Add( group );
			// Move, line, quadratic and cubic commands are pushed so that LoadPt_DML can give them
			// their points.
			Push( manager, group );
		}

		public static void LoadLnTo( XmlPartManagerBase partManager )
		{
			ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;

			var path2D = Get<CT_Path2D>( manager, true );

			if ( path2D == null )
				return;

			var group = new CT_Path2DLineTo();
			// Commands are appended to one list in the order they are read, which keeps the
			// drawing order of the path.
			path2D.Commands.Add( group );
			Push( manager, group );
		}

		public static void LoadArcTo( XmlPartManagerBase partManager )
		{
			ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;

			var path2D = Get<CT_Path2D>( manager, true );

			if ( path2D == null )
				return;

			var group = new CT_Path2DArcTo();
			// The arc command is appended but not pushed. Later handlers cannot fetch it through
			// Get.
			path2D.Commands.Add( group );
		}

		public static void LoadQuadBezTo( XmlPartManagerBase partManager )
		{
			ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;

			var path2D = Get<CT_Path2D>( manager, true );

			if ( path2D == null )
				return;

			var group = new CT_Path2DQuadBezierTo();
			path2D.Commands.Add( group );
			// Quadratic and cubic commands are pushed once each. Their points arrive one by one
			// through LoadPt_DML.
			Push( manager, group );
		}

		public static void LoadCubicBezTo( XmlPartManagerBase partManager )
		{
			ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;

			var path2D = Get<CT_Path2D>( manager, true );

			if ( path2D == null )
				return;

			var group = new CT_Path2DCubicBezierTo();
			path2D.Commands.Add( group );
			Push( manager, group );
		}

		public static void LoadPt_DML( XmlPartManagerBase partManager )
		{
			// These are the command types that can own a point. The close and arc commands are not
			// among them.
			Type[] typeArray = new Type[]
								{
								 typeof( CT_Path2DMoveTo ),
								 typeof( CT_Path2DLineTo ),
								 typeof( CT_Path2DQuadBezierTo ),
								 typeof( CT_Path2DCubicBezierTo )
								};

			ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;

			// The point is created empty here and is not pushed, so nothing nested can attach to
			// it.
			var pt = new CT_AdjPoint2D();
			var impl = SerializationUtils.GetISupportSetPropertyImpl( manager, typeArray, false );

			if ( impl != null )
				impl.SetProperty( ElementPropertyIds.CT_Path2DMoveTo_Pt, pt );
		}

		public static void LoadFmtOvr( XmlPartManagerBase partManager )
		{
			ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;

			var formatOverrides = Get<CT_FormatOverrides>( manager, true );

			if ( formatOverrides == null )
				return;

			var group = new CT_FormatOverride();
			// Each override element appends a new entry. Duplicates are kept.
			formatOverrides.FmtOvr.Add( group );
			Push( manager, group );
		}

		public static void LoadHeaderFooter( XmlPartManagerBase partManager )
		{
			ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;

			var printSettings = Get<CT_PrintSettings>( manager, true );

			if ( printSettings == null )
				return;

			bool alignWithMargins, differentOddEven, differentFirst;
			// The three flags are read first, because the header/footer object is built with them
			// in its initializer.
			CT_HeaderFooter_Chart.Read( manager, out alignWithMargins, out differentOddEven, out differentFirst );
			var headerFooter = new CT_HeaderFooter_Chart()
								   {
								   AlignWithMargins = alignWithMargins,
								   DifferentOddEven = differentOddEven,
								   DifferentFirst = differentFirst
								   };
			printSettings.HeaderFooter = headerFooter;
			// Pushed so that nested header and footer text elements can fill it in.
			Push( manager, headerFooter );
		}

		public static void LoadPageMargins( XmlPartManagerBase partManager )
		{
			ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;

			var printSettings = Get<CT_PrintSettings>( manager, true );

			if ( printSettings == null )
				return;

			// Margins are read in one call and replace any earlier value. They are not pushed.
			var pageMargins = CT_PageMargins_Chart.Read( manager );
			printSettings.PageMargins = pageMargins;
		}

		public static void LoadPageSetup( XmlPartManagerBase partManager )
		{
			ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;

			// Page setup uses the extended print-settings type, not the CT_PrintSettings used by
			// the margins and header/footer handlers.
			var printSettingsEx = Get<CT_PrintSettingsEx>( manager, true );

			if ( printSettingsEx == null )
				return;

			var pageSetup = CT_PageSetup.Read( manager );
			printSettingsEx.PageSetupEx = pageSetup;
		}

		public static void LoadOddHeader( XmlPartManagerBase partManager )
		{
			ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;

			// The four text handlers fetch CT_HeaderFooter, which is a different type from the
			// CT_HeaderFooter_Chart that LoadHeaderFooter creates.
			var headerFooter = Get<CT_HeaderFooter>( manager, true );

			if ( headerFooter == null )
				return;

			// The element's text is read through GetString. A second odd-header element overwrites
			// the first.
			string val = GetString( manager );
			headerFooter.OddHeader = val;
		}

		public static void LoadOddFooter( XmlPartManagerBase partManager )
		{
			ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;

			var headerFooter = Get<CT_HeaderFooter>( manager, true );

			if ( headerFooter == null )
				return;

			// Same pattern as the odd header: the string read last wins.
			string val = GetString( manager );
			headerFooter.OddFooter = val;
		}

		public static void LoadEvenHeader( XmlPartManagerBase partManager )
		{
			ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;

			var headerFooter = Get<CT_HeaderFooter>( manager, true );

			if ( headerFooter == null )
				return;

			// The even-page header is stored separately from the odd one, so each can hold its own
			// text.
			string val = GetString( manager );
			headerFooter.EvenHeader = val;
		}

		public static void LoadEvenFooter( XmlPartManagerBase partManager )
		{
			ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;

			var headerFooter = Get<CT_HeaderFooter>( manager, true );

			if ( headerFooter == null )
				return;

			// This is the last of the four text handlers. Like the others, it does nothing when no
			// header/footer object is available.
			string val = GetString( manager );
			headerFooter.EvenFooter = val;
		}
	}
}
