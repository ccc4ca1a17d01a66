/*
 * Reads and writes the attributes of a run of SpreadsheetML elements (sortState, sst, start, stop,
 * strike, styleSheet, sz, tabColor, tableColumn, tableColumns, table, tablePart) as static helpers
 * on a partial namespace-definition class. Each Read method first gives every out value its
 * default, then walks the current element's attributes from the part manager's read manager,
 * resolves each name to its strict qualified form through the document manager, and matches it
 * against the known names; attributes it does not know are ignored. Each Write method starts its
 * element through the write manager and writes attributes in a fixed order. Optional attributes
 * are skipped when they hold the same default the matching reader assigns. None of the Write
 * methods ends the element it starts, so the caller must write any children and close it. The
 * start, strike and tabColor pairs pass their element name to shared CT_ helpers instead of
 * handling attributes themselves.
 */
namespace Infragistics.Reveal.Documents.OfficeOpenXml.Excel.NamespaceDefinitions
{
	using System;
	using System.Globalization;
	using System.Diagnostics;

	using Infragistics;
	using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
	using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
	using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;


	internal sealed partial class SpreadsheetMLMain : XmlNamespaceDefinitionBase
	{

		/// <summary>
		/// Loads the current sortState element's attributes into four out values. An attribute that
		/// is absent leaves its default: false for both flags, none for the sort method and null
		/// for the range reference. If the same attribute name shows up twice, the later one wins,
		/// because each match simply overwrites the value.
		/// </summary>
		public static void ReadSortStateElement( XmlPartManagerBase partManager, out string refValue, out bool columnSortValue, out bool caseSensitiveValue, out ST_SortMethod sortMethodValue )
		{
			// Every out parameter must be assigned before the loop, since an element may carry
			// none of these attributes; the values chosen here are the same ones
			// WriteSortStateElement leaves out.
			columnSortValue = ((bool) (default(bool)));
			caseSensitiveValue = ((bool) (default(bool)));
			sortMethodValue = ST_SortMethod.none;
			refValue = ((string) (null));
			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qualifiedNameInfo = attributeValue.AttributeName;
				// Names are compared in their strict qualified form, so the case constants below
				// must hold strict names for any match to happen.
				string attributeName = qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
				switch (attributeName)
				{
					case columnSort_Attribute:
						columnSortValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;
					case caseSensitive_Attribute:
						caseSensitiveValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;
					case sortMethod_Attribute:
						sortMethodValue = XmlNamespaceDefinitionBase.ParseAttributeEnumValue(attributeValue.Value, sortMethodValue);
						break;
					case ref_Attribute:
						refValue = attributeValue.Value;
						break;
					// Unknown attributes are skipped without error, so extra attributes on the
					// element do not stop the read.
					default:
						break;
				}
			}
		}

		/// <summary>
		/// Starts a sortState element and writes only the attributes that differ from the reader's
		/// defaults, followed by ref. For example, columnSort false, caseSensitive true, sortMethod
		/// none and ref "A1:C9" produce caseSensitive and ref only.
		/// </summary>
		public static void WriteSortStateElement( XmlPartManagerBase partManager, string refValue, bool columnSortValue = false, bool caseSensitiveValue = false, ST_SortMethod sortMethodValue = ST_SortMethod.none )
		{
			partManager.XmlWriteManager.WriteStartElement(sortState);
			string attributeValueString;
			// False is the reader's default, so an omitted columnSort reads back as false; the
			// same reasoning covers caseSensitive below.
			if (columnSortValue)
			{
				attributeValueString = ST_OnOff.ToString(columnSortValue);
				partManager.XmlWriteManager.WriteAttribute(columnSort_Attribute, attributeValueString);
			}

			if (caseSensitiveValue)
			{
				attributeValueString = ST_OnOff.ToString(caseSensitiveValue);
				partManager.XmlWriteManager.WriteAttribute(caseSensitive_Attribute, attributeValueString);
			}

			// none is the default, so sortMethod appears only for another enum value, converted to
			// its attribute text.
			if ((ST_SortMethod.none != sortMethodValue))
			{
				attributeValueString = XmlNamespaceDefinitionBase.GetEnumAttributeString(sortMethodValue);
				partManager.XmlWriteManager.WriteAttribute(sortMethod_Attribute, attributeValueString);
			}

			// ref goes to WriteAttribute whatever its value, unlike the three optional attributes
			// above.
			attributeValueString = refValue;
			partManager.XmlWriteManager.WriteAttribute(ref_Attribute, attributeValueString);
		}

