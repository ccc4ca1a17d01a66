using System;
using System.Linq;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel.NamespaceDefinitions;
using System.Globalization;
using System.Diagnostics;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel.Utilities;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Excel.NamespaceDefinitions
{
	#region SpreadsheetMLMain

	/// <summary>
	/// Main elements from the SpreadsheetML namespace.
	/// </summary>
	internal sealed partial class SpreadsheetMLMain : XmlNamespaceDefinitionBase
	{
		#region Methods

		#region Public Methods

			#region ReadTablePartsElement

		/// <summary>
		/// Reads the 'tableParts' element with the current partManager.
		/// Represents 'tableParts' element in the SpreadsheetML namespace.
		/// </summary>
		/// <param name="partManager">XmlPartReadManager used to read the xml.</param>
		/// <param name="countValue">countValue</param>
		public static void ReadTablePartsElement( XmlPartManagerBase partManager, out UInt32? countValue )
		{
			// Initialize out parameters
			countValue = null;

			// Loop through all xml attributes, and read their values
			foreach ( AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes )
			{
				QualifiedNameInfo qualifiedName = attr.AttributeName;
				switch ( qualifiedName.GetStrictQualifiedName( partManager.DocumentManager ) )
				{
					// UInt32.Parse rejects a negative or non-numeric count by throwing, so a
					// malformed count stops the read instead of being skipped.
					case count_Attribute: countValue = UInt32.Parse( attr.Value, CultureInfo.InvariantCulture ); break;

					default: break;
				}
			}
		}

			#endregion // ReadTablePartsElement

			#region WriteTablePartsElement

		/// <summary>
		/// Writes the given values for a 'tableParts' xml element.
		/// Represents 'tableParts' element in the SpreadsheetML namespace.
		/// </summary>
		/// <param name="partManager">XmlPartWriteManager Used to Write the xml.</param>
		/// <param name="countValue">countValue</param>
		public static void WriteTablePartsElement( XmlPartManagerBase partManager
			, UInt32? countValue = null )
		{
			// Write start element
			partManager.XmlWriteManager.WriteStartElement( tableParts );

			// Write attributes
			if ( countValue != null )
			{
				// Count is written only when given; a null count leaves the attribute out and
				// reads back as null.
				string value = countValue.Value.ToString( CultureInfo.InvariantCulture );
				partManager.XmlWriteManager.WriteAttribute( count_Attribute, value );
			}
		}

			#endregion // WriteTablePartsElement

			#region ReadTableStyleElement

		/// <summary>
		/// Reads the 'tableStyle' element with the current partManager.
		/// Represents 'tableStyle' element in the SpreadsheetML namespace.
		/// </summary>
		/// <param name="partManager">XmlPartReadManager used to read the xml.</param>
		/// <param name="nameValue">nameValue</param>
		/// <param name="pivotValue">pivotValue</param>
		/// <param name="tableValue">tableValue</param>
		/// <param name="countValue">countValue</param>
		public static void ReadTableStyleElement( XmlPartManagerBase partManager
			, out string nameValue
			, out bool pivotValue
			, out bool tableValue
			, out UInt32? countValue )
		{
			// Initialize out parameters
			nameValue = null;
			// Pivot and table default to true when the attribute is absent, matching the writer,
			// which omits them while true; a read followed by a write round-trips without adding
			// attributes.
			pivotValue = true;
			tableValue = true;
			countValue = null;

			// Loop through all xml attributes, and read their values
			foreach ( AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes )
			{
				QualifiedNameInfo qualifiedName = attr.AttributeName;
				switch ( qualifiedName.GetStrictQualifiedName( partManager.DocumentManager ) )
				{
					case name_Attribute: nameValue = attr.Value; break;
					case pivot_Attribute: pivotValue = ST_OnOff.ParseBool( attr.Value ); break;
					case table_Attribute: tableValue = ST_OnOff.ParseBool( attr.Value ); break;
					case count_Attribute: countValue = UInt32.Parse( attr.Value, CultureInfo.InvariantCulture ); break;

					default: break;
				}
			}
		}

			#endregion // ReadTableStyleElement

			#region WriteTableStyleElement

		/// <summary>
		/// Writes the given values for a 'tableStyle' xml element.
		/// Represents 'tableStyle' element in the SpreadsheetML namespace.
		/// </summary>
		/// <param name="partManager">XmlPartWriteManager Used to Write the xml.</param>
		/// <param name="nameValue">nameValue</param>
		/// <param name="pivotValue">pivotValue</param>
		/// <param name="tableValue">tableValue</param>
		/// <param name="countValue">countValue</param>
		public static void WriteTableStyleElement( XmlPartManagerBase partManager
			, string nameValue
			, bool pivotValue = true
			, bool tableValue = true
			, UInt32? countValue = null )
		{
			// Write start element
			partManager.XmlWriteManager.WriteStartElement( tableStyle );

			// Write attributes
			string value = nameValue;
			// Name is always passed to the writer, even when null, so whether a null name emits
			// anything depends on WriteAttribute.
			partManager.XmlWriteManager.WriteAttribute( name_Attribute, value );
			if ( pivotValue != true )
			{
				value = ST_OnOff.ToString( pivotValue );
				partManager.XmlWriteManager.WriteAttribute( pivot_Attribute, value );
			}
			if ( tableValue != true )
			{
				value = ST_OnOff.ToString( tableValue );
				partManager.XmlWriteManager.WriteAttribute( table_Attribute, value );
			}
			if ( countValue != null )
			{
				value = countValue.Value.ToString( CultureInfo.InvariantCulture );
				partManager.XmlWriteManager.WriteAttribute( count_Attribute, value );
			}
		}

			#endregion // WriteTableStyleElement

			#region ReadTableStyleElementElement

		/// <summary>
		/// Reads the 'tableStyleElement' element with the current partManager.
		/// Represents 'tableStyleElement' element in the SpreadsheetML namespace.
		/// </summary>
		/// <param name="partManager">XmlPartReadManager used to read the xml.</param>
		/// <param name="typeValue">typeValue</param>
		/// <param name="sizeValue">sizeValue</param>
		/// <param name="dxfIdValue">dxfIdValue</param>
		public static void ReadTableStyleElementElement( XmlPartManagerBase partManager
			, out ST_TableStyleType typeValue
			, out UInt32 sizeValue
			, out UInt32? dxfIdValue )
		{
			// Initialize out parameters
			typeValue = ST_TableStyleType.wholeTable;
			// Size starts at 1 so an element without the attribute reads the same as the writer's
			// default, which it never emits.
			sizeValue = 1;
			dxfIdValue = null;

			// Loop through all xml attributes, and read their values
			foreach ( AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes )
			{
				QualifiedNameInfo qualifiedName = attr.AttributeName;
				switch ( qualifiedName.GetStrictQualifiedName( partManager.DocumentManager ) )
				{
					// The current type is passed as the fallback, so an unrecognised type string
					// leaves wholeTable in place rather than failing.
					case type_Attribute: typeValue = ParseAttributeEnumValue<ST_TableStyleType>( attr.Value, typeValue ); break;
					case size_Attribute: sizeValue = UInt32.Parse( attr.Value, CultureInfo.InvariantCulture ); break;
					case dxfId_Attribute: dxfIdValue = UInt32.Parse( attr.Value, CultureInfo.InvariantCulture ); break;

					default: break;
				}
			}
		}

			#endregion // ReadTableStyleElementElement

			#region WriteTableStyleElementElement

		/// <summary>
		/// Writes the given values for a 'tableStyleElement' xml element.
		/// Represents 'tableStyleElement' element in the SpreadsheetML namespace.
		/// </summary>
		/// <param name="partManager">XmlPartWriteManager Used to Write the xml.</param>
		/// <param name="typeValue">typeValue</param>
		/// <param name="sizeValue">sizeValue</param>
		/// <param name="dxfIdValue">dxfIdValue</param>
		public static void WriteTableStyleElementElement( XmlPartManagerBase partManager
			, ST_TableStyleType typeValue
			, UInt32 sizeValue = 1
			, UInt32? dxfIdValue = null )
		{
			// Write start element
			partManager.XmlWriteManager.WriteStartElement( tableStyleElement );

			// Write attributes
			string value = GetEnumAttributeString( typeValue );
			partManager.XmlWriteManager.WriteAttribute( type_Attribute, value );
			// Size 1 is the value the reader assumes when the attribute is absent, so it is left
			// out; any other value, including 0, is written explicitly.
			if ( sizeValue != 1 )
			{
				value = sizeValue.ToString( CultureInfo.InvariantCulture );
				partManager.XmlWriteManager.WriteAttribute( size_Attribute, value );
			}
			if ( dxfIdValue != null )
			{
				value = dxfIdValue.Value.ToString( CultureInfo.InvariantCulture );
				partManager.XmlWriteManager.WriteAttribute( dxfId_Attribute, value );
			}
		}

			#endregion // WriteTableStyleElementElement

			#region ReadTableStyleInfoElement

		/// <summary>
		/// Reads the 'tableStyleInfo' element with the current partManager.
		/// Represents 'tableStyleInfo' element in the SpreadsheetML namespace.
		/// </summary>
		/// <param name="partManager">XmlPartReadManager used to read the xml.</param>
		/// <param name="nameValue">nameValue</param>
		/// <param name="showFirstColumnValue">showFirstColumnValue</param>
		/// <param name="showLastColumnValue">showLastColumnValue</param>
		/// <param name="showRowStripesValue">showRowStripesValue</param>
		/// <param name="showColumnStripesValue">showColumnStripesValue</param>
		public static void ReadTableStyleInfoElement( XmlPartManagerBase partManager
			, out string nameValue
			, out bool? showFirstColumnValue
			, out bool? showLastColumnValue
			, out bool? showRowStripesValue
			, out bool? showColumnStripesValue )
		{
			// Initialize out parameters
			nameValue = null;
			// All show flags start as null so the caller can tell an absent attribute from an
			// explicit false.
			showFirstColumnValue = null;
			showLastColumnValue = null;
			showRowStripesValue = null;
			showColumnStripesValue = null;

			// Loop through all xml attributes, and read their values
			foreach ( AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes )
			{
				QualifiedNameInfo qualifiedName = attr.AttributeName;
				switch ( qualifiedName.GetStrictQualifiedName( partManager.DocumentManager ) )
				{
					case name_Attribute: nameValue = attr.Value; break;
					case showFirstColumn_Attribute: showFirstColumnValue = ST_OnOff.ParseBool( attr.Value ); break;
					case showLastColumn_Attribute: showLastColumnValue = ST_OnOff.ParseBool( attr.Value ); break;
					case showRowStripes_Attribute: showRowStripesValue = ST_OnOff.ParseBool( attr.Value ); break;
					case showColumnStripes_Attribute: showColumnStripesValue = ST_OnOff.ParseBool( attr.Value ); break;

					default: break;
				}
			}
		}

			#endregion // ReadTableStyleInfoElement

			#region WriteTableStyleInfoElement

		/// <summary>
		/// Writes the given values for a 'tableStyleInfo' xml element.
		/// Represents 'tableStyleInfo' element in the SpreadsheetML namespace.
		/// </summary>
		/// <param name="partManager">XmlPartWriteManager Used to Write the xml.</param>
		/// <param name="nameValue">nameValue</param>
		/// <param name="showFirstColumnValue">showFirstColumnValue</param>
		/// <param name="showLastColumnValue">showLastColumnValue</param>
		/// <param name="showRowStripesValue">showRowStripesValue</param>
		/// <param name="showColumnStripesValue">showColumnStripesValue</param>
		public static void WriteTableStyleInfoElement( XmlPartManagerBase partManager
			, string nameValue
			, bool? showFirstColumnValue
			, bool? showLastColumnValue
			, bool? showRowStripesValue
			, bool? showColumnStripesValue )
		{
			// Write start element
			partManager.XmlWriteManager.WriteStartElement( tableStyleInfo );

			// Write attributes
			string value = nameValue;
			// Name is always handed to the writer; each show flag is written only when it has a
			// value, so null keeps the attribute out and reads back as null.
			partManager.XmlWriteManager.WriteAttribute( name_Attribute, value );
			if ( showFirstColumnValue != null )
			{
				value = ST_OnOff.ToString( showFirstColumnValue.Value );
				partManager.XmlWriteManager.WriteAttribute( showFirstColumn_Attribute, value );
			}
			if ( showLastColumnValue != null )
			{
				value = ST_OnOff.ToString( showLastColumnValue.Value );
				partManager.XmlWriteManager.WriteAttribute( showLastColumn_Attribute, value );
			}
			if ( showRowStripesValue != null )
			{
				value = ST_OnOff.ToString( showRowStripesValue.Value );
				partManager.XmlWriteManager.WriteAttribute( showRowStripes_Attribute, value );
			}
			if ( showColumnStripesValue != null )
			{
				value = ST_OnOff.ToString( showColumnStripesValue.Value );
				partManager.XmlWriteManager.WriteAttribute( showColumnStripes_Attribute, value );
			}
		}

			#endregion // WriteTableStyleInfoElement

			#region ReadTableStylesElement

		/// <summary>
		/// Reads the 'tableStyles' element with the current partManager.
		/// Represents 'tableStyles' element in the SpreadsheetML namespace.
		/// </summary>
		/// <param name="partManager">XmlPartReadManager used to read the xml.</param>
		/// <param name="countValue">countValue</param>
		/// <param name="defaultTableStyleValue">defaultTableStyleValue</param>
		/// <param name="defaultPivotStyleValue">defaultPivotStyleValue</param>
		public static void ReadTableStylesElement( XmlPartManagerBase partManager
			, out UInt32? countValue
			, out string defaultTableStyleValue
			, out string defaultPivotStyleValue )
		{
			// Initialize out parameters
			countValue = null;
			// Default style names stay null when the attributes are absent.
			defaultTableStyleValue = null;
			defaultPivotStyleValue = null;

			// Loop through all xml attributes, and read their values
			foreach ( AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes )
			{
				QualifiedNameInfo qualifiedName = attr.AttributeName;
				switch ( qualifiedName.GetStrictQualifiedName( partManager.DocumentManager ) )
				{
					case count_Attribute: countValue = UInt32.Parse( attr.Value, CultureInfo.InvariantCulture ); break;
					case defaultTableStyle_Attribute: defaultTableStyleValue = attr.Value; break;
					case defaultPivotStyle_Attribute: defaultPivotStyleValue = attr.Value; break;

					default: break;
				}
			}
		}

			#endregion // ReadTableStylesElement

			#region WriteTableStylesElement

		/// <summary>
		/// Writes the given values for a 'tableStyles' xml element.
		/// Represents 'tableStyles' element in the SpreadsheetML namespace.
		/// </summary>
		/// <param name="partManager">XmlPartWriteManager Used to Write the xml.</param>
		/// <param name="countValue">countValue</param>
		/// <param name="defaultTableStyleValue">defaultTableStyleValue</param>
		/// <param name="defaultPivotStyleValue">defaultPivotStyleValue</param>
		public static void WriteTableStylesElement( XmlPartManagerBase partManager
			, UInt32? countValue = null
			, string defaultTableStyleValue = null
			, string defaultPivotStyleValue = null )
		{
			// Write start element
			partManager.XmlWriteManager.WriteStartElement( tableStyles );

			// Write attributes
			string value;
			if ( countValue != null )
			{
				value = countValue.Value.ToString( CultureInfo.InvariantCulture );
				partManager.XmlWriteManager.WriteAttribute( count_Attribute, value );
			}
			// Both default style names are passed through even when null, unlike count, which is
			// only written when present.
			value = defaultTableStyleValue;
			partManager.XmlWriteManager.WriteAttribute( defaultTableStyle_Attribute, value );
			value = defaultPivotStyleValue;
			partManager.XmlWriteManager.WriteAttribute( defaultPivotStyle_Attribute, value );
		}

			#endregion // WriteTableStylesElement

			#region ReadTElement

		/// <summary>
		/// Reads the '<t>' element for the given XmlPartReadManager.
		/// Represents '<t>' element in SpreadsheetML main namespace.
		/// </summary>
		/// <param name="partManager">XmlPartReadManager which is used to read the xml.</param>
		/// <param name="value">(out) the value of the element</param>
		public static void ReadTElement( XmlPartManagerBase partManager, out string value )
		{
			ReadXmlStringElement( partManager, t, out value, XmlNamespaceDefinitionBase.PreserveSpaceMode.None );

			// Escaped characters such as _x0020_ are unescaped back to their original characters
			value = UnescapeVString( value, appendXX: false );
		}

			#endregion // ReadTElement

			#region WriteTElement

		/// <summary>
		/// Writes the given value for a '<t>' element.
		/// Represents '<t>' element in SpreadsheetML main namespace.
		/// </summary>
		/// <param name="partManager">XmlPartWriteManager which is used to write the xml.</param>
		/// <param name="value">optional, Value to write in the element.</param>
		public static void WriteTElement( XmlPartManagerBase partManager, string value )
		{
			// Escaping must happen before the text is handed to the generic writer, so that
			// characters XML cannot carry directly survive as _xHHHH_ sequences and are unescaped
			// again on read.
			value = EscapeVString( value );

			WriteXmlStringElement( partManager, t, null, value, null, PreserveSpaceMode.None );
		}

			#endregion // WriteTElement

			#region ReadTextElement

		/// <summary>
		/// Reads the '<text>' element for the given XmlPartReadManager.
		/// Represents '<text>' element in SpreadsheetML main namespace.
		/// </summary>
		/// <param name="partManager">XmlPartReadManager which is used to read the xml.</param>
		[Conditional( "DEBUG" )]
		public static void ReadTextElement( XmlPartManagerBase partManager )
		{
			// Loop through all xml attributes, and read their values
			foreach ( AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes )
			{
				QualifiedNameInfo qualifiedName = attr.AttributeName;
				// This loop only resolves each attribute name and keeps no values; because of the
				// Conditional attribute, calls to this method are removed from builds without
				// DEBUG.
				qualifiedName.GetStrictQualifiedName( partManager.DocumentManager );
			}
		}

			#endregion // ReadTextElement

			#region WriteTextElement

		/// <summary>
		/// Writes the given value for a '<text>' element.
		/// Represents '<text>' element in SpreadsheetML main namespace.
		/// </summary>
		/// <param name="partManager">XmlPartWriteManager which is used to write the xml.</param>
		public static void WriteTextElement( XmlPartManagerBase partManager )
		{
			// Write start element
			partManager.XmlWriteManager.WriteStartElement( text );
		}

			#endregion // WriteTextElement

			#region ReadTopElement

		/// <summary>
		/// Reads the '<top>' element for the given XmlPartReadManager.
		/// Represents '<top>' element in SpreadsheetML main namespace.
		/// </summary>
		/// <param name="partManager">XmlPartReadManager which is used to read the xml.</param>
		/// <param name="styleValue">styleValue</param>
		public static void ReadTopElement( XmlPartManagerBase partManager, out ST_BorderStyle styleValue )
		{
			// Call other reader
			ReadCT_BorderPrElement( partManager, top, out styleValue );
		}

			#endregion // ReadTopElement

			#region WriteTopElement

		/// <summary>
		/// Writes the given value for a '<top>' element.
		/// Represents '<top>' element in SpreadsheetML main namespace.
		/// </summary>
		/// <param name="partManager">XmlPartWriteManager which is used to write the xml.</param>
		/// <param name="styleValue">optional, styleValue</param>
		public static void WriteTopElement( XmlPartManagerBase partManager
			, ST_BorderStyle styleValue = ST_BorderStyle.none )
		{
			// Call other writer
			WriteCT_BorderPrElement( partManager, top, styleValue );
		}

			#endregion // WriteTopElement

			#region ReadTop10Element

		/// <summary>
		/// Reads the 'top10' element with the current partManager.
		/// Represents 'top10' element in the SpreadsheetML namespace.
		/// </summary>
		/// <param name="partManager">XmlPartReadManager used to read the xml.</param>
		/// <param name="valValue">valValue</param>
		/// <param name="topValue">topValue</param>
		/// <param name="percentValue">percentValue</param>
		/// <param name="filterValValue">filterValValue</param>
		public static void ReadTop10Element( XmlPartManagerBase partManager
			, out double valValue
			, out bool topValue
			, out bool percentValue
			, out double? filterValValue )
		{
			// Initialize out parameters
			topValue = true;
			// These starting values must agree with the writer's defaults, because the writer
			// leaves out any attribute equal to its default.
			percentValue = false;
			// Val is written on every call, so a value of 0 here is only seen when the element has
			// no val attribute at all.
			valValue = 0;
			filterValValue = null;

			// Loop through all xml attributes, and read their values
			foreach ( AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes )
			{
				QualifiedNameInfo qualifiedName = attr.AttributeName;
				switch ( qualifiedName.GetStrictQualifiedName( partManager.DocumentManager ) )
				{
					case top_Attribute: topValue = ST_OnOff.ParseBool( attr.Value ); break;
					case percent_Attribute: percentValue = ST_OnOff.ParseBool( attr.Value ); break;
					// Invariant culture is required because the file uses '.' as the decimal
					// separator; a culture that uses ',' would misread "2.5" or throw.
					case val_Attribute: valValue = double.Parse( attr.Value, CultureInfo.InvariantCulture ); break;
					case filterVal_Attribute: filterValValue = double.Parse( attr.Value, CultureInfo.InvariantCulture ); break;

					default: break;
				}
			}
		}

			#endregion // ReadTop10Element

			#region WriteTop10Element

		/// <summary>
		/// Writes the given values for a 'top10' xml element.
		/// Represents 'top10' element in the SpreadsheetML namespace.
		/// </summary>
		/// <param name="partManager">XmlPartWriteManager Used to Write the xml.</param>
		/// <param name="valValue">valValue</param>
		/// <param name="topValue">topValue</param>
		/// <param name="percentValue">percentValue</param>
		/// <param name="filterValValue">filterValValue</param>
		public static void WriteTop10Element( XmlPartManagerBase partManager
			, double valValue
			, bool topValue = true
			, bool percentValue = false
			, double? filterValValue = null )
		{
			// Write start element
			partManager.XmlWriteManager.WriteStartElement( top10 );

			// Write attributes
			string value;
			// Top defaults to true and percent to false; each is written only when it differs,
			// which mirrors the reader's starting values so absent attributes read back unchanged.
			if ( topValue != true )
			{
				value = ST_OnOff.ToString( topValue );
				partManager.XmlWriteManager.WriteAttribute( top_Attribute, value );
			}
			if ( percentValue != false )
			{
				value = ST_OnOff.ToString( percentValue );
				partManager.XmlWriteManager.WriteAttribute( percent_Attribute, value );
			}
			// The "R" round-trip format keeps every significant digit, so a value such as 0.1 +
			// 0.2 is written as 0.30000000000000004 and parses back to the same double; the
			// default format could drop the last digits.
			value = valValue.ToString( "R", CultureInfo.InvariantCulture );
			partManager.XmlWriteManager.WriteAttribute( val_Attribute, value );
			// Filter value is optional; null means no attribute, and a present 0 is written as
			// "0".
			if ( filterValValue != null )
			{
				value = filterValValue.Value.ToString( "R", CultureInfo.InvariantCulture );
				partManager.XmlWriteManager.WriteAttribute( filterVal_Attribute, value );
			}
		}

			#endregion // WriteTop10Element

			#region ReadTotalsRowFormulaElement

		/// <summary>
		/// Reads the 'totalsRowFormula' element with the current partManager.
		/// Represents 'totalsRowFormula' element in the SpreadsheetML namespace.
		/// </summary>
		/// <param name="partManager">XmlPartReadManager used to read the xml.</param>
		/// <param name="value">value</param>
		/// <param name="arrayValue">arrayValue</param>
		public static void ReadTotalsRowFormulaElement( XmlPartManagerBase partManager, out string value, out bool arrayValue )
		{
			// Call other reader
			ReadCT_TableFormulaElement( partManager, totalsRowFormula, out value, out arrayValue );
		}

			#endregion // ReadTotalsRowFormulaElement

			#region WriteTotalsRowFormulaElement

		/// <summary>
		/// Writes the given value for a 'totalsRowFormula' xml element.
		/// Represents 'totalsRowFormula' element in the SpreadsheetML namespace.
		/// </summary>
		/// <param name="partManager">XmlPartWriteManager Used to Write the xml.</param>
		/// <param name="value">value</param>
		/// <param name="arrayValue">arrayValue</param>
		public static void WriteTotalsRowFormulaElement( XmlPartManagerBase partManager, string value, bool arrayValue = false )
		{
			// Call other writer
			WriteCT_TableFormulaElement( partManager, totalsRowFormula, value, arrayValue );
		}

			#endregion // WriteTotalsRowFormulaElement

			#region ReadUElement

		/// <summary>
		/// Reads the '<u>' element for the given XmlPartReadManager.
		/// Represents '<u>' element in SpreadsheetML main namespace.
		/// </summary>
		/// <param name="partManager">XmlPartReadManager which is used to read the xml.</param>
		/// <param name="valValue">(out) the value val of the element</param>
		public static void ReadUElement( XmlPartManagerBase partManager, out ST_UnderlineValues valValue )
		{
			// Initialize out parameters
			valValue = ST_UnderlineValues._single;

			// Loop through all xml attributes, and read their values
			foreach ( AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes )
			{
				QualifiedNameInfo qualifiedName = attr.AttributeName;
				string strictQualifiedName = qualifiedName.GetStrictQualifiedName( partManager.DocumentManager );
				// Only val is read; any other attribute is ignored, and an unparsable value keeps
				// the single default.
				if ( strictQualifiedName == val_Attribute )
				{
					// @val (Underline Style) §18.8.44
					valValue = ParseAttributeEnumValue<ST_UnderlineValues>( attr.Value, valValue );
				}
			}
		}

			#endregion // ReadUElement

			#region WriteUElement

		/// <summary>
		/// Writes the given value for a '<u>' element.
		/// Represents '<u>' element in SpreadsheetML main namespace.
		/// </summary>
		/// <param name="partManager">XmlPartWriteManager which is used to write the xml.</param>
		/// <param name="valValue">optional, Value to write in the element.</param>
		public static void WriteUElement( XmlPartManagerBase partManager
			, ST_UnderlineValues valValue = ST_UnderlineValues._single )
		{
			// Write start element
			partManager.XmlWriteManager.WriteStartElement( u );

			// Write attributes
			if ( valValue != ST_UnderlineValues._single )
			{
				string value = GetEnumAttributeString( valValue );
				partManager.XmlWriteManager.WriteAttribute( val_Attribute, value );
			}
		}

			#endregion // WriteUElement

			#region ReadVElement

		/// <summary>
		/// Reads the '<v>' element for the given XmlPartReadManager.
		/// Represents '<v>' element in SpreadsheetML main namespace.
		/// </summary>
		/// <param name="partManager">XmlPartReadManager which is used to read the xml.</param>
		/// <param name="value">(out) the value of the element</param>
		public static void ReadVElement( XmlPartManagerBase partManager, out string value )
		{
			// Unlike the t element, the v value is read and written as is, with no escaping or
			// unescaping of _xHHHH_ sequences.
			ReadXmlStringElement( partManager, v, out value, XmlNamespaceDefinitionBase.PreserveSpaceMode.None );
		}

			#endregion // ReadVElement

			#region WriteVElement

		/// <summary>
		/// Writes the given value for a '<v>' element.
		/// Represents '<v>' element in SpreadsheetML main namespace.
		/// </summary>
		/// <param name="partManager">XmlPartWriteManager which is used to write the xml.</param>
		/// <param name="value">optional, Value to write in the element.</param>
		public static void WriteVElement( XmlPartManagerBase partManager, string value )
		{
			WriteXmlStringElement( partManager, v, null, value, null, PreserveSpaceMode.None );
		}

			#endregion // WriteVElement

			#region WriteVElementFast

		/// <summary>
		/// Writes the '<v>' element for the given XmlPartWriteManager.
		/// </summary>
		/// <param name="partManager">XmlPartWriteManager which is used to write the xml.</param>
		/// <param name="value">optional, Value to write in the element.</param>
		/// <param name="preserveWhitespace">True to write the space preserve attribute.</param>
		public static void WriteVElementFast( XmlPartManagerBase partManager, string value, bool preserveWhitespace )
		{
			// Write start element
			partManager.XmlWriteManager.WriteStartElementLocal( "v" );

			// Write attributes
			if ( preserveWhitespace )
				XmlNamespace.WriteSpacePreserveAttribute( partManager.XmlWriteManager );

			// This path writes the local name "v" directly and adds xml:space only on request; it
			// skips the escaping and namespace lookup of the generic writer, so callers must pass
			// text that needs neither.
			partManager.XmlWriteManager.WriteValue( value );
		}

			#endregion // WriteVElementFast

			#region ReadVertAlignElement

		/// <summary>
		/// Reads the '<vertAlign>' element for the given XmlPartReadManager.
		/// Represents '<vertAlign>' element in SpreadsheetML main namespace.
		/// </summary>
		/// <param name="partManager">XmlPartReadManager which is used to read the xml.</param>
		/// <param name="valValue">(out) the value val of the element</param>
		public static void ReadVertAlignElement( XmlPartManagerBase partManager, out ST_VerticalAlignRun valValue )
		{
			// Initialize out parameters
			valValue = ST_VerticalAlignRun.baseline;

			// Loop through all xml attributes, and read their values
			foreach ( AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes )
			{
				QualifiedNameInfo qualifiedName = attr.AttributeName;
				string strictQualifiedName = qualifiedName.GetStrictQualifiedName( partManager.DocumentManager );
				// Baseline is kept when val is absent or cannot be parsed, since the current value
				// is the fallback.
				if ( strictQualifiedName == val_Attribute )
				{
					// @val (Font Subscript/Superscript Text) §18.8.45
					valValue = ParseAttributeEnumValue<ST_VerticalAlignRun>( attr.Value, valValue );
				}
			}
		}

			#endregion // ReadVertAlignElement

			#region WriteVertAlignElement

		/// <summary>
		/// Writes the given value for a '<vertAlign>' element.
		/// Represents '<vertAlign>' element in SpreadsheetML main namespace.
		/// </summary>
		/// <param name="partManager">XmlPartWriteManager which is used to write the xml.</param>
		/// <param name="valValue">Value to write in the element.</param>
		public static void WriteVertAlignElement( XmlPartManagerBase partManager
			, ST_VerticalAlignRun valValue )
		{
			// Write start element
			partManager.XmlWriteManager.WriteStartElement( vertAlign );

			// Write attributes
			string value = GetEnumAttributeString( valValue );
			// Val is always written here, even for baseline, because this writer has no default to
			// omit.
			partManager.XmlWriteManager.WriteAttribute( val_Attribute, value );
		}

			#endregion // WriteVertAlignElement

			#region ReadVerticalElement

		/// <summary>
		/// Reads the '<vertical>' element for the given XmlPartReadManager.
		/// Represents '<vertical>' element in SpreadsheetML main namespace.
		/// </summary>
		/// <param name="partManager">XmlPartReadManager which is used to read the xml.</param>
		/// <param name="styleValue">styleValue</param>
		public static void ReadVerticalElement( XmlPartManagerBase partManager, out ST_BorderStyle styleValue )
		{
			// Call other reader
			ReadCT_BorderPrElement( partManager, vertical, out styleValue );
		}

			#endregion // ReadVerticalElement

			#region WriteVerticalElement

		/// <summary>
		/// Writes the given value for a '<vertical>' element.
		/// Represents '<vertical>' element in SpreadsheetML main namespace.
		/// </summary>
		/// <param name="partManager">XmlPartWriteManager which is used to write the xml.</param>
		/// <param name="styleValue">optional, styleValue</param>
		public static void WriteVerticalElement( XmlPartManagerBase partManager
			, ST_BorderStyle styleValue = ST_BorderStyle.none )
		{
			// Call other writer
			WriteCT_BorderPrElement( partManager, vertical, styleValue );
		}

			#endregion // WriteVerticalElement

			#region ReadWorkbookElement

		/// <summary>
		/// Reads the 'workbook' element with the current partManager.
		/// Represents 'workbook' element in the SpreadsheetML namespace.
		/// </summary>
		/// <param name="partManager">XmlPartReadManager used to read the xml.</param>
		/// <param name="conformanceValue">conformanceValue</param>
		public static void ReadWorkbookElement( XmlPartManagerBase partManager
			, out ST_ConformanceClass conformanceValue )
		{
			// Initialize out parameters
			conformanceValue = ST_ConformanceClass.transitional;

			// Loop through all xml attributes, and read their values
			foreach ( AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes )
			{
				QualifiedNameInfo qualifiedName = attr.AttributeName;
				string strictQualifiedName = qualifiedName.GetStrictQualifiedName( partManager.DocumentManager );
				// An absent or unrecognised conformance value leaves the transitional default in
				// place.
				if ( strictQualifiedName == conformance_Attribute )
				{
					// @conformance (Conformance Class) §18.18.103
					conformanceValue = ParseAttributeEnumValue<ST_ConformanceClass>( attr.Value, conformanceValue );
				}
			}
		}

			#endregion // ReadWorkbookElement

			#region WriteWorkbookElement

		/// <summary>
		/// Writes the given values for a 'workbook' xml element.
		/// Represents 'workbook' element in the SpreadsheetML namespace.
		/// </summary>
		/// <param name="partManager">XmlPartWriteManager Used to Write the xml.</param>
		/// <param name="conformanceValue">conformanceValue</param>
		public static void WriteWorkbookElement( XmlPartManagerBase partManager
			, ST_ConformanceClass conformanceValue = ST_ConformanceClass.transitional )
		{
			// Write start element
			partManager.XmlWriteManager.WriteStartElement( workbook );

			// Write namespace declarations
			partManager.XmlWriteManager.WriteNamespaceDeclaration( OfficeDocumentRelationships.Instance, false );
			// Both the relationships namespace and this namespace are declared on the root, so
			// child elements and r: attributes can use the prefixes without redeclaring them.
			partManager.XmlWriteManager.WriteNamespaceDeclaration( Instance, false );

			// Write attributes
			string value = GetEnumAttributeString( conformanceValue, default( ST_ConformanceClass ), false );
			partManager.XmlWriteManager.WriteAttribute( conformance_Attribute, value );
		}

			#endregion // WriteWorkbookElement

			#region ReadWorkbookPrElement

		/// <summary>
		/// Reads the 'workbookPr' element with the current partManager.
		/// Represents 'workbookPr' element in the SpreadsheetML namespace.
		/// </summary>
		/// <param name="partManager">XmlPartReadManager used to read the xml.</param>
		/// <param name="date1904Value">date1904Value</param>
		/// <param name="showObjectsValue">showObjectsValue</param>
		/// <param name="showBorderUnselectedTablesValue">showBorderUnselectedTablesValue</param>
		/// <param name="filterPrivacyValue">filterPrivacyValue</param>
		/// <param name="promptedSolutionsValue">promptedSolutionsValue</param>
		/// <param name="showInkAnnotationValue">showInkAnnotationValue</param>
		/// <param name="backupFileValue">backupFileValue</param>
		/// <param name="saveExternalLinkValuesValue">saveExternalLinkValuesValue</param>
		/// <param name="updateLinksValue">updateLinksValue</param>
		/// <param name="codeNameValue">codeNameValue</param>
		/// <param name="hidePivotFieldListValue">hidePivotFieldListValue</param>
		/// <param name="showPivotChartFilterValue">showPivotChartFilterValue</param>
		/// <param name="allowRefreshQueryValue">allowRefreshQueryValue</param>
		/// <param name="publishItemsValue">publishItemsValue</param>
		/// <param name="checkCompatibilityValue">checkCompatibilityValue</param>
		/// <param name="autoCompressPicturesValue">autoCompressPicturesValue</param>
		/// <param name="refreshAllConnectionsValue">refreshAllConnectionsValue</param>
		/// <param name="defaultThemeVersionValue">defaultThemeVersionValue</param>
		/// <param name="dateCompatibilityValue">dateCompatibilityValue</param>
		public static void ReadWorkbookPrElement( XmlPartManagerBase partManager
			, out bool date1904Value
			, out ST_Objects showObjectsValue
			, out bool showBorderUnselectedTablesValue
			, out bool filterPrivacyValue
			, out bool promptedSolutionsValue
			, out bool showInkAnnotationValue
			, out bool backupFileValue
			, out bool saveExternalLinkValuesValue
			, out ST_UpdateLinks updateLinksValue
			, out string codeNameValue
			, out bool hidePivotFieldListValue
			, out bool showPivotChartFilterValue
			, out bool allowRefreshQueryValue
			, out bool publishItemsValue
			, out bool checkCompatibilityValue
			, out bool autoCompressPicturesValue
			, out bool refreshAllConnectionsValue
			, out UInt32? defaultThemeVersionValue
			, out bool dateCompatibilityValue )
		{
			// Initialize out parameters
			date1904Value = false;
			// Each of these defaults matches what the element means when the attribute is left
			// out; the true defaults (borders, ink, external link values, picture compression,
			// date compatibility) must stay true or files without the attributes would be read
			// with those features off.
			showObjectsValue = ST_Objects.all;
			showBorderUnselectedTablesValue = true;
			filterPrivacyValue = false;
			promptedSolutionsValue = false;
			showInkAnnotationValue = true;
			backupFileValue = false;
			saveExternalLinkValuesValue = true;
			updateLinksValue = ST_UpdateLinks.userSet;
			codeNameValue = null;
			hidePivotFieldListValue = false;
			showPivotChartFilterValue = false;
			allowRefreshQueryValue = false;
			publishItemsValue = false;
			checkCompatibilityValue = false;
			autoCompressPicturesValue = true;
			refreshAllConnectionsValue = false;
			defaultThemeVersionValue = null;
			dateCompatibilityValue = true;

			// Loop through all xml attributes, and read their values
			foreach ( AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes )
			{
				QualifiedNameInfo qualifiedName = attr.AttributeName;
				switch ( qualifiedName.GetStrictQualifiedName( partManager.DocumentManager ) )
				{
					case date1904_Attribute: date1904Value = ST_OnOff.ParseBool( attr.Value ); break;
					// Enum attributes fall back to their current default on unknown strings,
					// whereas a bad number in defaultThemeVersion makes UInt32.Parse throw.
					case showObjects_Attribute: showObjectsValue = ParseAttributeEnumValue<ST_Objects>( attr.Value, showObjectsValue ); break;
					case showBorderUnselectedTables_Attribute: showBorderUnselectedTablesValue = ST_OnOff.ParseBool( attr.Value ); break;
					case filterPrivacy_Attribute: filterPrivacyValue = ST_OnOff.ParseBool( attr.Value ); break;
					case promptedSolutions_Attribute: promptedSolutionsValue = ST_OnOff.ParseBool( attr.Value ); break;
					case showInkAnnotation_Attribute: showInkAnnotationValue = ST_OnOff.ParseBool( attr.Value ); break;
					case backupFile_Attribute: backupFileValue = ST_OnOff.ParseBool( attr.Value ); break;
					case saveExternalLinkValues_Attribute: saveExternalLinkValuesValue = ST_OnOff.ParseBool( attr.Value ); break;
					case updateLinks_Attribute: updateLinksValue = ParseAttributeEnumValue<ST_UpdateLinks>( attr.Value, updateLinksValue ); break;
					case codeName_Attribute: codeNameValue = attr.Value; break;
					case hidePivotFieldList_Attribute: hidePivotFieldListValue = ST_OnOff.ParseBool( attr.Value ); break;
					case showPivotChartFilter_Attribute: showPivotChartFilterValue = ST_OnOff.ParseBool( attr.Value ); break;
					case allowRefreshQuery_Attribute: allowRefreshQueryValue = ST_OnOff.ParseBool( attr.Value ); break;
					case publishItems_Attribute: publishItemsValue = ST_OnOff.ParseBool( attr.Value ); break;
					case checkCompatibility_Attribute: checkCompatibilityValue = ST_OnOff.ParseBool( attr.Value ); break;
					case autoCompressPictures_Attribute: autoCompressPicturesValue = ST_OnOff.ParseBool( attr.Value ); break;
					case refreshAllConnections_Attribute: refreshAllConnectionsValue = ST_OnOff.ParseBool( attr.Value ); break;
					// A negative or too-large theme version throws an OverflowException and
					// non-digits throw a FormatException; the whole read fails rather than
					// ignoring the attribute.
					case defaultThemeVersion_Attribute: defaultThemeVersionValue = UInt32.Parse( attr.Value, CultureInfo.InvariantCulture); break;
					case dateCompatibility_Attribute: dateCompatibilityValue = ST_OnOff.ParseBool( attr.Value ); break;

					default: break;
				}
			}
		}

			#endregion // ReadWorkbookPrElement
		#endregion // Public Methods

		#endregion // Methods
	}

	#endregion // SpreadsheetMLMain
}
