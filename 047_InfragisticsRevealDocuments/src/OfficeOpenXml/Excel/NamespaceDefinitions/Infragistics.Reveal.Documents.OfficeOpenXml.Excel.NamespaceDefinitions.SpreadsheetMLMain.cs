/*
 * Reads and writes a set of SpreadsheetML elements as static helpers on a partial
 * namespace-definition class: data validation, date grouping items, DDE links and items, defined
 * names, the border diagonal, the sheet dimension and drawing references. Each Write method opens
 * its element through the part manager's XmlWriteManager and then emits attributes. Optional
 * attributes that hold their default (false, null, no value or the enum's zero value) are left
 * out. None of the writers ends its element, so the caller closes it after writing any children.
 * Each Read method walks the attributes of the element the XmlReadManager is positioned on,
 * normalizes each name with GetStrictQualifiedName and stores matching values in out parameters,
 * ignoring names it does not know. Where a reader and writer pair exist, the writer's omitted
 * defaults match the reader's starting values, so an omitted attribute reads back as the value
 * that caused it to be omitted.
 */
namespace Infragistics.Reveal.Documents.OfficeOpenXml.Excel.NamespaceDefinitions
{

	internal sealed partial class SpreadsheetMLMain : Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.XmlNamespaceDefinitionBase
	{
		#region Constants


		/// <summary>
		/// Element names are full namespace-qualified strings rather than local names, and they are
		/// handed to WriteStartElement as they are. The stop constant has the same form and is a
		/// string; it is distinct from the ST_DataValidationErrorStyle.stop enum member used as a
		/// default parameter below.
		/// </summary>
		public const string dataValidation = "http://purl.oclc.org/ooxml/spreadsheetml/main/dataValidation";
		public const string dataValidations = "http://purl.oclc.org/ooxml/spreadsheetml/main/dataValidations";
		public const string dateGroupItem = "http://purl.oclc.org/ooxml/spreadsheetml/main/dateGroupItem";
		public const string ddeItem = "http://purl.oclc.org/ooxml/spreadsheetml/main/ddeItem";
		public const string ddeItems = "http://purl.oclc.org/ooxml/spreadsheetml/main/ddeItems";
		public const string ddeLink = "http://purl.oclc.org/ooxml/spreadsheetml/main/ddeLink";
		public const string definedName = "http://purl.oclc.org/ooxml/spreadsheetml/main/definedName";
		public const string definedNames = "http://purl.oclc.org/ooxml/spreadsheetml/main/definedNames";
		public const string diagonal = "http://purl.oclc.org/ooxml/spreadsheetml/main/diagonal";
		public const string dimension = "http://purl.oclc.org/ooxml/spreadsheetml/main/dimension";
		public const string drawing = "http://purl.oclc.org/ooxml/spreadsheetml/main/drawing";
		public const string stop = "http://purl.oclc.org/ooxml/spreadsheetml/main/stop";

		#endregion Constants

		#region Private Members

		/// <summary>
		/// Attribute names are bare local names. The Read methods compare them with the output of
		/// GetStrictQualifiedName, so an attribute in no namespace is expected to come back as just
		/// its local name. Only sqref_Attribute is public, so code outside this class can refer to
		/// it.
		/// </summary>
		private const string advise_Attribute = "advise";
		private const string allowBlank_Attribute = "allowBlank";
		private const string comment_Attribute = "comment";
		private const string count_Attribute = "count";
		private const string customMenu_Attribute = "customMenu";
		private const string dateTimeGrouping_Attribute = "dateTimeGrouping";
		private const string day_Attribute = "day";
		private const string ddeService_Attribute = "ddeService";
		private const string ddeTopic_Attribute = "ddeTopic";
		private const string description_Attribute = "description";
		private const string disablePrompts_Attribute = "disablePrompts";
		private const string error_Attribute = "error";
		private const string errorStyle_Attribute = "errorStyle";
		private const string errorTitle_Attribute = "errorTitle";
		private const string function_Attribute = "function";
		private const string functionGroupId_Attribute = "functionGroupId";
		private const string help_Attribute = "help";
		private const string hidden_Attribute = "hidden";
		private const string hour_Attribute = "hour";
		private const string imeMode_Attribute = "imeMode";
		private const string localSheetId_Attribute = "localSheetId";
		private const string minute_Attribute = "minute";
		private const string month_Attribute = "month";
		private const string name_Attribute = "name";
		private const string ole_Attribute = "ole";
		private const string operator_Attribute = "operator";
		private const string preferPic_Attribute = "preferPic";
		private const string prompt_Attribute = "prompt";
		private const string promptTitle_Attribute = "promptTitle";
		private const string publishToServer_Attribute = "publishToServer";
		private const string ref_Attribute = "ref";
		private const string refersTo_Attribute = "refersTo";
		private const string second_Attribute = "second";
		private const string sheetId_Attribute = "sheetId";
		private const string shortcutKey_Attribute = "shortcutKey";
		private const string showDropDown_Attribute = "showDropDown";
		private const string showErrorMessage_Attribute = "showErrorMessage";
		private const string showInputMessage_Attribute = "showInputMessage";
		public const string sqref_Attribute = "sqref";
		private const string statusBar_Attribute = "statusBar";
		private const string type_Attribute = "type";
		private const string vbProcedure_Attribute = "vbProcedure";
		private const string workbookParameter_Attribute = "workbookParameter";
		private const string xlm_Attribute = "xlm";
		private const string xWindow_Attribute = "xWindow";
		private const string year_Attribute = "year";
		private const string yWindow_Attribute = "yWindow";