		/// <summary>
		/// Reads the sst element's count and uniqueCount. Both are nullable, so an absent attribute
		/// (null) stays distinct from an explicit "0". uint.Parse with the invariant culture throws
		/// on text that is not a whole number and overflows on values such as "-1" or "4294967296".
		/// </summary>
		public static void ReadSstElement( XmlPartManagerBase partManager, out Nullable<uint> countValue, out Nullable<uint> uniqueCountValue )
		{
			countValue = default(Nullable<uint>);
			uniqueCountValue = default(Nullable<uint>);
			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qualifiedNameInfo = attributeValue.AttributeName;
				string attributeName = qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
				switch (attributeName)
				{
					case count_Attribute:
						countValue = uint.Parse(attributeValue.Value, System.Globalization.CultureInfo.InvariantCulture);
						break;
					case uniqueCount_Attribute:
						uniqueCountValue = uint.Parse(attributeValue.Value, System.Globalization.CultureInfo.InvariantCulture);
						break;
					default:
						break;
				}
			}
		}

		/// <summary>
		/// Starts an sst element; each count is written only when it has a value, formatted with
		/// the invariant culture so 1200 becomes "1200" with no group separator.
		/// </summary>
		public static void WriteSstElement( XmlPartManagerBase partManager, Nullable<uint> countValue = default(Nullable<uint>), Nullable<uint> uniqueCountValue = default(Nullable<uint>) )
		{
			partManager.XmlWriteManager.WriteStartElement(sst);
			string attributeValueString;
			if (countValue.HasValue)
			{
				attributeValueString = countValue.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(count_Attribute, attributeValueString);
			}

			if (uniqueCountValue.HasValue)
			{
				attributeValueString = uniqueCountValue.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(uniqueCount_Attribute, attributeValueString);
			}
		}

		/// <summary>
		/// Passes the element name start to the shared CT_BorderPr reader, which fills the border
		/// style.
		/// </summary>
		public static void ReadStartElement( XmlPartManagerBase partManager, out ST_BorderStyle styleValue )
		{
			SpreadsheetMLMain.ReadCT_BorderPrElement(partManager, start, out styleValue);
		}

		/// <summary>
		/// Writes start through the shared CT_BorderPr writer; the style parameter defaults to none
		/// when the caller leaves it out.
		/// </summary>
		public static void WriteStartElement( XmlPartManagerBase partManager, ST_BorderStyle styleValue = ST_BorderStyle.none )
		{
			SpreadsheetMLMain.WriteCT_BorderPrElement(partManager, start, styleValue);
		}

		/// <summary>
		/// Reads the stop element's position; it stays 0 when the attribute is absent. Parsing with
		/// the invariant culture reads "0.5" as one half even on a thread whose culture uses a
		/// comma as the decimal mark.
		/// </summary>
		public static void ReadStopElement( XmlPartManagerBase partManager, out double positionValue )
		{
			positionValue = (double) (default(double));
			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qualifiedNameInfo = attributeValue.AttributeName;
				string attributeName = qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
				// Only position is of interest here, so a single comparison replaces the switch
				// used in the multi-attribute readers.
				if ((position_Attribute == attributeName))
				{
					positionValue = double.Parse(attributeValue.Value, System.Globalization.CultureInfo.InvariantCulture);
				}
			}
		}

		/// <summary>
		/// Starts a stop element and always writes position, even when it is 0.
		/// </summary>
		public static void WriteStopElement( XmlPartManagerBase partManager, double positionValue )
		{
			partManager.XmlWriteManager.WriteStartElement(stop);
			// The "R" round-trip format keeps enough digits for parsing to give back the same
			// double, and the invariant culture keeps a dot as the decimal mark, so 0.1 is written
			// as "0.1".
			string attributeValueString = positionValue.ToString("R", System.Globalization.CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(position_Attribute, attributeValueString);
		}

		/// <summary>
		/// Reads strike through the shared CT_BooleanProperty reader, passing the element name.
		/// </summary>
		public static void ReadStrikeElement( XmlPartManagerBase partManager, out bool valValue )
		{
			SpreadsheetMLMain.ReadCT_BooleanPropertyElement(partManager, strike, out valValue);
		}

		/// <summary>
		/// The flag defaults to true, so a caller that leaves it out writes an enabled strike
		/// element.
		/// </summary>
		public static void WriteStrikeElement( XmlPartManagerBase partManager, bool valValue = true )
		{
			SpreadsheetMLMain.WriteCT_BooleanPropertyElement(partManager, strike, valValue);
		}

		/// <summary>
		/// Because of the Conditional attribute, calls to this method are compiled in only when
		/// DEBUG is defined; the element gives the caller no values.
		/// </summary>
		[Conditional("DEBUG")]
		public static void ReadStyleSheetElement( XmlPartManagerBase partManager )
		{

			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qualifiedNameInfo = attributeValue.AttributeName;
				string attributeName = qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
			}
		}

		/// <summary>
		/// Starts the styleSheet element and declares this namespace definition's namespace on it
		/// through its Instance.
		/// </summary>
		public static void WriteStyleSheetElement( XmlPartManagerBase partManager )
		{
			partManager.XmlWriteManager.WriteStartElement(styleSheet);
			ST_ConformanceClass conformance = partManager.DocumentManager.Conformance;
			partManager.XmlWriteManager.WriteNamespaceDeclaration(Instance, false);
		}

		/// <summary>
		/// Reads the sz element's val as a double with the invariant culture; it stays 0 when val
		/// is absent.
		/// </summary>
		public static void ReadSzElement( XmlPartManagerBase partManager, out double valValue )
		{
			valValue = (double) (default(double));
			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qualifiedNameInfo = attributeValue.AttributeName;
				string attributeName = qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
				if ((val_Attribute == attributeName))
				{
					valValue = double.Parse(attributeValue.Value, System.Globalization.CultureInfo.InvariantCulture);
				}
			}
		}

		/// <summary>
		/// Starts an sz element and always writes val in round-trip form, so reading it back with
		/// ReadSzElement gives the same double.
		/// </summary>
		public static void WriteSzElement( XmlPartManagerBase partManager, double valValue )
		{
			partManager.XmlWriteManager.WriteStartElement(sz);
			string attributeValueString = valValue.ToString("R", System.Globalization.CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(val_Attribute, attributeValueString);
		}

		/// <summary>
		/// Reads tabColor through the shared CT_Color reader, which fills the five colour values.
		/// </summary>
		public static void ReadTabColorElement( XmlPartManagerBase partManager, out Nullable<bool> autoValue, out Nullable<uint> indexedValue, out Nullable<ST_UnsignedIntHex> rgbValue, out Nullable<uint> themeValue, out double tintValue )
		{
			SpreadsheetMLMain.ReadCT_ColorElement(partManager, tabColor, out autoValue, out indexedValue, out rgbValue, out themeValue, out tintValue);
		}

		/// <summary>
		/// Writes tabColor through the shared CT_Color writer with the same five values the reader
		/// produces.
		/// </summary>
		public static void WriteTabColorElement( XmlPartManagerBase partManager, Nullable<bool> autoValue, Nullable<uint> indexedValue, Nullable<ST_UnsignedIntHex> rgbValue, Nullable<uint> themeValue, double tintValue )
		{
			SpreadsheetMLMain.WriteCT_ColorElement(partManager, tabColor, autoValue, indexedValue, rgbValue, themeValue, tintValue);
		}

		/// <summary>
		/// Reads the twelve attributes of a tableColumn element. id becomes 0 when it is absent;
		/// the strings stay null; totalsRowFunction stays none; the query field, format and style
		/// ids stay null, so a missing id is not taken for id 0. Numeric values use uint.Parse with
		/// the invariant culture and throw on text that is not a whole number.
		/// </summary>
		public static void ReadTableColumnElement( XmlPartManagerBase partManager, out uint idValue, out string uniqueNameValue, out string nameValue, out ST_TotalsRowFunction totalsRowFunctionValue, out string totalsRowLabelValue, out Nullable<uint> queryTableFieldIdValue, out Nullable<uint> headerRowDxfIdValue, out Nullable<uint> dataDxfIdValue, out Nullable<uint> totalsRowDxfIdValue, out string headerRowCellStyleValue, out string dataCellStyleValue, out string totalsRowCellStyleValue )
		{
			idValue = (uint) (default(uint));
			uniqueNameValue = ((string) (null));
			nameValue = ((string) (null));
			totalsRowFunctionValue = ST_TotalsRowFunction.none;
			totalsRowLabelValue = ((string) (null));
			queryTableFieldIdValue = default(Nullable<uint>);
			headerRowDxfIdValue = default(Nullable<uint>);
			dataDxfIdValue = default(Nullable<uint>);
			totalsRowDxfIdValue = default(Nullable<uint>);
			headerRowCellStyleValue = ((string) (null));
			dataCellStyleValue = ((string) (null));
			totalsRowCellStyleValue = ((string) (null));
			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qualifiedNameInfo = attributeValue.AttributeName;
				string attributeName = qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
				switch (attributeName)
				{
					case id_Attribute:
						idValue = uint.Parse(attributeValue.Value, System.Globalization.CultureInfo.InvariantCulture);
						break;
					case uniqueName_Attribute:
						uniqueNameValue = attributeValue.Value;
						break;
					case name_Attribute:
						nameValue = attributeValue.Value;
						break;
					case totalsRowFunction_Attribute:
						// The enum text goes through the shared enum parser; without a
						// totalsRowFunction attribute the value stays none, the same value the
						// writer leaves out.
						totalsRowFunctionValue = XmlNamespaceDefinitionBase.ParseAttributeEnumValue(attributeValue.Value, totalsRowFunctionValue);
						break;
					case totalsRowLabel_Attribute:
						totalsRowLabelValue = attributeValue.Value;
						break;
					case queryTableFieldId_Attribute:
						queryTableFieldIdValue = uint.Parse(attributeValue.Value, System.Globalization.CultureInfo.InvariantCulture);
						break;
					case headerRowDxfId_Attribute:
						headerRowDxfIdValue = uint.Parse(attributeValue.Value, System.Globalization.CultureInfo.InvariantCulture);
						break;
					case dataDxfId_Attribute:
						dataDxfIdValue = uint.Parse(attributeValue.Value, System.Globalization.CultureInfo.InvariantCulture);
						break;
					case totalsRowDxfId_Attribute:
						totalsRowDxfIdValue = uint.Parse(attributeValue.Value, System.Globalization.CultureInfo.InvariantCulture);
						break;
					case headerRowCellStyle_Attribute:
						headerRowCellStyleValue = attributeValue.Value;
						break;
					case dataCellStyle_Attribute:
						dataCellStyleValue = attributeValue.Value;
						break;
					case totalsRowCellStyle_Attribute:
						totalsRowCellStyleValue = attributeValue.Value;
						break;
					default:
						break;
				}
			}
		}

		/// <summary>
		/// Starts a tableColumn element and writes attributes in declaration order. id and every
		/// string go to WriteAttribute unconditionally; totalsRowFunction is written only when it
		/// is not none, and each nullable id only when it has a value. For example, id 3, name
		/// "Amount" and dataDxfId 2, with everything else left at its default, writes id "3", name,
		/// dataDxfId "2" and passes the null strings through.
		/// </summary>
		public static void WriteTableColumnElement( XmlPartManagerBase partManager, uint idValue, string uniqueNameValue = null, string nameValue = null, ST_TotalsRowFunction totalsRowFunctionValue = ST_TotalsRowFunction.none, string totalsRowLabelValue = null, Nullable<uint> queryTableFieldIdValue = default(Nullable<uint>), Nullable<uint> headerRowDxfIdValue = default(Nullable<uint>), Nullable<uint> dataDxfIdValue = default(Nullable<uint>), Nullable<uint> totalsRowDxfIdValue = default(Nullable<uint>), string headerRowCellStyleValue = null, string dataCellStyleValue = null, string totalsRowCellStyleValue = null )
		{
			partManager.XmlWriteManager.WriteStartElement(tableColumn);
			// The uint is formatted with the invariant culture so the XML holds plain digits,
			// which the reader's uint.Parse accepts.
			string attributeValueString = idValue.ToString(System.Globalization.CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(id_Attribute, attributeValueString);
			attributeValueString = uniqueNameValue;
			partManager.XmlWriteManager.WriteAttribute(uniqueName_Attribute, attributeValueString);
			attributeValueString = nameValue;
			partManager.XmlWriteManager.WriteAttribute(name_Attribute, attributeValueString);
			// none is the reader's default, so it is left out and still reads back as none.
			if ((ST_TotalsRowFunction.none != totalsRowFunctionValue))
			{
				attributeValueString = XmlNamespaceDefinitionBase.GetEnumAttributeString(totalsRowFunctionValue);
				partManager.XmlWriteManager.WriteAttribute(totalsRowFunction_Attribute, attributeValueString);
			}

			attributeValueString = totalsRowLabelValue;
			partManager.XmlWriteManager.WriteAttribute(totalsRowLabel_Attribute, attributeValueString);
			// Each format id is written only when set; a null id produces no attribute and reads
			// back as null.
			if (queryTableFieldIdValue.HasValue)
			{
				attributeValueString = queryTableFieldIdValue.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(queryTableFieldId_Attribute, attributeValueString);
			}

			if (headerRowDxfIdValue.HasValue)
			{
				attributeValueString = headerRowDxfIdValue.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(headerRowDxfId_Attribute, attributeValueString);
			}

			if (dataDxfIdValue.HasValue)
			{
				attributeValueString = dataDxfIdValue.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(dataDxfId_Attribute, attributeValueString);
			}

			if (totalsRowDxfIdValue.HasValue)
			{
				attributeValueString = totalsRowDxfIdValue.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(totalsRowDxfId_Attribute, attributeValueString);
			}

			attributeValueString = headerRowCellStyleValue;
			partManager.XmlWriteManager.WriteAttribute(headerRowCellStyle_Attribute, attributeValueString);
			attributeValueString = dataCellStyleValue;
			partManager.XmlWriteManager.WriteAttribute(dataCellStyle_Attribute, attributeValueString);
			attributeValueString = totalsRowCellStyleValue;
			partManager.XmlWriteManager.WriteAttribute(totalsRowCellStyle_Attribute, attributeValueString);
		}

		/// <summary>
		/// Reads the count of the tableColumns element; count stays null when the attribute is
		/// absent.
		/// </summary>
		public static void ReadTableColumnsElement( XmlPartManagerBase partManager, out Nullable<uint> countValue )
		{
			countValue = default(Nullable<uint>);
			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qualifiedNameInfo = attributeValue.AttributeName;
				string attributeName = qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
				if ((count_Attribute == attributeName))
				{
					countValue = uint.Parse(attributeValue.Value, System.Globalization.CultureInfo.InvariantCulture);
				}
			}
		}

		/// <summary>
		/// Starts tableColumns and writes count only when the caller supplies one.
		/// </summary>
		public static void WriteTableColumnsElement( XmlPartManagerBase partManager, Nullable<uint> countValue = default(Nullable<uint>) )
		{
			partManager.XmlWriteManager.WriteStartElement(tableColumns);
			if (countValue.HasValue)
			{
				string attributeValueString = countValue.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(count_Attribute, attributeValueString);
			}
		}

		/// <summary>
		/// Reads the twenty-two attributes of a table element. Most defaults are zero, false or
		/// null, but three are not: tableType is worksheet, headerRowCount is 1 and totalsRowShown
		/// is true. A table element without those attributes therefore reads as a worksheet table
		/// with one header row and its totals row shown.
		/// </summary>
		public static void ReadTableElement( XmlPartManagerBase partManager, out uint idValue, out string nameValue, out string displayNameValue, out string commentValue, out string refValue, out ST_TableType tableTypeValue, out uint headerRowCountValue, out bool insertRowValue, out bool insertRowShiftValue, out uint totalsRowCountValue, out bool totalsRowShownValue, out bool publishedValue, out Nullable<uint> headerRowDxfIdValue, out Nullable<uint> dataDxfIdValue, out Nullable<uint> totalsRowDxfIdValue, out Nullable<uint> headerRowBorderDxfIdValue, out Nullable<uint> tableBorderDxfIdValue, out Nullable<uint> totalsRowBorderDxfIdValue, out string headerRowCellStyleValue, out string dataCellStyleValue, out string totalsRowCellStyleValue, out Nullable<uint> connectionIdValue )
		{
			idValue = (uint) (default(uint));
			nameValue = ((string) (null));
			displayNameValue = ((string) (null));
			commentValue = ((string) (null));
			refValue = ((string) (null));
			tableTypeValue = ST_TableType.worksheet;
			// A missing headerRowCount means one header row, not zero; the writer leaves the
			// attribute out for 1, so the two must keep the same default.
			headerRowCountValue = (uint) (1U);
			insertRowValue = ((bool) (default(bool)));
			insertRowShiftValue = ((bool) (default(bool)));
			totalsRowCountValue = (uint) (0U);
			// totalsRowShown starts as true, so only an explicit false value in the XML turns it
			// off.
			totalsRowShownValue = true;
			publishedValue = ((bool) (default(bool)));
			headerRowDxfIdValue = default(Nullable<uint>);
			dataDxfIdValue = default(Nullable<uint>);
			totalsRowDxfIdValue = default(Nullable<uint>);
			headerRowBorderDxfIdValue = default(Nullable<uint>);
			tableBorderDxfIdValue = default(Nullable<uint>);
			totalsRowBorderDxfIdValue = default(Nullable<uint>);
			headerRowCellStyleValue = ((string) (null));
			dataCellStyleValue = ((string) (null));
			totalsRowCellStyleValue = ((string) (null));
			connectionIdValue = default(Nullable<uint>);
			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qualifiedNameInfo = attributeValue.AttributeName;
				string attributeName = qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
				switch (attributeName)
				{
					case id_Attribute:
						idValue = uint.Parse(attributeValue.Value, System.Globalization.CultureInfo.InvariantCulture);
						break;
					case name_Attribute:
						nameValue = attributeValue.Value;
						break;
					case displayName_Attribute:
						displayNameValue = attributeValue.Value;
						break;
					case comment_Attribute:
						commentValue = attributeValue.Value;
						break;
					case ref_Attribute:
						refValue = attributeValue.Value;
						break;
					case tableType_Attribute:
						// The enum parser turns the tableType text into an ST_TableType value;
						// without the attribute the value stays worksheet.
						tableTypeValue = XmlNamespaceDefinitionBase.ParseAttributeEnumValue(attributeValue.Value, tableTypeValue);
						break;
					case headerRowCount_Attribute:
						headerRowCountValue = uint.Parse(attributeValue.Value, System.Globalization.CultureInfo.InvariantCulture);
						break;
					case insertRow_Attribute:
						insertRowValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;
					case insertRowShift_Attribute:
						insertRowShiftValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;
					case totalsRowCount_Attribute:
						totalsRowCountValue = uint.Parse(attributeValue.Value, System.Globalization.CultureInfo.InvariantCulture);
						break;
					case totalsRowShown_Attribute:
						totalsRowShownValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;
					case published_Attribute:
						publishedValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;
					case headerRowDxfId_Attribute:
						headerRowDxfIdValue = uint.Parse(attributeValue.Value, System.Globalization.CultureInfo.InvariantCulture);
						break;
					case dataDxfId_Attribute:
						dataDxfIdValue = uint.Parse(attributeValue.Value, System.Globalization.CultureInfo.InvariantCulture);
						break;
					case totalsRowDxfId_Attribute:
						totalsRowDxfIdValue = uint.Parse(attributeValue.Value, System.Globalization.CultureInfo.InvariantCulture);
						break;
					case headerRowBorderDxfId_Attribute:
						headerRowBorderDxfIdValue = uint.Parse(attributeValue.Value, System.Globalization.CultureInfo.InvariantCulture);
						break;
					case tableBorderDxfId_Attribute:
						tableBorderDxfIdValue = uint.Parse(attributeValue.Value, System.Globalization.CultureInfo.InvariantCulture);
						break;
					case totalsRowBorderDxfId_Attribute:
						totalsRowBorderDxfIdValue = uint.Parse(attributeValue.Value, System.Globalization.CultureInfo.InvariantCulture);
						break;
					case headerRowCellStyle_Attribute:
						headerRowCellStyleValue = attributeValue.Value;
						break;
					case dataCellStyle_Attribute:
						dataCellStyleValue = attributeValue.Value;
						break;
					case totalsRowCellStyle_Attribute:
						totalsRowCellStyleValue = attributeValue.Value;
						break;
					case connectionId_Attribute:
						connectionIdValue = uint.Parse(attributeValue.Value, System.Globalization.CultureInfo.InvariantCulture);
						break;
					default:
						break;
				}
			}
		}

		/// <summary>
		/// Starts a table element and writes its attributes. Every optional parameter defaults to
		/// the value ReadTableElement assigns when an attribute is missing, and an attribute is
		/// skipped when it holds that value. The five leading values (id, name, displayName,
		/// comment, ref) and the three cell-style strings always go to WriteAttribute.
		/// </summary>
		public static void WriteTableElement( XmlPartManagerBase partManager, uint idValue, string nameValue, string displayNameValue, string commentValue, string refValue, ST_TableType tableTypeValue = ST_TableType.worksheet, uint headerRowCountValue = (uint) (1U), bool insertRowValue = ((bool) (default(bool))), bool insertRowShiftValue = ((bool) (default(bool))), uint totalsRowCountValue = (uint) (0U), bool totalsRowShownValue = true, bool publishedValue = ((bool) (default(bool))), Nullable<uint> headerRowDxfIdValue = default(Nullable<uint>), Nullable<uint> dataDxfIdValue = default(Nullable<uint>), Nullable<uint> totalsRowDxfIdValue = default(Nullable<uint>), Nullable<uint> headerRowBorderDxfIdValue = default(Nullable<uint>), Nullable<uint> tableBorderDxfIdValue = default(Nullable<uint>), Nullable<uint> totalsRowBorderDxfIdValue = default(Nullable<uint>), string headerRowCellStyleValue = null, string dataCellStyleValue = null, string totalsRowCellStyleValue = null, Nullable<uint> connectionIdValue = default(Nullable<uint>) )
		{
			partManager.XmlWriteManager.WriteStartElement(table);
			string attributeValueString = idValue.ToString(System.Globalization.CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(id_Attribute, attributeValueString);
			attributeValueString = nameValue;
			partManager.XmlWriteManager.WriteAttribute(name_Attribute, attributeValueString);
			attributeValueString = displayNameValue;
			partManager.XmlWriteManager.WriteAttribute(displayName_Attribute, attributeValueString);
			attributeValueString = commentValue;
			partManager.XmlWriteManager.WriteAttribute(comment_Attribute, attributeValueString);
			attributeValueString = refValue;
			partManager.XmlWriteManager.WriteAttribute(ref_Attribute, attributeValueString);
			// worksheet is the reader's default, so only another table type is written out.
			if ((ST_TableType.worksheet != tableTypeValue))
			{
				attributeValueString = XmlNamespaceDefinitionBase.GetEnumAttributeString(tableTypeValue);
				partManager.XmlWriteManager.WriteAttribute(tableType_Attribute, attributeValueString);
			}

			// headerRowCount 1 is left out because the reader assumes 1; a value of 0 differs from
			// the default and is written as "0", so a table without a header row keeps that
			// setting when read back.
			if ((1U != headerRowCountValue))
			{
				attributeValueString = headerRowCountValue.ToString(System.Globalization.CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(headerRowCount_Attribute, attributeValueString);
			}

			if (insertRowValue)
			{
				attributeValueString = ST_OnOff.ToString(insertRowValue);
				partManager.XmlWriteManager.WriteAttribute(insertRow_Attribute, attributeValueString);
			}

			if (insertRowShiftValue)
			{
				attributeValueString = ST_OnOff.ToString(insertRowShiftValue);
				partManager.XmlWriteManager.WriteAttribute(insertRowShift_Attribute, attributeValueString);
			}

			// totalsRowCount appears only when it is not zero, for example "1" for a table with a
			// totals row.
			if ((0U != totalsRowCountValue))
			{
				attributeValueString = totalsRowCountValue.ToString(System.Globalization.CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(totalsRowCount_Attribute, attributeValueString);
			}

			// Unlike the other flags, totalsRowShown is written only when it is false, because its
			// default is true; writing it when true would only repeat the default.
			if ((false == totalsRowShownValue))
			{
				attributeValueString = ST_OnOff.ToString(totalsRowShownValue);
				partManager.XmlWriteManager.WriteAttribute(totalsRowShown_Attribute, attributeValueString);
			}

			if (publishedValue)
			{
				attributeValueString = ST_OnOff.ToString(publishedValue);
				partManager.XmlWriteManager.WriteAttribute(published_Attribute, attributeValueString);
			}

			// The six format ids follow one rule: each is written only when it has a value, in
			// invariant-culture digits.
			if (headerRowDxfIdValue.HasValue)
			{
				attributeValueString = headerRowDxfIdValue.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(headerRowDxfId_Attribute, attributeValueString);
			}

			if (dataDxfIdValue.HasValue)
			{
				attributeValueString = dataDxfIdValue.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(dataDxfId_Attribute, attributeValueString);
			}

			if (totalsRowDxfIdValue.HasValue)
			{
				attributeValueString = totalsRowDxfIdValue.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(totalsRowDxfId_Attribute, attributeValueString);
			}

			if (headerRowBorderDxfIdValue.HasValue)
			{
				attributeValueString = headerRowBorderDxfIdValue.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(headerRowBorderDxfId_Attribute, attributeValueString);
			}

			if (tableBorderDxfIdValue.HasValue)
			{
				attributeValueString = tableBorderDxfIdValue.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(tableBorderDxfId_Attribute, attributeValueString);
			}

			if (totalsRowBorderDxfIdValue.HasValue)
			{
				attributeValueString = totalsRowBorderDxfIdValue.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(totalsRowBorderDxfId_Attribute, attributeValueString);
			}

			// The cell-style names are passed through unconditionally, as the string attributes
			// are in WriteTableColumnElement.
			attributeValueString = headerRowCellStyleValue;
			partManager.XmlWriteManager.WriteAttribute(headerRowCellStyle_Attribute, attributeValueString);
			attributeValueString = dataCellStyleValue;
			partManager.XmlWriteManager.WriteAttribute(dataCellStyle_Attribute, attributeValueString);
			attributeValueString = totalsRowCellStyleValue;
			partManager.XmlWriteManager.WriteAttribute(totalsRowCellStyle_Attribute, attributeValueString);
			// connectionId is written last and only when the caller sets it.
			if (connectionIdValue.HasValue)
			{
				attributeValueString = connectionIdValue.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(connectionId_Attribute, attributeValueString);
			}
		}

		/// <summary>
		/// Reads the relationship id of a tablePart element; it stays null when the element has no
		/// such attribute.
		/// </summary>
		public static void ReadTablePartElement( XmlPartManagerBase partManager, out string idValue )
		{
			idValue = ((string) (null));
			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qualifiedNameInfo = attributeValue.AttributeName;
				string attributeName = qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
				// The name is matched against a full namespace-qualified literal rather than a
				// name constant, so the strict name of the relationship id attribute must equal
				// this string exactly.
				if (("http://purl.oclc.org/ooxml/officeDocument/relationships/id" == attributeName))
				{
					idValue = attributeValue.Value;
				}
			}
		}

		/// <summary>
		/// Starts a tablePart element and writes its relationship id under the same qualified name
		/// the reader matches; the two strings must stay identical for a written tablePart to be
		/// read back.
		/// </summary>
		public static void WriteTablePartElement( XmlPartManagerBase partManager, string idValue = null )
		{
			partManager.XmlWriteManager.WriteStartElement(tablePart);
			string attributeValueString = idValue;
			partManager.XmlWriteManager.WriteAttribute("http://purl.oclc.org/ooxml/officeDocument/relationships/id", attributeValueString);
		}

	}

}
