/*
 * Reads and writes the attributes of the SpreadsheetML sheetData, sheetDataSet, sheet,
 * sheetFormatPr, sheetName, sheetNames, sheetPr and sheetProtection elements through static
 * helpers on a partial namespace definition class. Each Read method first sets every out parameter
 * to a default, then walks the current element's attributes from the part manager's read manager,
 * maps each name through GetStrictQualifiedName, and overwrites only the output whose constant
 * matches; names matching no case are skipped. Each Write method opens the element on the part
 * manager's write manager and adds its attributes, leaving out most values that equal the defaults
 * the matching reader assigns. The Write methods never end the element, so the caller must still
 * write any children and close it. A final helper decides, from the document's conformance or from
 * which password attributes appear, whether a sheetProtection element should be read in its strict
 * form.
 */
using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System.Diagnostics;
using System.Globalization;
namespace Infragistics.Reveal.Documents.OfficeOpenXml.Excel.NamespaceDefinitions
{
	internal sealed partial class SpreadsheetMLMain : XmlNamespaceDefinitionBase
	{
		#region SpreadsheetMLMain Methods

		#region WriteSheetDataElement Methods

		/// <summary>
		/// Writes a bare sheetData start tag with no attributes; the overload below also writes
		/// sheetId and, when set, refreshError.
		/// </summary>
		public static void WriteSheetDataElement(XmlPartManagerBase partManager)
		{
			partManager.XmlWriteManager.WriteStartElement(SpreadsheetMLMain.sheetData);
		}

		/// <summary>
		/// Reads the sheetData attributes; when an attribute is absent its output keeps the default
		/// set first, 0 for sheetId and false for refreshError.
		/// </summary>
		public static void ReadSheetDataElement(XmlPartManagerBase partManager,
			out uint sheetIdValue,
			out bool refreshErrorValue)
		{
			sheetIdValue = 0;
			refreshErrorValue = false;
			foreach (AttributeValue attrVal in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attrName = attrVal.AttributeName;
				// Case labels compare against this mapped name, so an attribute is recognized only
				// when the mapped name equals one of the class's attribute constants.
				var strictAttrName = attrName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (strictAttrName)
				{
					case SpreadsheetMLMain.sheetId_Attribute:
						// Parsed with the invariant culture, so "3" gives 3 on every machine; a
						// negative, non-numeric or larger-than-uint value throws and ends the
						// read.
						sheetIdValue = uint.Parse(attrVal.Value, CultureInfo.InvariantCulture);
						break;
					case SpreadsheetMLMain.refreshError_Attribute:
						refreshErrorValue =
							ST_OnOff.ParseBool(attrVal.Value);
						break;
				} // switch
			} // foreach
		}

		/// <summary>
		/// Always writes sheetId, but writes refreshError only when true, because the reader
		/// already treats a missing refreshError as false.
		/// </summary>
		public static void WriteSheetDataElement(XmlPartManagerBase partManager,
			uint sheetIdValue,
			bool refreshErrorValue = false)
		{
			partManager.XmlWriteManager.WriteStartElement(SpreadsheetMLMain.sheetData);
			// Formatted with the invariant culture to match the invariant parse used by the
			// reader.
			var value = sheetIdValue.ToString(CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.sheetId_Attribute, value);
			if (refreshErrorValue)
			{
				value = ST_OnOff.ToString(refreshErrorValue);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.refreshError_Attribute, value);
			}
		}

		#endregion // WriteSheetDataElement Methods

		#region WriteSheetDataSetElement Methods

		/// <summary>
		/// Because of the Conditional attribute, calls to this method only take effect when the
		/// DEBUG symbol is defined; it assigns no output and reads no attribute value.
		/// </summary>
		[Conditional("DEBUG")]
		public static void ReadSheetDataSetElement(XmlPartManagerBase partManager)
		{
			foreach (AttributeValue attrVal in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attrName = attrVal.AttributeName;
				var strictAttrName = attrName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (strictAttrName)
				{
				} // switch
			} // foreach
		}

		/// <summary>
		/// Writes a bare sheetDataSet start tag; no attributes are written for this element.
		/// </summary>
		public static void WriteSheetDataSetElement(XmlPartManagerBase partManager)
		{
			partManager.XmlWriteManager.WriteStartElement(SpreadsheetMLMain.sheetDataSet);
		}