		#endregion Private Members

		#region dataValidation

		/// <summary>
		/// Starts a dataValidation element and writes its attributes in a fixed order: sqref first,
		/// then the four enums, the four flags and the four message texts. Each enum attribute is
		/// written only when its value differs from default(T), the enum's zero value. The
		/// parameter defaults (none, stop, noControl, between) are named members, and whether each
		/// equals zero depends on the enum declarations, so passing a default member can still emit
		/// its attribute.
		/// </summary>
		public static void WriteDataValidationElement(
			Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager,
			string sqrefValue,
			ST_DataValidationType typeValue = ST_DataValidationType.none,
			ST_DataValidationErrorStyle errorStyleValue = ST_DataValidationErrorStyle.stop,
			ST_DataValidationImeMode imeModeValue = ST_DataValidationImeMode.noControl,
			ST_DataValidationOperator operatorValue = ST_DataValidationOperator.between,
			bool allowBlankValue = false,
			bool showDropDownValue = false,
			bool showInputMessageValue = false,
			bool showErrorMessageValue = false,
			string errorTitleValue = null,
			string errorValue = null,
			string promptTitleValue = null,
			string promptValue = null
		)
		{
			// The start element comes first because every WriteAttribute call below attaches to
			// the element it opens. Moving an attribute write above it would put that attribute on
			// whatever element was open before.
			partManager.XmlWriteManager.WriteStartElement(dataValidation);
			string attributeValue = sqrefValue;
			partManager.XmlWriteManager.WriteAttribute(sqref_Attribute, attributeValue);
			// The comparison uses the numeric zero of the enum, not the member named as this
			// parameter's default.
			if ((typeValue != default(ST_DataValidationType)))
			{
				attributeValue = GetEnumAttributeString(typeValue);
				partManager.XmlWriteManager.WriteAttribute(type_Attribute, attributeValue);
			}
			if ((errorStyleValue != default(ST_DataValidationErrorStyle)))
			{
				attributeValue = GetEnumAttributeString(errorStyleValue);
				partManager.XmlWriteManager.WriteAttribute(errorStyle_Attribute, attributeValue);
			}
			if ((imeModeValue != default(ST_DataValidationImeMode)))
			{
				attributeValue = GetEnumAttributeString(imeModeValue);
				partManager.XmlWriteManager.WriteAttribute(imeMode_Attribute, attributeValue);
			}
			if ((operatorValue != default(ST_DataValidationOperator)))
			{
				attributeValue = GetEnumAttributeString(operatorValue);
				partManager.XmlWriteManager.WriteAttribute(operator_Attribute, attributeValue);
			}
			// Flags are emitted only when true, so a false flag is represented by its absence, and
			// ST_OnOff.ToString is only ever called with true here.
			if (allowBlankValue)
			{
				attributeValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ToString(allowBlankValue);
				partManager.XmlWriteManager.WriteAttribute(allowBlank_Attribute, attributeValue);
			}
			if (showDropDownValue)
			{
				attributeValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ToString(showDropDownValue);
				partManager.XmlWriteManager.WriteAttribute(showDropDown_Attribute, attributeValue);
			}
			if (showInputMessageValue)
			{
				attributeValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ToString(showInputMessageValue);
				partManager.XmlWriteManager.WriteAttribute(showInputMessage_Attribute, attributeValue);
			}
			if (showErrorMessageValue)
			{
				attributeValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ToString(showErrorMessageValue);
				partManager.XmlWriteManager.WriteAttribute(showErrorMessage_Attribute, attributeValue);
			}
			// The four text attributes are written with no null check, unlike the optional strings
			// in WriteDefinedNameElement. With the default arguments, null is handed to
			// WriteAttribute for each of them.
			attributeValue = errorTitleValue;
			partManager.XmlWriteManager.WriteAttribute(errorTitle_Attribute, attributeValue);
			attributeValue = errorValue;
			partManager.XmlWriteManager.WriteAttribute(error_Attribute, attributeValue);
			attributeValue = promptTitleValue;
			partManager.XmlWriteManager.WriteAttribute(promptTitle_Attribute, attributeValue);
			attributeValue = promptValue;
			partManager.XmlWriteManager.WriteAttribute(prompt_Attribute, attributeValue);
		}

