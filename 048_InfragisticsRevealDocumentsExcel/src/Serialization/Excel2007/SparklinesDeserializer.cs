/*
 * Reads the sparkline groups of a worksheet part into intermediate CT_SparklineGroup objects, then
 * turns them into the worksheet's sparkline groups. RegisterElementCallbacks ties each
 * namespace-qualified element name to a static callback on the part manager. A sparklineGroups
 * element pushes a fresh deserializer onto the part manager's context stack, and later callbacks
 * fetch it and the current group or sparkline from that stack, returning early when either is
 * absent. A sparklineGroup pushes a CT_SparklineGroup, whose color and sparklines children fill it
 * in. When the sparklineGroups children have loaded, Commit replaces the worksheet's groups with
 * ones built from what was collected.
 */
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System;
using System.Collections.Generic;
using System.Linq;
using E6 = Infragistics.Reveal.Documents.OfficeOpenXml.Excel.NamespaceDefinitions.Excel2006Main;
using Excel2006 = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.Excel2006;
using MainSpreadsheet = Infragistics.Reveal.Documents.OfficeOpenXml.Excel.NamespaceDefinitions.SpreadsheetMLMain;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
	internal class SparklinesDeserializer
	{
		/// <summary>
		/// Registration and the switch in LoadColorHelper both build keys by appending a local name
		/// to this prefix, so the two places must use the same strings or a color element will be
		/// read but not stored.
		/// </summary>
		private const string SparklineNamespace = "http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/";

		/// <summary>
		/// Target of Commit; set only by the constructor, which LoadSparklineGroups calls with the
		/// part manager's worksheet.
		/// </summary>
		private Worksheet _worksheet;
		/// <summary>
		/// Raw groups in document order; created lazily by Groups.
		/// </summary>
		private List<CT_SparklineGroup> _groups;

		/// <summary>
		/// Bit set describing where the reader currently is; only the Sparklines bit exists.
		/// </summary>
		[Flags]
		private enum ContextFlags
		{
			None = 0,
			Sparklines = 1 << 0,
		}

		/// <summary>
		/// Set by LoadSparklines and cleared by LoadSparklinesEnd, so LoadF can tell a sparkline's
		/// f from a group-level f.
		/// </summary>
		private ContextFlags _contextFlags = ContextFlags.None;

		public SparklinesDeserializer( Worksheet worksheet )
		{
			this._worksheet = worksheet;
		}

		private bool IsDeserializingSparklines => ( this._contextFlags & ContextFlags.Sparklines ) == ContextFlags.Sparklines;

		/// <summary>
		/// Never returns null: the list is created on first access, so Commit sees an empty list
		/// when no group was read.
		/// </summary>
		public List<CT_SparklineGroup> Groups
		{
			get
			{
				if ( null == this._groups )
					this._groups = new List<CT_SparklineGroup>();

				return this._groups;
			}
		}

		/// <summary>
		/// Looks up the deserializer pushed by LoadSparklineGroups; a null result makes every
		/// caller do nothing, so sparkline elements outside a sparklineGroups scope are ignored.
		/// </summary>
		private static SparklinesDeserializer GetDeserializer( ObjectModelWorksheetPartManager partManager, bool assert = true )
		{
			var deserializer = partManager.ContextStack.Get<SparklinesDeserializer>();
			if ( null == deserializer )
				return null;

			return deserializer;
		}

		/// <summary>
		/// Same lookup as GetDeserializer for any class type; used to find the current
		/// CT_SparklineGroup or CT_Sparkline.
		/// </summary>
		private static T Get<T>( ObjectModelWorksheetPartManager partManager, bool assert = true ) where T : class
		{
			var t = partManager.ContextStack.Get<T>();
			if ( null == t )
				return null;

			return t;
		}

		#region RegisterElementCallbacks

		public static void RegisterElementCallbacks( ObjectModelWorksheetPartManager wsPartManager )
		{
			// The element-loaded callback for sparklineGroups has to run before any nested
			// callback, since those look up the deserializer it pushes; the children-loaded
			// callback then commits.
			wsPartManager.RegisterOnElementLoadedCallback( SparklineNamespace + "sparklineGroups", LoadSparklineGroups, true );
			wsPartManager.RegisterOnChildrenLoadedCallback( SparklineNamespace + "sparklineGroups", LoadSparklineGroupsEnd, true );
			wsPartManager.RegisterOnElementLoadedCallback( SparklineNamespace + "sparklineGroup", LoadSparklineGroup, true );

			wsPartManager.RegisterOnElementLoadedCallback( SparklineNamespace + "colorAxis", LoadColorAxis, true );
			wsPartManager.RegisterOnElementLoadedCallback( SparklineNamespace + "colorFirst", LoadColorFirst, true );
			wsPartManager.RegisterOnElementLoadedCallback( SparklineNamespace + "colorHigh", LoadColorHigh, true );
			wsPartManager.RegisterOnElementLoadedCallback( SparklineNamespace + "colorLast", LoadColorLast, true );
			wsPartManager.RegisterOnElementLoadedCallback( SparklineNamespace + "colorLow", LoadColorLow, true );
			wsPartManager.RegisterOnElementLoadedCallback( SparklineNamespace + "colorMarkers", LoadColorMarkers, true );
			wsPartManager.RegisterOnElementLoadedCallback( SparklineNamespace + "colorNegative", LoadColorNegative, true );
			wsPartManager.RegisterOnElementLoadedCallback( SparklineNamespace + "colorSeries", LoadColorSeries, true );

			// This start and end pair brackets the Sparklines flag for the duration of a
			// sparklines element.
			wsPartManager.RegisterOnElementLoadedCallback( SparklineNamespace + "sparklines", LoadSparklines, true );
			wsPartManager.RegisterOnChildrenLoadedCallback( SparklineNamespace + "sparklines", LoadSparklinesEnd, true );
			wsPartManager.RegisterOnElementLoadedCallback( SparklineNamespace + "sparkline", LoadSparkline, true );
		}

		#endregion RegisterElementCallbacks

		#region Load

		#region LoadSparklineGroups

		public static void LoadSparklineGroups( XmlPartManagerBase partManager )
		{
			var pm = partManager as ObjectModelWorksheetPartManager;
			// Each sparklineGroups element gets its own deserializer, so its Groups list starts
			// empty.
			var deserializer = new SparklinesDeserializer( pm.Worksheet );
			pm.ContextStack.Push( deserializer );
		}

		#endregion LoadSparklineGroups

		#region LoadSparklineGroupsEnd

		public static void LoadSparklineGroupsEnd( XmlPartManagerBase partManager )
		{
			var pm = partManager as ObjectModelWorksheetPartManager;
			var deserializer = GetDeserializer( pm );
			if ( null == deserializer )
				return;

			// Runs once all nested elements have been handled, so every group and sparkline is
			// complete before conversion.
			deserializer.Commit( deserializer._worksheet, pm.ExcelDocumentManager.LoadManager );
		}

		#endregion LoadSparklineGroupsEnd

		#region LoadSparklineGroup

		public static void LoadSparklineGroup( XmlPartManagerBase partManager )
		{
			var pm = partManager as ObjectModelWorksheetPartManager;
			var deserializer = GetDeserializer( pm );
			if ( null == deserializer )
				return;

			// Nullable locals keep an attribute the reader does not supply as null, so it stays
			// distinguishable from false or zero on the group.
			double? manualMax = null;
			double? manualMin = null;
			double? lineWeight = null;
			ST_SparklineType? type = null;
			bool? dateAxis = null;
			ST_DispBlanksAs? displayEmptyCellsAs = null;
			bool? markers = null;
			bool? high = null;
			bool? low = null;
			bool? first = null;
			bool? last = null;
			bool? negative = null;
			bool? displayXAxis = null;
			bool? displayHidden = null;
			ST_SparklineAxisMinMax? minAxisType = null;
			ST_SparklineAxisMinMax? maxAxisType = null;
			bool? rightToLeft = null;

			CT_SparklineGroup.Read( partManager, out manualMax, out manualMin, out lineWeight, out type, out dateAxis, out displayEmptyCellsAs, out markers, out high, out low, out first, out last, out negative, out displayXAxis, out displayHidden, out minAxisType, out maxAxisType, out rightToLeft );

			var csg = new CT_SparklineGroup()
			{
				DateAxis = dateAxis,
				DisplayEmptyCellsAs = displayEmptyCellsAs,
				DisplayHidden = displayHidden,
				DisplayXAxis = displayXAxis,
				First = first,
				High = high,
				Last = last,
				LineWeight = lineWeight,
				Low = low,
				ManualMax = manualMax,
				ManualMin = manualMin,
				Markers = markers,
				MaxAxisType = maxAxisType,
				MinAxisType = minAxisType,
				Negative = negative,
				RightToLeft = rightToLeft,
				Type = type,

			};

			// Adding to Groups keeps the group for Commit; pushing it makes it the group that
			// color, sparklines, sparkline and f callbacks look up.
			deserializer.Groups.Add( csg );
			pm.ContextStack.Push( csg );
		}

		#endregion LoadSparklineGroup

		#region LoadColor*

		/// <summary>
		/// Shared body of the eight color callbacks: reads a CT_Color element and stores it in the
		/// slot that elementName selects on the current group. Nothing is stored when there is no
		/// deserializer or group, or when the name matches no case.
		/// </summary>
		public static void LoadColorHelper( XmlPartManagerBase partManager, string elementName )
		{
			var pm = partManager as ObjectModelWorksheetPartManager;
			var deserializer = GetDeserializer( pm );
			if ( null == deserializer )
				return;

			var csg = Get<CT_SparklineGroup>( pm );
			if ( null == csg )
				return;

			bool? auto = null;
			uint? indexed = null;
			ST_UnsignedIntHex? rgb = null;
			uint? theme = null;
			// Tint is not nullable, so NaN serves as its unset value.
			double tint = double.NaN;

			MainSpreadsheet.ReadCT_ColorElement( partManager, elementName, ref auto, ref indexed, ref rgb, ref theme, ref tint );
			var ci = new ColorInfo()
			{
				Auto = auto,
				Indexed = indexed,
				RGB = rgb,
				Theme = theme,
				Tint = tint,
			};

			// A repeated color element of the same name overwrites the earlier ColorInfo on the
			// group.
			switch ( elementName )
			{
				case SparklineNamespace + "colorAxis": csg.ColorAxis = ci; break;
				case SparklineNamespace + "colorFirst": csg.ColorFirst = ci; break;
				case SparklineNamespace + "colorHigh": csg.ColorHigh = ci; break;
				case SparklineNamespace + "colorLast": csg.ColorLast = ci; break;
				case SparklineNamespace + "colorLow": csg.ColorLow = ci; break;
				case SparklineNamespace + "colorMarkers": csg.ColorMarkers = ci; break;
				case SparklineNamespace + "colorNegative": csg.ColorNegative = ci; break;
				case SparklineNamespace + "colorSeries": csg.ColorSeries = ci; break;
			}
		}

		public static void LoadColorAxis( XmlPartManagerBase partManager )
		{
			LoadColorHelper( partManager, SparklineNamespace + "colorAxis" );
		}

		public static void LoadColorFirst( XmlPartManagerBase partManager )
		{
			LoadColorHelper( partManager, SparklineNamespace + "colorFirst" );
		}

		public static void LoadColorHigh( XmlPartManagerBase partManager )
		{
			LoadColorHelper( partManager, SparklineNamespace + "colorHigh" );
		}

		public static void LoadColorLast( XmlPartManagerBase partManager )
		{
			LoadColorHelper( partManager, SparklineNamespace + "colorLast" );
		}

		public static void LoadColorLow( XmlPartManagerBase partManager )
		{
			LoadColorHelper( partManager, SparklineNamespace + "colorLow" );
		}

		public static void LoadColorMarkers( XmlPartManagerBase partManager )
		{
			LoadColorHelper( partManager, SparklineNamespace + "colorMarkers" );
		}

		public static void LoadColorNegative( XmlPartManagerBase partManager )
		{
			LoadColorHelper( partManager, SparklineNamespace + "colorNegative" );
		}

		public static void LoadColorSeries( XmlPartManagerBase partManager )
		{
			LoadColorHelper( partManager, SparklineNamespace + "colorSeries" );
		}

		#endregion LoadColor*

		#region LoadSparklines

		public static void LoadSparklines( XmlPartManagerBase partManager )
		{
			var pm = partManager as ObjectModelWorksheetPartManager;
			var deserializer = GetDeserializer( pm );
			if ( null == deserializer )
				return;

			var csg = Get<CT_SparklineGroup>( pm );
			if ( null == csg )
				return;

			// Assigns a new list, so a second sparklines element in the same group drops
			// sparklines collected before it.
			csg.Sparklines = new List<CT_Sparkline>();

			// From here until LoadSparklinesEnd, LoadF sends formulas to the current sparkline.
			deserializer._contextFlags |= ContextFlags.Sparklines;
		}

		public static void LoadSparklinesEnd( XmlPartManagerBase partManager )
		{
			var pm = partManager as ObjectModelWorksheetPartManager;
			var deserializer = GetDeserializer( pm );
			if ( null == deserializer )
				return;

			deserializer._contextFlags &= ~ContextFlags.Sparklines;
		}

		/// <summary>
		/// Expects LoadSparklines to have run for the current group, since that is where the
		/// Sparklines list is created.
		/// </summary>
		public static void LoadSparkline( XmlPartManagerBase partManager )
		{
			var pm = partManager as ObjectModelWorksheetPartManager;
			var deserializer = GetDeserializer( pm );
			if ( null == deserializer )
				return;

			var csg = Get<CT_SparklineGroup>( pm );
			if ( null == csg )
				return;

			var sparkLine = new CT_Sparkline();
			// Pushed so LoadF and LoadSqref can fill in this sparkline.
			pm.ContextStack.Push( sparkLine );
			csg.Sparklines.Add( sparkLine );
		}

		/// <summary>
		/// Returns false, storing nothing, when there is no deserializer or no target object;
		/// otherwise stores the formula text and returns true. The element is read before the
		/// target is checked.
		/// </summary>
		public static bool LoadF( XmlPartManagerBase partManager )
		{
			var pm = partManager as ObjectModelWorksheetPartManager;
			var deserializer = GetDeserializer( pm, assert: false );
			if ( null == deserializer )
				return false;

			string f = null;

			E6.ReadFElement( partManager, out f );

			// With the flag set, for example inside sparklines/sparkline, the formula goes to the
			// CT_Sparkline; without it the formula belongs to the group itself.
			if ( ( deserializer._contextFlags & ContextFlags.Sparklines ) == ContextFlags.Sparklines )
			{
				var csf = Get<CT_Sparkline>( pm );
				if ( null == csf )
					return false;

				csf.F = f;
			}
			else
			{
				var csg = Get<CT_SparklineGroup>( pm );
				if ( null == csg )
					return false;

				csg.F = f;
			}

			return true;
		}

		/// <summary>
		/// Stores the sqref of the current sparkline; returns false when there is no deserializer
		/// or sparkline, true once the value is stored.
		/// </summary>
		public static bool LoadSqref( XmlPartManagerBase partManager )
		{
			var pm = partManager as ObjectModelWorksheetPartManager;
			var deserializer = GetDeserializer( pm, assert: false );
			if ( null == deserializer )
				return false;

			var csf = Get<CT_Sparkline>( pm );
			if ( null == csf )
				return false;

			string sqref = null;

			E6.ReadSqrefElement( partManager, ref sqref );

			// The identity lambda keeps each parsed item as its original string.
			var list = XmlNamespaceDefinitionBase.ParseList( sqref, ( s ) => s );

			csf.Sqref = new Excel2006.CT_Sqref()
			{
				Text = list,
			};

			return true;
		}

		#endregion LoadSparklines

		#endregion Load

		/// <summary>
		/// Clears the worksheet's groups first, so loading replaces rather than appends. Then it
		/// builds one SparklineGroup per collected group, in the same order, and hands the whole
		/// list to the worksheet at once.
		/// </summary>
		private void Commit( Worksheet ws, WorkbookLoadManagerExcel2007 loadManager )
		{
			ws.SparklineGroups.Clear();
			Sparklines.SparklineGroup graph = null;
			List<Sparklines.SparklineGroup> list = new List<Sparklines.SparklineGroup>( this.Groups.Count );
			foreach ( var group in this.Groups )
			{
				graph = new Sparklines.SparklineGroup( ws );
				// Converts the raw group into the model object; the load manager is passed along
				// for this conversion.
				graph.InitializeFrom( group, ws, loadManager );

				list.Add( graph );
			}
			ws.SparklineGroups.InitializeFrom( list );
		}
	}
}