		#endregion // WriteSheetDataSetElement Methods

		#region WriteSheetElement Methods

		/// <summary>
		/// Reads one sheet entry: name and relationship id stay null when absent, sheetId stays 0,
		/// and state starts as visible.
		/// </summary>
		public static void ReadSheetElement(XmlPartManagerBase partManager,
			out string nameValue,
			out uint sheetIdValue,
			out ST_SheetState stateValue,
			out string idValue)
		{
			nameValue = default(string);
			sheetIdValue = 0;
			stateValue = ST_SheetState.visible;
			idValue = default(string);
			foreach (AttributeValue attrVal in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attrName = attrVal.AttributeName;
				var strictAttrName = attrName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (strictAttrName)
				{
					case SpreadsheetMLMain.name_Attribute:
						nameValue = attrVal.Value;
						break;
					case SpreadsheetMLMain.sheetId_Attribute:
						sheetIdValue = uint.Parse(attrVal.Value, CultureInfo.InvariantCulture);
						break;
					case SpreadsheetMLMain.state_Attribute:
						// The current state, visible unless an earlier state attribute already
						// changed it, is handed in as the second argument of the enum parse.
						stateValue = ParseAttributeEnumValue<ST_SheetState>(attrVal.Value, stateValue);
						break;
					// The relationship id attribute is matched by its full namespace-qualified
					// name written as a literal string, not by a constant of this class.
					case "http://purl.oclc.org/ooxml/officeDocument/relationships/id":
						idValue = attrVal.Value;
						break;
				} // switch
			} // foreach
		}