		#endregion dataValidation

		#region dataValidations

		/// <summary>
		/// Reads the attributes of the current dataValidations element into out parameters. The
		/// outputs are first set to their absent-state values (false and three nulls), which
		/// assigns every out parameter as C# requires even when the element has no attributes.
		/// Unknown attribute names fall through the switch and are ignored, and if a name repeats,
		/// the later value overwrites the earlier one.
		/// </summary>
		public static void ReadDataValidationsElement(
			Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager,
			out bool disablePromptsValue,
			out uint? xWindowValue,
			out uint? yWindowValue,
			out uint? countValue
		)
		{
			disablePromptsValue = false;
			xWindowValue = null;
			yWindowValue = null;
			countValue = null;
			// CurrentElementAttributes belongs to the element the read manager is positioned on,
			// so the caller must place the reader on a dataValidations element before calling.
			foreach (var readAttribute in partManager.XmlReadManager.CurrentElementAttributes)
			{
				var qualifiedName = readAttribute.AttributeName;
				string strictAttributeName = qualifiedName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (strictAttributeName)
				{
					case disablePrompts_Attribute:
					{
						disablePromptsValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ParseBool(readAttribute.Value); break;
					}
					case xWindow_Attribute:
					{
						// uint.Parse with the invariant culture throws FormatException for
						// non-numeric text and OverflowException for values outside 0..4294967295,
						// such as "-1". Nothing here catches either exception, so a malformed
						// value ends the read.
						xWindowValue = uint.Parse(readAttribute.Value, System.Globalization.CultureInfo.InvariantCulture); break;
					}
					case yWindow_Attribute:
					{
						yWindowValue = uint.Parse(readAttribute.Value, System.Globalization.CultureInfo.InvariantCulture); break;
					}
					case count_Attribute:
					{
						countValue = uint.Parse(readAttribute.Value, System.Globalization.CultureInfo.InvariantCulture); break;
					}
				}
			}
		}

		/// <summary>
		/// Writes the start of a dataValidations element as the mirror of
		/// ReadDataValidationsElement. disablePrompts is written only when true, and each nullable
		/// only when it has a value, so an element written with all defaults reads back as false
		/// and three nulls. count is whatever the caller passes; nothing here compares it with the
		/// number of child elements written afterwards.
		/// </summary>
		public static void WriteDataValidationsElement(
			Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager,
			bool disablePromptsValue = default,
			uint? xWindowValue = default,
			uint? yWindowValue = default,
			uint? countValue = default
		)
		{
			partManager.XmlWriteManager.WriteStartElement(dataValidations);
			// Left unassigned at declaration because each branch below assigns it before use. When
			// every argument keeps its default, no attribute is written at all.
			string attributeValue;
			if (disablePromptsValue)
			{
				attributeValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ToString(disablePromptsValue);
				partManager.XmlWriteManager.WriteAttribute(disablePrompts_Attribute, attributeValue);
			}
			if (xWindowValue.HasValue)
			{
				attributeValue = xWindowValue.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(xWindow_Attribute, attributeValue);
			}
			if (yWindowValue.HasValue)
			{
				attributeValue = yWindowValue.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(yWindow_Attribute, attributeValue);
			}
			if (countValue.HasValue)
			{
				attributeValue = countValue.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(count_Attribute, attributeValue);
			}
		}
		#endregion dataValidations

		#region dateGroupItem