		/// <summary>
		/// Writes name, sheetId and the relationship id on every call; only state is conditional.
		/// </summary>
		public static void WriteSheetElement(XmlPartManagerBase partManager,
			string nameValue,
			uint sheetIdValue,
			ST_SheetState stateValue,
			string idValue)
		{
			partManager.XmlWriteManager.WriteStartElement(SpreadsheetMLMain.sheet);
			var value = nameValue;
			partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.name_Attribute, value);
			value = sheetIdValue.ToString(CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.sheetId_Attribute, value);
			// A visible sheet omits state, since ReadSheetElement starts from visible; hidden or
			// other states are written through the enum's attribute string.
			if (stateValue != ST_SheetState.visible)
			{
				value = GetEnumAttributeString<ST_SheetState>(stateValue);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.state_Attribute, value);
			}
			value = idValue;
			partManager.XmlWriteManager.WriteAttribute("http://purl.oclc.org/ooxml/officeDocument/relationships/id", value);
		}

		#endregion // WriteSheetElement Methods

		#region WriteSheetFormatPrElement Methods

		/// <summary>
		/// Reads sheetFormatPr; baseColWidth starts at 8, defaultColWidth at null, defaultRowHeight
		/// at 0, the four flags at false and both outline levels at 0.
		/// </summary>
		public static void ReadSheetFormatPrElement(XmlPartManagerBase partManager,
			out Double defaultRowHeightValue,
			out uint baseColWidthValue,
			out Nullable<Double> defaultColWidthValue,
			out bool customHeightValue,
			out bool zeroHeightValue,
			out bool thickTopValue,
			out bool thickBottomValue,
			out byte outlineLevelRowValue,
			out byte outlineLevelColValue)
		{
			baseColWidthValue = 8; //+ default value
			defaultColWidthValue = default(Nullable<double>);
			defaultRowHeightValue = 0;
			customHeightValue = false; //+ default value
			zeroHeightValue = false; //+ default value
			thickTopValue = false; //+ default value
			thickBottomValue = false; //+ default value
			outlineLevelRowValue = 0; //+ default value
			outlineLevelColValue = 0; //+ default value
			foreach (AttributeValue attrVal in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attrName = attrVal.AttributeName;
				var strictAttrName = attrName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (strictAttrName)
				{
					case SpreadsheetMLMain.baseColWidth_Attribute:
						baseColWidthValue = uint.Parse(attrVal.Value, CultureInfo.InvariantCulture);
						break;
					case SpreadsheetMLMain.defaultColWidth_Attribute:
						// Assigning the parsed double makes the nullable output non-null, which is
						// how a caller can tell a present defaultColWidth from an absent one.
						defaultColWidthValue = Double.Parse(attrVal.Value, CultureInfo.InvariantCulture);
						break;
					case SpreadsheetMLMain.defaultRowHeight_Attribute:
						defaultRowHeightValue =
							Double.Parse(attrVal.Value, CultureInfo.InvariantCulture);
						break;
					case SpreadsheetMLMain.customHeight_Attribute:
						customHeightValue = ST_OnOff.ParseBool(attrVal.Value);
						break;
					case SpreadsheetMLMain.zeroHeight_Attribute:
						zeroHeightValue = ST_OnOff.ParseBool(attrVal.Value);
						break;
					case SpreadsheetMLMain.thickTop_Attribute:
						thickTopValue = ST_OnOff.ParseBool(attrVal.Value);
						break;
					case SpreadsheetMLMain.thickBottom_Attribute:
						thickBottomValue = ST_OnOff.ParseBool(attrVal.Value);
						break;
					case SpreadsheetMLMain.outlineLevelRow_Attribute:
						// Byte.Parse limits outline levels to 0 through 255; "3" gives 3, while
						// "256" or "-1" throws and ends the read.
						outlineLevelRowValue = Byte.Parse(attrVal.Value, CultureInfo.InvariantCulture);
						break;
					case SpreadsheetMLMain.outlineLevelCol_Attribute:
						outlineLevelColValue = Byte.Parse(attrVal.Value, CultureInfo.InvariantCulture);
						break;
				} // switch
			} // foreach
		}

		/// <summary>
		/// defaultRowHeightValue is the only parameter without a default and is written on every
		/// call; every other attribute is omitted when it equals the default the reader assigns.
		/// </summary>
		public static void WriteSheetFormatPrElement(XmlPartManagerBase partManager,
			double defaultRowHeightValue,
			uint baseColWidthValue = 8, //+ default value
			Nullable<double> defaultColWidthValue = default(Nullable<double>),
			bool customHeightValue = false, //+ default value
			bool zeroHeightValue = false, //+ default value
			bool thickTopValue = false, //+ default value
			bool thickBottomValue = false, //+ default value
			byte outlineLevelRowValue = 0, //+ default value
			byte outlineLevelColValue = 0) //+ default value
		{
			partManager.XmlWriteManager.WriteStartElement(SpreadsheetMLMain.sheetFormatPr);
			// 8 matches the reader's starting value, so a width of 8 is left out and reading it
			// back still yields 8, while 10 is written as "10".
			if (baseColWidthValue != 8)
			{
				var value = baseColWidthValue.ToString(CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.baseColWidth_Attribute, value);
			}
			// A null width writes nothing, mirroring the reader, which leaves defaultColWidth null
			// when the attribute is missing.
			if (defaultColWidthValue != null)
			{
				// The "R" round-trip format keeps enough digits for the reader's Double.Parse to
				// restore the same double, so 8.43 is written as "8.43".
				var value = defaultColWidthValue.Value.ToString("R", CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.defaultColWidth_Attribute, value);
			}
			{
				// This block has no condition, so defaultRowHeight is written even when it is 0.
				var value = defaultRowHeightValue.ToString("R", CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.defaultRowHeight_Attribute, value);
			}
			// Each flag is written only when true, since the reader defaults all four to false.
			if (customHeightValue != false)
			{
				var value = ST_OnOff.ToString(customHeightValue);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.customHeight_Attribute, value);
			}
			if (zeroHeightValue != false)
			{
				var value = ST_OnOff.ToString(zeroHeightValue);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.zeroHeight_Attribute, value);
			}
			if (thickTopValue != false)
			{
				var value = ST_OnOff.ToString(thickTopValue);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.thickTop_Attribute, value);
			}
			if (thickBottomValue != false)
			{
				var value = ST_OnOff.ToString(thickBottomValue);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.thickBottom_Attribute, value);
			}
			// Outline levels of 0 are omitted; a row level of 2 is written as "2".
			if (outlineLevelRowValue != 0)
			{
				var value = outlineLevelRowValue.ToString(CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.outlineLevelRow_Attribute, value);
			}
			if (outlineLevelColValue != 0)
			{
				var value = outlineLevelColValue.ToString(CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.outlineLevelCol_Attribute, value);
			}
		}

		#endregion // WriteSheetFormatPrElement Methods

		#region WriteSheetNameElement Methods

		/// <summary>
		/// Reads the val attribute of sheetName; the output stays null when val is absent.
		/// </summary>
		public static void ReadSheetNameElement(XmlPartManagerBase partManager,
			out string valValue)
		{
			valValue = default(string);
			foreach (AttributeValue attrVal in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attrName = attrVal.AttributeName;
				var strictAttrName = attrName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (strictAttrName)
				{
					case SpreadsheetMLMain.val_Attribute:
						valValue = attrVal.Value;
						break;
				} // switch
			} // foreach
		}

		/// <summary>
		/// Writes val on every call, with no check on its value.
		/// </summary>
		public static void WriteSheetNameElement(XmlPartManagerBase partManager,
			string valValue)
		{
			partManager.XmlWriteManager.WriteStartElement(SpreadsheetMLMain.sheetName);
			var value = valValue;
			partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.val_Attribute, value);
		}

		#endregion // WriteSheetNameElement Methods

		#region WriteSheetNamesElement Methods

		/// <summary>
		/// Like ReadSheetDataSetElement, calls only take effect when DEBUG is defined, and no
		/// output is produced.
		/// </summary>
		[Conditional("DEBUG")]
		public static void ReadSheetNamesElement(XmlPartManagerBase partManager)
		{
			foreach (AttributeValue attrVal in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attrName = attrVal.AttributeName;
				var strictAttrName = attrName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (strictAttrName)
				{
				} // switch
			} // foreach
		}

		/// <summary>
		/// Writes a bare sheetNames start tag with no attributes.
		/// </summary>
		public static void WriteSheetNamesElement(XmlPartManagerBase partManager)
		{
			partManager.XmlWriteManager.WriteStartElement(SpreadsheetMLMain.sheetNames);
		}

		#endregion // WriteSheetNamesElement Methods

		#region WriteSheetPrElement Methods

		/// <summary>
		/// Reads sheetPr; published and enableFormatConditionsCalculation start as true, the other
		/// five flags as false, and syncRef and codeName as null.
		/// </summary>
		public static void ReadSheetPrElement(XmlPartManagerBase partManager,
			out bool syncHorizontalValue,
			out bool syncVerticalValue,
			out string syncRefValue,
			out bool transitionEvaluationValue,
			out bool transitionEntryValue,
			out bool publishedValue,
			out string codeNameValue,
			out bool filterModeValue,
			out bool enableFormatConditionsCalculationValue)
		{
			syncHorizontalValue = false; //+ default value
			syncVerticalValue = false; //+ default value
			syncRefValue = default(string);
			transitionEvaluationValue = false; //+ default value
			transitionEntryValue = false; //+ default value
			publishedValue = true; //+ default value
			codeNameValue = default(string);
			filterModeValue = false; //+ default value
			enableFormatConditionsCalculationValue = true; //+ default value
			foreach (AttributeValue attrVal in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attrName = attrVal.AttributeName;
				var strictAttrName = attrName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (strictAttrName)
				{
					case SpreadsheetMLMain.syncHorizontal_Attribute:
						syncHorizontalValue = ST_OnOff.ParseBool(attrVal.Value);
						break;
					case SpreadsheetMLMain.syncVertical_Attribute:
						syncVerticalValue = ST_OnOff.ParseBool(attrVal.Value);
						break;
					case SpreadsheetMLMain.syncRef_Attribute:
						syncRefValue = attrVal.Value;
						break;
					case SpreadsheetMLMain.transitionEvaluation_Attribute:
						transitionEvaluationValue = ST_OnOff.ParseBool(attrVal.Value);
						break;
					case SpreadsheetMLMain.transitionEntry_Attribute:
						transitionEntryValue = ST_OnOff.ParseBool(attrVal.Value);
						break;
					case SpreadsheetMLMain.published_Attribute:
						publishedValue = ST_OnOff.ParseBool(attrVal.Value);
						break;
					case SpreadsheetMLMain.codeName_Attribute:
						codeNameValue = attrVal.Value;
						break;
					case SpreadsheetMLMain.filterMode_Attribute:
						filterModeValue = ST_OnOff.ParseBool(attrVal.Value);
						break;
					case SpreadsheetMLMain.enableFormatConditionsCalculation_Attribute:
						enableFormatConditionsCalculationValue =
							ST_OnOff.ParseBool(attrVal.Value);
						break;
				} // switch
			} // foreach
		}

		/// <summary>
		/// Booleans are written only when they differ from the reader's defaults, while syncRef and
		/// codeName are handed to WriteAttribute on every call, null included.
		/// </summary>
		public static void WriteSheetPrElement(XmlPartManagerBase partManager,
			bool syncHorizontalValue = false, //+ default value
			bool syncVerticalValue = false, //+ default value
			string syncRefValue = null,
			bool transitionEvaluationValue = false, //+ default value
			bool transitionEntryValue = false, //+ default value
			bool publishedValue = true, //+ default value
			string codeNameValue = null,
			bool filterModeValue = false, //+ default value
			bool enableFormatConditionsCalculationValue = true) //+ default value
		{
			partManager.XmlWriteManager.WriteStartElement(SpreadsheetMLMain.sheetPr);
			// syncHorizontal and syncVertical default to false, so each appears only when true.
			if (syncHorizontalValue != false)
			{
				var value = ST_OnOff.ToString(syncHorizontalValue);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.syncHorizontal_Attribute, value);
			}
			if (syncVerticalValue != false)
			{
				var value = ST_OnOff.ToString(syncVerticalValue);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.syncVertical_Attribute, value);
			}
			{
				// Unlike the flags around it, syncRef has no condition, so WriteAttribute receives
				// it even when no value was given.
				var value = syncRefValue;
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.syncRef_Attribute, value);
			}
			if (transitionEvaluationValue != false)
			{
				var value = ST_OnOff.ToString(transitionEvaluationValue);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.transitionEvaluation_Attribute, value);
			}
			if (transitionEntryValue != false)
			{
				var value = ST_OnOff.ToString(transitionEntryValue);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.transitionEntry_Attribute, value);
			}
			// published defaults to true, so only published="false" is ever written; the same
			// holds for enableFormatConditionsCalculation further down.
			if (publishedValue != true)
			{
				var value = ST_OnOff.ToString(publishedValue);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.published_Attribute, value);
			}
			{
				// codeName, like syncRef, is passed through without a condition.
				var value = codeNameValue;
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.codeName_Attribute, value);
			}
			if (filterModeValue != false)
			{
				var value = ST_OnOff.ToString(filterModeValue);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.filterMode_Attribute, value);
			}
			if (enableFormatConditionsCalculationValue != true)
			{
				var value = ST_OnOff.ToString(enableFormatConditionsCalculationValue);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.enableFormatConditionsCalculation_Attribute, value);
			}
		}

		#endregion // WriteSheetPrElement Methods

		#region WriteSheetProtectionElement Methods

		/// <summary>
		/// Reads sheetProtection: the password starts as null, sheet, objects, scenarios,
		/// selectLockedCells and selectUnlockedCells start false, and the eleven formatting,
		/// insert, delete, sort, autoFilter and pivotTables flags start true.
		/// </summary>
		public static void ReadSheetProtectionElement(XmlPartManagerBase partManager,
			out Nullable<ST_UnsignedShortHex> passwordValue,
			out bool sheetValue,
			out bool objectsValue,
			out bool scenariosValue,
			out bool formatCellsValue,
			out bool formatColumnsValue,
			out bool formatRowsValue,
			out bool insertColumnsValue,
			out bool insertRowsValue,
			out bool insertHyperlinksValue,
			out bool deleteColumnsValue,
			out bool deleteRowsValue,
			out bool selectLockedCellsValue,
			out bool sortValue,
			out bool autoFilterValue,
			out bool pivotTablesValue,
			out bool selectUnlockedCellsValue)
		{
			passwordValue = default(Nullable<ST_UnsignedShortHex>);
			sheetValue = false; //+ default value
			objectsValue = false; //+ default value
			scenariosValue = false; //+ default value
			formatCellsValue = true; //+ default value
			formatColumnsValue = true; //+ default value
			formatRowsValue = true; //+ default value
			insertColumnsValue = true; //+ default value
			insertRowsValue = true; //+ default value
			insertHyperlinksValue = true; //+ default value
			deleteColumnsValue = true; //+ default value
			deleteRowsValue = true; //+ default value
			selectLockedCellsValue = false; //+ default value
			sortValue = true; //+ default value
			autoFilterValue = true; //+ default value
			pivotTablesValue = true; //+ default value
			selectUnlockedCellsValue = false; //+ default value
			foreach (AttributeValue attrVal in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attrName = attrVal.AttributeName;
				var strictAttrName = attrName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (strictAttrName)
				{
					case SpreadsheetMLMain.password_Attribute:
						// Assigning the parsed hex value makes the nullable output non-null, so
						// callers can test whether a password attribute was present.
						passwordValue = ST_UnsignedShortHex.Parse(attrVal.Value);
						break;
					case SpreadsheetMLMain.sheet_Attribute:
						sheetValue = ST_OnOff.ParseBool(attrVal.Value);
						break;
					case SpreadsheetMLMain.objects_Attribute:
						objectsValue = ST_OnOff.ParseBool(attrVal.Value);
						break;
					case SpreadsheetMLMain.scenarios_Attribute:
						scenariosValue = ST_OnOff.ParseBool(attrVal.Value);
						break;
					case SpreadsheetMLMain.formatCells_Attribute:
						formatCellsValue = ST_OnOff.ParseBool(attrVal.Value);
						break;
					case SpreadsheetMLMain.formatColumns_Attribute:
						formatColumnsValue = ST_OnOff.ParseBool(attrVal.Value);
						break;
					case SpreadsheetMLMain.formatRows_Attribute:
						formatRowsValue = ST_OnOff.ParseBool(attrVal.Value);
						break;
					case SpreadsheetMLMain.insertColumns_Attribute:
						insertColumnsValue = ST_OnOff.ParseBool(attrVal.Value);
						break;
					case SpreadsheetMLMain.insertRows_Attribute:
						insertRowsValue = ST_OnOff.ParseBool(attrVal.Value);
						break;
					case SpreadsheetMLMain.insertHyperlinks_Attribute:
						insertHyperlinksValue = ST_OnOff.ParseBool(attrVal.Value);
						break;
					case SpreadsheetMLMain.deleteColumns_Attribute:
						deleteColumnsValue = ST_OnOff.ParseBool(attrVal.Value);
						break;
					case SpreadsheetMLMain.deleteRows_Attribute:
						deleteRowsValue = ST_OnOff.ParseBool(attrVal.Value);
						break;
					case SpreadsheetMLMain.selectLockedCells_Attribute:
						selectLockedCellsValue = ST_OnOff.ParseBool(attrVal.Value);
						break;
					case SpreadsheetMLMain.sort_Attribute:
						sortValue = ST_OnOff.ParseBool(attrVal.Value);
						break;
					case SpreadsheetMLMain.autoFilter_Attribute:
						autoFilterValue = ST_OnOff.ParseBool(attrVal.Value);
						break;
					case SpreadsheetMLMain.pivotTables_Attribute:
						pivotTablesValue = ST_OnOff.ParseBool(attrVal.Value);
						break;
					case SpreadsheetMLMain.selectUnlockedCells_Attribute:
						selectUnlockedCellsValue = ST_OnOff.ParseBool(attrVal.Value);
						break;
				} // switch
			} // foreach
		}

		/// <summary>
		/// Each flag is compared against the same default the reader assigns, so an element written
		/// with all defaults gets no attributes, and reading it back restores those defaults.
		/// </summary>
		public static void WriteSheetProtectionElement(XmlPartManagerBase partManager,
			Nullable<ST_UnsignedShortHex> passwordValue = default(Nullable<ST_UnsignedShortHex>),
			bool sheetValue = false, //+ default value
			bool objectsValue = false, //+ default value
			bool scenariosValue = false, //+ default value
			bool formatCellsValue = true, //+ default value
			bool formatColumnsValue = true, //+ default value
			bool formatRowsValue = true, //+ default value
			bool insertColumnsValue = true, //+ default value
			bool insertRowsValue = true, //+ default value
			bool insertHyperlinksValue = true, //+ default value
			bool deleteColumnsValue = true, //+ default value
			bool deleteRowsValue = true, //+ default value
			bool selectLockedCellsValue = false, //+ default value
			bool sortValue = true, //+ default value
			bool autoFilterValue = true, //+ default value
			bool pivotTablesValue = true, //+ default value
			bool selectUnlockedCellsValue = false) //+ default value
		{
			partManager.XmlWriteManager.WriteStartElement(SpreadsheetMLMain.sheetProtection);
			// A null password writes no password attribute; otherwise its value is turned to text
			// by the ST_UnsignedShortHex type's own ToString.
			if (passwordValue != null)
			{
				var value = passwordValue.Value.ToString();
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.password_Attribute, value);
			}
			// The objects and scenarios attributes are written independently of the sheet
			// attribute, each only when true.
			if (sheetValue != false)
			{
				var value = ST_OnOff.ToString(sheetValue);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.sheet_Attribute, value);
			}
			if (objectsValue != false)
			{
				var value = ST_OnOff.ToString(objectsValue);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.objects_Attribute, value);
			}
			if (scenariosValue != false)
			{
				var value = ST_OnOff.ToString(scenariosValue);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.scenarios_Attribute, value);
			}
			// The formatting, insert and delete flags default to true, so they appear only when
			// false; passing formatCellsValue false writes formatCells with ST_OnOff's string for
			// false.
			if (formatCellsValue != true)
			{
				var value = ST_OnOff.ToString(formatCellsValue);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.formatCells_Attribute, value);
			}
			if (formatColumnsValue != true)
			{
				var value = ST_OnOff.ToString(formatColumnsValue);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.formatColumns_Attribute, value);
			}
			if (formatRowsValue != true)
			{
				var value = ST_OnOff.ToString(formatRowsValue);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.formatRows_Attribute, value);
			}
			if (insertColumnsValue != true)
			{
				var value = ST_OnOff.ToString(insertColumnsValue);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.insertColumns_Attribute, value);
			}
			if (insertRowsValue != true)
			{
				var value = ST_OnOff.ToString(insertRowsValue);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.insertRows_Attribute, value);
			}
			if (insertHyperlinksValue != true)
			{
				var value = ST_OnOff.ToString(insertHyperlinksValue);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.insertHyperlinks_Attribute, value);
			}
			if (deleteColumnsValue != true)
			{
				var value = ST_OnOff.ToString(deleteColumnsValue);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.deleteColumns_Attribute, value);
			}
			if (deleteRowsValue != true)
			{
				var value = ST_OnOff.ToString(deleteRowsValue);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.deleteRows_Attribute, value);
			}
			// Defaults in this run alternate, so selectLockedCells appears only when true, while
			// the following sort, autoFilter and pivotTables appear only when false.
			if (selectLockedCellsValue != false)
			{
				var value = ST_OnOff.ToString(selectLockedCellsValue);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.selectLockedCells_Attribute, value);
			}
			if (sortValue != true)
			{
				var value = ST_OnOff.ToString(sortValue);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.sort_Attribute, value);
			}
			if (autoFilterValue != true)
			{
				var value = ST_OnOff.ToString(autoFilterValue);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.autoFilter_Attribute, value);
			}
			if (pivotTablesValue != true)
			{
				var value = ST_OnOff.ToString(pivotTablesValue);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.pivotTables_Attribute, value);
			}
			// selectUnlockedCells defaults to false like selectLockedCells, so it is written only
			// when true.
			if (selectUnlockedCellsValue != false)
			{
				var value = ST_OnOff.ToString(selectUnlockedCellsValue);
				partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.selectUnlockedCells_Attribute, value);
			}
		}

		/// <summary>
		/// Returns true for strict documents; otherwise the first attribute that matches a case
		/// decides, so hash-style attributes give true and password gives false, and an element
		/// with none of them gives false.
		/// </summary>
		public static bool ShouldReadStrictSheetProtectionElement(XmlPartManagerBase partManager)
		{
			// Strict conformance returns before any attribute is looked at, so the attribute scan
			// only runs for documents not marked strict.
			if (partManager.DocumentManager.Conformance == ST_ConformanceClass.strict)
			{
				return true;
			}

			foreach (AttributeValue attrVal in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attrName = attrVal.AttributeName;
				var strictAttrName = attrName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (strictAttrName)
				{
					// Any of these four attributes returns true at once; with password then
					// saltValue in that order, password is met first and the result is false.
					case algorithmName_Attribute:
					case hashValue_Attribute:
					case saltValue_Attribute:
					case spinCount_Attribute:
						return true;
					case password_Attribute:
						return false;
				} // switch
			} // foreach

			// Reached when no attribute matched a case, for example an element whose only
			// attribute is sheet.
			return false;
		}

		#endregion // WriteSheetProtectionElement Methods

		#endregion // SpreadsheetMLMain Methods
	}
}