		/// <summary>
		/// Reads a dateGroupItem's date parts and grouping level. year is a plain ushort and reads
		/// as 0 when the attribute is absent. month through second stay null when absent, which
		/// lets the caller tell a missing part from a zero one.
		/// </summary>
		public static void ReadDateGroupItemElement(
			Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager,
			out ST_DateTimeGrouping dateTimeGroupingValue,
			out ushort yearValue,
			out ushort? monthValue,
			out ushort? dayValue,
			out ushort? hourValue,
			out ushort? minuteValue,
			out ushort? secondValue
		)
		{
			yearValue = default;
			monthValue = null;
			dayValue = null;
			hourValue = null;
			minuteValue = null;
			secondValue = null;
			// The grouping starts at ST_DateTimeGrouping.year, and that current value is passed
			// into ParseAttributeEnumValue together with the attribute text.
			dateTimeGroupingValue = ST_DateTimeGrouping.year;
			foreach (var readAttribute in partManager.XmlReadManager.CurrentElementAttributes)
			{
				var qualifiedName = readAttribute.AttributeName;
				string strictAttributeName = qualifiedName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (strictAttributeName)
				{
					case year_Attribute:
					{
						// ushort.Parse throws OverflowException above 65535 (for example "70000")
						// and for negative text such as "-1". Nothing here catches it.
						yearValue = ushort.Parse(readAttribute.Value, System.Globalization.CultureInfo.InvariantCulture); break;
					}
					case month_Attribute:
					{
						monthValue = ushort.Parse(readAttribute.Value, System.Globalization.CultureInfo.InvariantCulture); break;
					}
					case day_Attribute:
					{
						dayValue = ushort.Parse(readAttribute.Value, System.Globalization.CultureInfo.InvariantCulture); break;
					}
					case hour_Attribute:
					{
						hourValue = ushort.Parse(readAttribute.Value, System.Globalization.CultureInfo.InvariantCulture); break;
					}
					case minute_Attribute:
					{
						minuteValue = ushort.Parse(readAttribute.Value, System.Globalization.CultureInfo.InvariantCulture); break;
					}
					case second_Attribute:
					{
						secondValue = ushort.Parse(readAttribute.Value, System.Globalization.CultureInfo.InvariantCulture); break;
					}
					case dateTimeGrouping_Attribute:
					{
						dateTimeGroupingValue = ParseAttributeEnumValue<ST_DateTimeGrouping>(readAttribute.Value, dateTimeGroupingValue); break;
					}
				}
			}
		}

		/// <summary>
		/// Writes the start of a dateGroupItem element. year is always written, month through
		/// second only when they have values, and dateTimeGrouping always comes last. For example,
		/// yearValue 5, monthValue 3 and all other parts null emit year, month and
		/// dateTimeGrouping, in that order.
		/// </summary>
		public static void WriteDateGroupItemElement(
			Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager,
			ST_DateTimeGrouping dateTimeGroupingValue,
			ushort yearValue,
			ushort? monthValue = default,
			ushort? dayValue = default,
			ushort? hourValue = default,
			ushort? minuteValue = default,
			ushort? secondValue = default
		)
		{
			partManager.XmlWriteManager.WriteStartElement(dateGroupItem);
			// Invariant-culture formatting pairs with the invariant-culture ushort.Parse in
			// ReadDateGroupItemElement.
			string attributeValue = yearValue.ToString(System.Globalization.CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(year_Attribute, attributeValue);
			if (monthValue.HasValue)
			{
				attributeValue = monthValue.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(month_Attribute, attributeValue);
			}
			if (dayValue.HasValue)
			{
				attributeValue = dayValue.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(day_Attribute, attributeValue);
			}
			if (hourValue.HasValue)
			{
				attributeValue = hourValue.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(hour_Attribute, attributeValue);
			}
			if (minuteValue.HasValue)
			{
				attributeValue = minuteValue.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(minute_Attribute, attributeValue);
			}
			if (secondValue.HasValue)
			{
				attributeValue = secondValue.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(second_Attribute, attributeValue);
			}
			// Unlike the enum attributes in WriteDataValidationElement, the grouping is not
			// compared against default(ST_DateTimeGrouping), so it appears on every written item.
			attributeValue = GetEnumAttributeString(dateTimeGroupingValue);
			partManager.XmlWriteManager.WriteAttribute(dateTimeGrouping_Attribute, attributeValue);
		}
		#endregion dateGroupItem

		#region ddeItem

		/// <summary>
		/// Reads a ddeItem's name and its three on/off flags. Each starts at its default (null
		/// name, false flags) and is overwritten only by a matching attribute; flag text is
		/// converted by ST_OnOff.ParseBool.
		/// </summary>
		public static void ReadDdeItemElement(
			Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager,
			out string nameValue,
			out bool oleValue,
			out bool adviseValue,
			out bool preferPicValue
		)
		{
			nameValue = default;
			oleValue = default;
			adviseValue = default;
			preferPicValue = default;
			foreach (var readAttribute in partManager.XmlReadManager.CurrentElementAttributes)
			{
				var qualifiedName = readAttribute.AttributeName;
				string strictAttributeName = qualifiedName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (strictAttributeName)
				{
					case name_Attribute:
					{
						nameValue = readAttribute.Value; break;
					}
					case ole_Attribute:
					{
						oleValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ParseBool(readAttribute.Value); break;
					}
					case advise_Attribute:
					{
						adviseValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ParseBool(readAttribute.Value); break;
					}
					case preferPic_Attribute:
					{
						preferPicValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ParseBool(readAttribute.Value); break;
					}
				}
			}
		}

		/// <summary>
		/// Writes the start of a ddeItem element. name is passed to WriteAttribute even when null,
		/// and each flag appears only when true, which matches the reader's false starting values.
		/// </summary>
		public static void WriteDdeItemElement(
			Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager,
			string nameValue = default,
			bool oleValue = default,
			bool adviseValue = default,
			bool preferPicValue = default
		)
		{
			partManager.XmlWriteManager.WriteStartElement(ddeItem);
			string attributeValue = nameValue;
			partManager.XmlWriteManager.WriteAttribute(name_Attribute, attributeValue);
			if (oleValue)
			{
				attributeValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ToString(oleValue);
				partManager.XmlWriteManager.WriteAttribute(ole_Attribute, attributeValue);
			}
			if (adviseValue)
			{
				attributeValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ToString(adviseValue);
				partManager.XmlWriteManager.WriteAttribute(advise_Attribute, attributeValue);
			}
			if (preferPicValue)
			{
				attributeValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ToString(preferPicValue);
				partManager.XmlWriteManager.WriteAttribute(preferPic_Attribute, attributeValue);
			}
		}
		#endregion ddeItem

		#region ddeItems

		/// <summary>
		/// Marked Conditional("DEBUG"), so the compiler drops calls to this method from callers
		/// built without the DEBUG symbol. The loop resolves each attribute's strict name and
		/// returns no values to the caller.
		/// </summary>
		[System.Diagnostics.Conditional("DEBUG")]
		public static void ReadDdeItemsElement(
			Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager
		)
		{
			foreach (var readAttribute in partManager.XmlReadManager.CurrentElementAttributes)
			{
				var qualifiedName = readAttribute.AttributeName;
				string strictAttributeName = qualifiedName.GetStrictQualifiedName(partManager.DocumentManager);
			}
		}

		/// <summary>
		/// Only opens the ddeItems element; any children and the end of the element are the
		/// caller's to write.
		/// </summary>
		public static void WriteDdeItemsElement(
			Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager
		)
		{
			partManager.XmlWriteManager.WriteStartElement(ddeItems);
		}
		#endregion ddeItems

		#region ddeLink

		/// <summary>
		/// Reads the ddeService and ddeTopic attributes of a ddeLink into the differently named
		/// service and topic outputs. Both stay null when their attribute is absent.
		/// </summary>
		public static void ReadDdeLinkElement(
			Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager,
			out string service,
			out string topic
		)
		{
			service = default;
			topic = default;
			foreach (var readAttribute in partManager.XmlReadManager.CurrentElementAttributes)
			{
				var qualifiedName = readAttribute.AttributeName;
				string strictAttributeName = qualifiedName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (strictAttributeName)
				{
					case ddeService_Attribute:
					{
						service = readAttribute.Value; break;
					}
					case ddeTopic_Attribute:
					{
						topic = readAttribute.Value; break;
					}
				}
			}
		}

		/// <summary>
		/// Writes a ddeLink start element with ddeService and then ddeTopic, passing each to
		/// WriteAttribute even when it is null.
		/// </summary>
		public static void WriteDdeLinkElement(
			Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager,
			string service = default,
			string topic = default
		)
		{
			partManager.XmlWriteManager.WriteStartElement(ddeLink);
			string attributeValue = service;
			partManager.XmlWriteManager.WriteAttribute(ddeService_Attribute, attributeValue);
			attributeValue = topic;
			partManager.XmlWriteManager.WriteAttribute(ddeTopic_Attribute, attributeValue);
		}
		#endregion ddeLink

		#region definedName

		/// <summary>
		/// Reads a definedName element of the form that carries fifteen attributes plus text
		/// content. Strings stay null and flags false when absent, while localSheetId and
		/// functionGroupId stay null so a missing attribute is distinct from 0. The value output is
		/// not pre-set; it is assigned once, after the attribute loop.
		/// </summary>
		public static void ReadDefinedNameElement(
			Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager,
			out string value,
			out string nameValue,
			out string commentValue,
			out string customMenuValue,
			out string descriptionValue,
			out string helpValue,
			out string statusBarValue,
			out uint? localSheetIdValue,
			out bool hiddenValue,
			out bool functionValue,
			out bool vbProcedureValue,
			out bool xlmValue,
			out uint? functionGroupIdValue,
			out string shortcutKeyValue,
			out bool publishToServerValue,
			out bool workbookParameterValue
		)
		{
			nameValue = default;
			commentValue = default;
			customMenuValue = default;
			descriptionValue = default;
			helpValue = default;
			statusBarValue = default;
			localSheetIdValue = null;
			hiddenValue = default;
			functionValue = default;
			vbProcedureValue = default;
			xlmValue = default;
			functionGroupIdValue = null;
			shortcutKeyValue = default;
			publishToServerValue = default;
			workbookParameterValue = default;
			foreach (var readAttribute in partManager.XmlReadManager.CurrentElementAttributes)
			{
				var qualifiedName = readAttribute.AttributeName;
				string strictAttributeName = qualifiedName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (strictAttributeName)
				{
					case name_Attribute:
					{
						nameValue = readAttribute.Value; break;
					}
					case comment_Attribute:
					{
						commentValue = readAttribute.Value; break;
					}
					case customMenu_Attribute:
					{
						customMenuValue = readAttribute.Value; break;
					}
					case description_Attribute:
					{
						descriptionValue = readAttribute.Value; break;
					}
					case help_Attribute:
					{
						helpValue = readAttribute.Value; break;
					}
					case statusBar_Attribute:
					{
						statusBarValue = readAttribute.Value; break;
					}
					case localSheetId_Attribute:
					{
						// Same invariant-culture uint.Parse as elsewhere, so text such as "abc" or
						// "-1" throws instead of leaving localSheetIdValue null.
						localSheetIdValue = uint.Parse(readAttribute.Value, System.Globalization.CultureInfo.InvariantCulture); break;
					}
					case hidden_Attribute:
					{
						hiddenValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ParseBool(readAttribute.Value); break;
					}
					case function_Attribute:
					{
						functionValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ParseBool(readAttribute.Value); break;
					}
					case vbProcedure_Attribute:
					{
						vbProcedureValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ParseBool(readAttribute.Value); break;
					}
					case xlm_Attribute:
					{
						xlmValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ParseBool(readAttribute.Value); break;
					}
					case functionGroupId_Attribute:
					{
						functionGroupIdValue = uint.Parse(readAttribute.Value, System.Globalization.CultureInfo.InvariantCulture); break;
					}
					case shortcutKey_Attribute:
					{
						shortcutKeyValue = readAttribute.Value; break;
					}
					case publishToServer_Attribute:
					{
						publishToServerValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ParseBool(readAttribute.Value); break;
					}
					case workbookParameter_Attribute:
					{
						workbookParameterValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ParseBool(readAttribute.Value); break;
					}
				}
			}
			// The text content is read only after all attributes have been handled. It passes
			// through UnescapeVString with true as its second argument, as the counterpart of the
			// EscapeVString call in WriteDefinedNameElement.
			value = UnescapeVString(partManager.XmlReadManager.CurrentElementValue, true);
		}

		/// <summary>
		/// Writes the start of the long definedName form. name is written unconditionally, each
		/// optional string only when non-null, each uint? only when it has a value and each flag
		/// only when true. Attribute order follows the parameter list, and the text value comes
		/// after every attribute, since content written to an element ends its attribute list.
		/// </summary>
		public static void WriteDefinedNameElement(
			Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager,
			string value,
			string nameValue,
			string commentValue = default,
			string customMenuValue = default,
			string descriptionValue = default,
			string helpValue = default,
			string statusBarValue = default,
			uint? localSheetIdValue = default,
			bool hiddenValue = default,
			bool functionValue = default,
			bool vbProcedureValue = default,
			bool xlmValue = default,
			uint? functionGroupIdValue = default,
			string shortcutKeyValue = default,
			bool publishToServerValue = default,
			bool workbookParameterValue = default
		)
		{
			partManager.XmlWriteManager.WriteStartElement(definedName);
			string attributeValue = nameValue;
			partManager.XmlWriteManager.WriteAttribute(name_Attribute, attributeValue);
			if (commentValue != null)
			{
				attributeValue = commentValue;
				partManager.XmlWriteManager.WriteAttribute(comment_Attribute, attributeValue);
			}
			if (customMenuValue != null)
			{
				attributeValue = customMenuValue;
				partManager.XmlWriteManager.WriteAttribute(customMenu_Attribute, attributeValue);
			}
			if (descriptionValue != null)
			{
				attributeValue = descriptionValue;
				partManager.XmlWriteManager.WriteAttribute(description_Attribute, attributeValue);
			}
			if (helpValue != null)
			{
				attributeValue = helpValue;
				partManager.XmlWriteManager.WriteAttribute(help_Attribute, attributeValue);
			}
			if (statusBarValue != null)
			{
				attributeValue = statusBarValue;
				partManager.XmlWriteManager.WriteAttribute(statusBar_Attribute, attributeValue);
			}
			if (localSheetIdValue.HasValue)
			{
				attributeValue = localSheetIdValue.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(localSheetId_Attribute, attributeValue);
			}
			if (hiddenValue)
			{
				attributeValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ToString(hiddenValue);
				partManager.XmlWriteManager.WriteAttribute(hidden_Attribute, attributeValue);
			}
			if (functionValue)
			{
				attributeValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ToString(functionValue);
				partManager.XmlWriteManager.WriteAttribute(function_Attribute, attributeValue);
			}
			if (vbProcedureValue)
			{
				attributeValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ToString(vbProcedureValue);
				partManager.XmlWriteManager.WriteAttribute(vbProcedure_Attribute, attributeValue);
			}
			if (xlmValue)
			{
				attributeValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ToString(xlmValue);
				partManager.XmlWriteManager.WriteAttribute(xlm_Attribute, attributeValue);
			}
			if (functionGroupIdValue.HasValue)
			{
				attributeValue = functionGroupIdValue.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(functionGroupId_Attribute, attributeValue);
			}
			if (shortcutKeyValue != null)
			{
				attributeValue = shortcutKeyValue;
				partManager.XmlWriteManager.WriteAttribute(shortcutKey_Attribute, attributeValue);
			}
			if (publishToServerValue)
			{
				attributeValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ToString(publishToServerValue);
				partManager.XmlWriteManager.WriteAttribute(publishToServer_Attribute, attributeValue);
			}
			if (workbookParameterValue)
			{
				attributeValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ToString(workbookParameterValue);
				partManager.XmlWriteManager.WriteAttribute(workbookParameter_Attribute, attributeValue);
			}
			// A null value writes no content at all. Any non-null value, including an empty
			// string, goes through EscapeVString before WriteValue.
			if (value != null)
			{
				partManager.XmlWriteManager.WriteValue(EscapeVString(value));
			}
		}

		/// <summary>
		/// Second overload of ReadDefinedNameElement, for a definedName that carries name, refersTo
		/// and sheetId attributes and no text content; overload resolution selects it by its three
		/// out parameters. sheetId stays null when absent, and a non-numeric or out-of-range value
		/// makes uint.Parse throw.
		/// </summary>
		public static void ReadDefinedNameElement(
			Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager,
			out string nameValue,
			out string refersToValue,
			out uint? sheetIdValue
		)
		{
			nameValue = default;
			refersToValue = default;
			sheetIdValue = default;
			foreach (var readAttribute in partManager.XmlReadManager.CurrentElementAttributes)
			{
				var qualifiedName = readAttribute.AttributeName;
				string strictAttributeName = qualifiedName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (strictAttributeName)
				{
					case name_Attribute:
					{
						nameValue = readAttribute.Value; break;
					}
					case refersTo_Attribute:
					{
						refersToValue = readAttribute.Value; break;
					}
					case sheetId_Attribute:
					{
						sheetIdValue = uint.Parse(readAttribute.Value, System.Globalization.CultureInfo.InvariantCulture); break;
					}
				}
			}
		}

		/// <summary>
		/// Writes the start of the short definedName form under the same element name as the long
		/// form. refersTo is written even when null, and sheetId only when it has a value.
		/// </summary>
		public static void WriteDefinedNameElement(
			Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager,
			string nameValue,
			string refersToValue = default,
			uint? sheetIdValue = default
		)
		{
			partManager.XmlWriteManager.WriteStartElement(definedName);
			string attributeValue = nameValue;
			partManager.XmlWriteManager.WriteAttribute(name_Attribute, attributeValue);
			attributeValue = refersToValue;
			partManager.XmlWriteManager.WriteAttribute(refersTo_Attribute, attributeValue);
			if (sheetIdValue.HasValue)
			{
				attributeValue = sheetIdValue.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(sheetId_Attribute, attributeValue);
			}
		}
		#endregion definedName

		#region definedNames

		/// <summary>
		/// Same Conditional("DEBUG") pattern as ReadDdeItemsElement: calls disappear from non-DEBUG
		/// builds, and the loop returns nothing to the caller.
		/// </summary>
		[System.Diagnostics.Conditional("DEBUG")]
		public static void ReadDefinedNamesElement(
			Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager
		)
		{
			foreach (var readAttribute in partManager.XmlReadManager.CurrentElementAttributes)
			{
				var qualifiedName = readAttribute.AttributeName;
				string strictAttributeName = qualifiedName.GetStrictQualifiedName(partManager.DocumentManager);
			}
		}

		/// <summary>
		/// Only opens the definedNames element; its children and its end are written by the caller.
		/// </summary>
		public static void WriteDefinedNamesElement(
			Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager
		)
		{
			partManager.XmlWriteManager.WriteStartElement(definedNames);
		}
		#endregion definedNames

		#region diagonal

		/// <summary>
		/// Delegates to ReadCT_BorderPrElement, passing the diagonal element name along with the
		/// out style, so the diagonal is read through the border-property routine.
		/// </summary>
		public static void ReadDiagonalElement(
			Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager,
			out ST_BorderStyle styleValue
		)
		{
			ReadCT_BorderPrElement(partManager, diagonal, out styleValue);
		}

		/// <summary>
		/// Delegates to WriteCT_BorderPrElement with the diagonal element name. The style is
		/// ST_BorderStyle.none when the caller omits it.
		/// </summary>
		public static void WriteDiagonalElement(
			Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager,
			ST_BorderStyle styleValue = ST_BorderStyle.none
		)
		{
			WriteCT_BorderPrElement(partManager, diagonal, styleValue);
		}
		#endregion diagonal

		#region dimension

		/// <summary>
		/// Reads the ref attribute of a dimension element. refValue stays null when ref is absent,
		/// and if ref appears more than once, the last occurrence wins.
		/// </summary>
		public static void ReadDimensionElement(
			Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager,
			out string refValue
		)
		{
			refValue = null;
			foreach (var readAttribute in partManager.XmlReadManager.CurrentElementAttributes)
			{
				var qualifiedName = readAttribute.AttributeName;
				string strictAttributeName = qualifiedName.GetStrictQualifiedName(partManager.DocumentManager);
				if (strictAttributeName == ref_Attribute)
				{
					refValue = readAttribute.Value;
				}
			}
		}

		/// <summary>
		/// Writes a dimension start element with ref always written, even when refValue is null.
		/// </summary>
		public static void WriteDimensionElement(
			Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager,
			string refValue
		)
		{
			partManager.XmlWriteManager.WriteStartElement(dimension);
			string attributeValue = refValue;
			partManager.XmlWriteManager.WriteAttribute(ref_Attribute, attributeValue);
		}
		#endregion dimension

		#region drawing

		/// <summary>
		/// Reads the relationship id of a drawing element. Unlike the other readers, it compares
		/// against a full namespace-qualified name, so the attribute is recognized only when its
		/// strict qualified name equals that string. idValue stays null when no attribute matches,
		/// and the last match wins.
		/// </summary>
		public static void ReadDrawingElement(
			Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager,
			out string idValue
		)
		{
			idValue = null;
			foreach (var readAttribute in partManager.XmlReadManager.CurrentElementAttributes)
			{
				var qualifiedName = readAttribute.AttributeName;
				string strictAttributeName = qualifiedName.GetStrictQualifiedName(partManager.DocumentManager);
				if (strictAttributeName ==
					"http://purl.oclc.org/ooxml/officeDocument/relationships/id")
				{
					idValue = readAttribute.Value;
				}
			}
		}

		/// <summary>
		/// Writes a drawing start element. The id attribute is named with the same
		/// namespace-qualified string that ReadDrawingElement compares against, and idValue is
		/// passed through without a null check.
		/// </summary>
		public static void WriteDrawingElement(
			Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager,
			string idValue
		)
		{
			partManager.XmlWriteManager.WriteStartElement(drawing);
			string attributeValue = idValue;
			partManager.XmlWriteManager.WriteAttribute(
				"http://purl.oclc.org/ooxml/officeDocument/relationships/id",
				attributeValue
			);
		}
		#endregion drawing
	}
}
