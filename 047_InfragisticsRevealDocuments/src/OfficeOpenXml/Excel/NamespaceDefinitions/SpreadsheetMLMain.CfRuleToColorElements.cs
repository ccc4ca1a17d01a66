namespace Infragistics.Reveal.Documents.OfficeOpenXml.Excel.NamespaceDefinitions
{
	using System.Globalization;
	using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
	using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
	using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
	using Infragistics.Reveal.Documents.OfficeOpenXml.Excel.DocumentModel;
	using System;
/// <summary>
/// Singleton class with strongly typed members representing the elements and attributes of the
/// http://schemas.microsoft.com/office/spreadsheetml/2006/main namespace.
/// </summary>
internal sealed partial class SpreadsheetMLMain : XmlNamespaceDefinitionBase
{
    /// <summary>
    /// Invokes event handlers specified by the owner of the specified content instance, if any, for each attribute read.
    /// </summary>
    /// <param name="partManager">An instance of the SpreadsheetMLPartManager.</param>
    /// <param name="strictElementName">The unqualified strict name of the element to be read (without the bracket delimiters).</param>
    /// <param name="typeValue">Output. A value indicating the value of the 'type' attribute. The default value (if any) is specified at a higher level and cannot be represented.</param>
    /// <param name="dxfIdValue">Output. An unsigned integer indicating the value of the 'dxfId' attribute.</param>
    /// <param name="priorityValue">Output. A signed integer indicating the value of the 'priority' attribute.</param>
    /// <param name="stopIfTrueValue">Output. A Boolean indicating the value of the 'stopIfTrue' attribute.</param>
    /// <param name="aboveAverageValue">Output. A Boolean indicating the value of the 'aboveAverage' attribute.</param>
    /// <param name="percentValue">Output. A Boolean indicating the value of the 'percent' attribute.</param>
    /// <param name="bottomValue">Output. A Boolean indicating the value of the 'bottom' attribute.</param>
    /// <param name="operatorValue">Output. The operator used to create the formatting for an icon, cell value, or string length. The default value (if any) is specified at a higher level and cannot be represented.</param>
    /// <param name="textValue">Output. A string (of unbounded length) indicating the value of the 'text' attribute.</param>
    /// <param name="timePeriodValue">Output. The type of time period used for this conditional formatting rule. The default value (if any) is specified at a higher level and cannot be represented.</param>
    /// <param name="rankValue">Output. An unsigned integer indicating the value of the 'rank' attribute.</param>
    /// <param name="stdDevValue">Output. A signed integer indicating the value of the 'stdDev' attribute.</param>
    /// <param name="equalAverageValue">Output. A Boolean indicating the value of the 'equalAverage' attribute.</param>
    /// <param name="idValue">Output. A string (of unbounded length) indicating the value of the 'id' attribute.</param>
    /// <param name="activePresentValue">Output. A Boolean indicating the value of the 'activePresent' attribute.</param>
    public static void ReadCfRuleElement(XmlPartManagerBase partManager, string strictElementName, out ST_CfType? typeValue, out uint? dxfIdValue, out int? priorityValue, out bool? stopIfTrueValue, out bool aboveAverageValue, out bool percentValue, out bool bottomValue, out ST_ConditionalFormattingOperator? operatorValue, out string textValue, out ST_TimePeriod? timePeriodValue, out uint? rankValue, out int? stdDevValue, out bool equalAverageValue, out string idValue, out bool? activePresentValue)
    {
        // Every output is given its absent-attribute value before the loop. An attribute the
        // element does not carry keeps that value, and an attribute name not handled by the switch
        // is ignored. If an attribute appeared twice, the loop would assign it twice and the later
        // value would be kept.
        typeValue = default(ST_CfType?);
        dxfIdValue = default(uint?);
        priorityValue = default(int?);
        stopIfTrueValue = default(bool?);
        // The aboveAverage, percent, bottom and equalAverage outputs are plain bools preset to
        // their absent-attribute values. A missing attribute is indistinguishable from one written
        // with its default. aboveAverage is the only one that starts true.
        aboveAverageValue = true;
        percentValue = false;
        bottomValue = false;
        operatorValue = default(ST_ConditionalFormattingOperator?);
        textValue = default(string);
        timePeriodValue = default(ST_TimePeriod?);
        rankValue = default(uint?);
        stdDevValue = default(int?);
        equalAverageValue = false;
        idValue = null;
        activePresentValue = default(bool?);

        foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes) {
            QualifiedNameInfo attValue = attribute.AttributeName;
            switch (attValue.GetStrictQualifiedName(partManager.DocumentManager))
            {
                case type_Attribute:
                    // The second argument is passed to ParseAttributeEnumValue alongside the raw
                    // text. The value the caller sees is whatever that helper returns for this
                    // text.
                    typeValue = ParseAttributeEnumValue<ST_CfType>(attribute.Value, ST_CfType.expression);
                    break;
                case dxfId_Attribute:
                    // Numeric attributes are parsed with the invariant culture so the digits do
                    // not depend on the machine's regional settings. Text that is empty,
                    // non-numeric, negative for a uint, or past the type's range makes Parse
                    // throw, and reading of this element stops at that attribute.
                    dxfIdValue = uint.Parse(attribute.Value, CultureInfo.InvariantCulture);
                    break;
                case priority_Attribute:
                    priorityValue = int.Parse(attribute.Value, CultureInfo.InvariantCulture);
                    break;
                case stopIfTrue_Attribute:
                    // The cast unwraps the result of ST_OnOff.ParseBool into the plain bool the
                    // output needs.
                    stopIfTrueValue = (bool)ST_OnOff.ParseBool(attribute.Value);
                    break;
                case aboveAverage_Attribute:
                    aboveAverageValue = (bool)ST_OnOff.ParseBool(attribute.Value);
                    break;
                case activePresent_Attribute:
                    // The 'activePresent' attribute is taken only when the element being read is
                    // the cfRule of the 2009/9 extension namespace. On the main-namespace cfRule
                    // it is skipped and the output stays null.
                    if (strictElementName == "http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/cfRule")
                        activePresentValue = (bool)ST_OnOff.ParseBool(attribute.Value);
                    break;
                case percent_Attribute:
                    percentValue = (bool)ST_OnOff.ParseBool(attribute.Value);
                    break;
                case bottom_Attribute:
                    bottomValue = (bool)ST_OnOff.ParseBool(attribute.Value);
                    break;
                case operator_Attribute:
                    operatorValue = ParseAttributeEnumValue<ST_ConditionalFormattingOperator>(attribute.Value, ST_ConditionalFormattingOperator.lessThan);
                    break;
                case text_Attribute:
                    textValue = (string)attribute.Value;
                    break;
                case timePeriod_Attribute:
                    timePeriodValue = ParseAttributeEnumValue<ST_TimePeriod>(attribute.Value, ST_TimePeriod.today);
                    break;
                case rank_Attribute:
                    rankValue = uint.Parse(attribute.Value, CultureInfo.InvariantCulture);
                    break;
                case stdDev_Attribute:
                    stdDevValue = int.Parse(attribute.Value, CultureInfo.InvariantCulture);
                    break;
                case equalAverage_Attribute:
                    equalAverageValue = (bool)ST_OnOff.ParseBool(attribute.Value);
                    break;
                case id_Attribute:
                    // The same namespace gate applies to 'id'. On the main-namespace cfRule,
                    // idValue stays null even when the attribute is present.
                    if (strictElementName == "http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/cfRule")
                        idValue = attribute.Value;
                    break;
            }
        }
    }

    /// <summary>
    /// Writes the 'CfRule' element's starting tag and attributes on the specified XML writer, if required.
    /// </summary>
    /// <param name="partManager">An instance of the SpreadsheetMLPartManager.</param>
    /// <param name="strictElementName">Specifies which element within the SpreadsheetML standard to write (StrictFlag must be set).</param>
    /// <param name="typeValue">Optional. A value indicating the value of the 'type' attribute. The default value (if any) is specified at a higher level and cannot be represented.</param>
    /// <param name="dxfIdValue">Optional. An unsigned integer indicating the value of the 'dxfId' attribute.</param>
    /// <param name="priorityValue">Optional. A signed integer indicating the value of the 'priority' attribute.</param>
    /// <param name="stopIfTrueValue">Optional. A Boolean indicating the value of the 'stopIfTrue' attribute.</param>
    /// <param name="aboveAverageValue">Optional. A Boolean indicating the value of the 'aboveAverage' attribute.</param>
    /// <param name="percentValue">Optional. A Boolean indicating the value of the 'percent' attribute.</param>
    /// <param name="bottomValue">Optional. A Boolean indicating the value of the 'bottom' attribute.</param>
    /// <param name="operatorValue">Optional. The operator used to create the formatting for an icon, cell value, or string length. The default value (if any) is specified at a higher level and cannot be represented.</param>
    /// <param name="textValue">Optional. A string (of unbounded length) indicating the value of the 'text' attribute.</param>
    /// <param name="timePeriodValue">Optional. The type of time period used for this conditional formatting rule. The default value (if any) is specified at a higher level and cannot be represented.</param>
    /// <param name="rankValue">Optional. An unsigned integer indicating the value of the 'rank' attribute.</param>
    /// <param name="stdDevValue">Optional. A signed integer indicating the value of the 'stdDev' attribute.</param>
    /// <param name="equalAverageValue">Optional. A Boolean indicating the value of the 'equalAverage' attribute.</param>
    /// <param name="id">Optional. A string (of unbounded length) indicating the value of the 'id' attribute.</param>
    /// <param name="activePresent">Optional. A Boolean indicating the value of the 'activePresent' attribute.</param>
    public static void WriteCfRuleElement(XmlPartManagerBase partManager, string strictElementName, ST_CfType? typeValue = default(ST_CfType?), uint? dxfIdValue = default(uint?), int priorityValue = 0, bool stopIfTrueValue = false, bool? aboveAverageValue = default(bool?), bool? percentValue = default(bool?), bool? bottomValue = default(bool?), ST_ConditionalFormattingOperator? operatorValue = default(ST_ConditionalFormattingOperator?), string textValue = null, ST_TimePeriod? timePeriodValue = default(ST_TimePeriod?), uint? rankValue = default(uint?), int? stdDevValue = default(int?), bool? equalAverageValue = default(bool?), string id = null, bool? activePresent = default(bool?))
    {
        // Attributes are written in a fixed order, one `if` per attribute. Each optional value
        // produces an attribute only when it differs from the value the reader assumes when the
        // attribute is absent. A round trip therefore gives back the same values without writing
        // the defaults.
        partManager.XmlWriteManager.WriteStartElement(strictElementName);
        string attString;
        if (typeValue.HasValue) {
            attString = GetEnumAttributeString<ST_CfType>(typeValue.Value);
            partManager.XmlWriteManager.WriteAttribute(type_Attribute, attString);
        }
        if (dxfIdValue.HasValue) {
            attString = ((uint)dxfIdValue).ToString(CultureInfo.InvariantCulture);
            partManager.XmlWriteManager.WriteAttribute(dxfId_Attribute, attString);
        }
        // A priority of 0 is treated as absent and is not written. Any other value, negative ones
        // included, is written in invariant-culture digits, for example 3 becomes "3".
        if (priorityValue != 0) {
            attString = ((int)priorityValue).ToString(CultureInfo.InvariantCulture);
            partManager.XmlWriteManager.WriteAttribute(priority_Attribute, attString);
        }
        // stopIfTrue is a plain bool here, so only true produces the attribute. False is left to
        // the reader's absent default.
        if (stopIfTrueValue != false) {
            attString = ST_OnOff.ToString((bool)stopIfTrueValue);
            partManager.XmlWriteManager.WriteAttribute(stopIfTrue_Attribute, attString);
        }
        // aboveAverage, percent, bottom and equalAverage are nullable on this side. Any supplied
        // value is written, even one equal to the reader's absent default. Passing null is what
        // leaves the attribute out.
        if (aboveAverageValue.HasValue) {
            attString = ST_OnOff.ToString((bool)aboveAverageValue.Value);
            partManager.XmlWriteManager.WriteAttribute(aboveAverage_Attribute, attString);
        }
        if (percentValue.HasValue) {
            attString = ST_OnOff.ToString((bool)percentValue.Value);
            partManager.XmlWriteManager.WriteAttribute(percent_Attribute, attString);
        }
        if (bottomValue.HasValue) {
            attString = ST_OnOff.ToString((bool)bottomValue.Value);
            partManager.XmlWriteManager.WriteAttribute(bottom_Attribute, attString);
        }
        if (operatorValue.HasValue) {
            attString = GetEnumAttributeString<ST_ConditionalFormattingOperator>(operatorValue.Value);
            partManager.XmlWriteManager.WriteAttribute(operator_Attribute, attString);
        }
        // The text attribute is handed to WriteAttribute unconditionally, with no HasValue or null
        // check in front of it.
        attString = textValue;
        partManager.XmlWriteManager.WriteAttribute(text_Attribute, attString);
        if (timePeriodValue.HasValue) {
            attString = GetEnumAttributeString<ST_TimePeriod>(timePeriodValue.Value);
            partManager.XmlWriteManager.WriteAttribute(timePeriod_Attribute, attString);
        }
        if (rankValue.HasValue) {
            attString = ((uint)rankValue).ToString(CultureInfo.InvariantCulture);
            partManager.XmlWriteManager.WriteAttribute(rank_Attribute, attString);
        }
        if (stdDevValue.HasValue) {
            attString = ((int)stdDevValue).ToString(CultureInfo.InvariantCulture);
            partManager.XmlWriteManager.WriteAttribute(stdDev_Attribute, attString);
        }
        if (equalAverageValue.HasValue) {
            attString = ST_OnOff.ToString((bool)equalAverageValue.Value);
            partManager.XmlWriteManager.WriteAttribute(equalAverage_Attribute, attString);
        }
        // An empty id is treated the same as null and nothing is written. Reading back therefore
        // yields null for both.
        if (!String.IsNullOrEmpty(id)) {
            attString = id;
            partManager.XmlWriteManager.WriteAttribute(id_Attribute, attString);
        }
        // activePresent is written only when it is true. Both null and false leave the attribute
        // off.
        if (activePresent.HasValue && activePresent.Value) {
            attString = ST_OnOff.ToString((bool)activePresent.Value);
            partManager.XmlWriteManager.WriteAttribute(activePresent_Attribute, attString);
        }
    }

    /// <summary>
    /// Invokes event handlers specified by the owner of the specified content instance, if any, for each attribute read.
    /// </summary>
    /// <param name="partManager">An instance of the SpreadsheetMLPartManager.</param>
    /// <param name="typeValue">Output. A value indicating the value of the 'type' attribute. The default value is Number ('num').</param>
    /// <param name="valValue">Output. A string indicating the value of the 'val' attribute. The default value is a null reference ('(none)').</param>
    /// <param name="gteValue">Output. A Boolean indicating the value of the 'gte' attribute. The default value is 'true'.</param>
    public static void ReadCfvoElement(XmlPartManagerBase partManager, out ST_CfvoType typeValue, out string valValue, out bool gteValue)
    {
        // This is the plain 'cfvo' element. The helper takes the element name so other elements
        // with the same attributes can share the parsing.
        ReadCfvoElementHelper(partManager, cfvo, out typeValue, out valValue, out gteValue);
    }

    /// <summary>
    /// Invokes event handlers specified by the owner of the specified content instance, if any, for each attribute read.
    /// </summary>
    /// <param name="partManager">An instance of the SpreadsheetMLPartManager.</param>
    /// <param name="strictElementName">The strict name of the element being read.</param>
    /// <param name="typeValue">Output. A value indicating the value of the 'type' attribute. The default value is Number ('num').</param>
    /// <param name="valValue">Output. A string indicating the value of the 'val' attribute. The default value is a null reference ('(none)').</param>
    /// <param name="gteValue">Output. A Boolean indicating the value of the 'gte' attribute. The default value is 'true'.</param>
    internal static void ReadCfvoElementHelper(XmlPartManagerBase partManager, string strictElementName, out ST_CfvoType typeValue, out string valValue, out bool gteValue)
    {
        // The cfvo defaults are type num, no val and gte true. The writer below uses the same rule
        // in reverse and omits gte only when it is true.
        typeValue = ST_CfvoType.num;
        valValue = default(string);
        gteValue = true;

        foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes) {
            QualifiedNameInfo attValue = attribute.AttributeName;
            switch (attValue.GetStrictQualifiedName(partManager.DocumentManager))
            {
                case type_Attribute:
                    // The current typeValue, num at this point, is passed as the second argument
                    // to the enum parser.
                    typeValue = ParseAttributeEnumValue<ST_CfvoType>(attribute.Value, typeValue);
                    break;
                case val_Attribute:
                    valValue = (string)attribute.Value;
                    break;
                case gte_Attribute:
                    gteValue = (bool)ST_OnOff.ParseBool(attribute.Value);
                    break;
            }
        }
    }

    /// <summary>
    /// Writes the 'cfvo' element's starting tag and attributes on the specified XML writer, if required.
    /// </summary>
    /// <param name="partManager">An instance of the SpreadsheetMLPartManager.</param>
    /// <param name="typeValue">A value indicating the value of the 'type' attribute. The default value is Number ('num').</param>
    /// <param name="valValue">Optional. A string indicating the value of the 'val' attribute. The default value is a null reference ('(none)').</param>
    /// <param name="gteValue">Optional. A Boolean indicating the value of the 'gte' attribute. The default value is 'true'.</param>
    public static void WriteCfvoElement(XmlPartManagerBase partManager, ST_CfvoType typeValue, string valValue = null, bool gteValue = true)
    {
        partManager.XmlWriteManager.WriteStartElement(cfvo);

        // 'type' is always written, even when it is num. Only 'gte' is dropped when it equals its
        // default.
        string attString = GetEnumAttributeString<ST_CfvoType>(typeValue);
        partManager.XmlWriteManager.WriteAttribute(type_Attribute, attString);
        attString = valValue;
        // 'val' is handed to WriteAttribute without a null check, the same as 'text' on cfRule.
        partManager.XmlWriteManager.WriteAttribute(val_Attribute, attString);
        if (gteValue != true) {
            attString = ST_OnOff.ToString((bool)gteValue);
            partManager.XmlWriteManager.WriteAttribute(gte_Attribute, attString);
        }
    }

    /// <summary>
    /// Invokes event handlers specified by the owner of the specified content instance, if any, for each attribute read.
    /// This element is deprecated and will not be output, this method discards it.
    /// </summary>
    /// <param name="partManager">An instance of the SpreadsheetMLPartManager.</param>
    [System.Diagnostics.Conditional("DEBUG")]
    public static void ReadChartsheetElement(XmlPartManagerBase partManager)
    {
        foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes) {
            QualifiedNameInfo attValue = attribute.AttributeName;
            switch (attValue.GetStrictQualifiedName(partManager.DocumentManager))
            {
                case codeName_Attribute:
                    // In debug builds, a codeName attribute on chartsheet triggers a failed
                    // assertion. No value is returned from here either way.
                    System.Diagnostics.Debug.Fail("Unexpected codeName attribute");
                    break;
            }
        }
    }

    /// <summary>
    /// Writes the 'chartsheet' element's starting tag and attributes on the specified XML writer, if required.
    /// </summary>
    /// <param name="partManager">An instance of the SpreadsheetMLPartManager.</param>
    public static void WriteChartsheetElement(XmlPartManagerBase partManager)
    {
        // The relationships namespace is declared on the root element before the main namespace.
        // Children that carry relationship ids can then use its prefix without declaring it again.
        partManager.XmlWriteManager.WriteStartElement(chartsheet);

        ST_ConformanceClass conformance = partManager.DocumentManager.Conformance;
        partManager.XmlWriteManager.WriteNamespaceDeclaration(OfficeDocumentRelationships.Instance);
        partManager.XmlWriteManager.WriteNamespaceDeclaration(Instance);
    }

    /// <summary>
    /// Invokes event handlers specified by the owner of the specified content instance, if any, for each attribute read.
    /// </summary>
    /// <param name="partManager">An instance of the SpreadsheetMLPartManager.</param>
    /// <param name="workbookViewIdValue">Output. An unsigned integer indicating the value of the 'workbookViewId' attribute.</param>
    /// <param name="tabSelectedValue">Output. A Boolean indicating the value of the 'tabSelected' attribute. The default value is 'false'.</param>
    /// <param name="zoomScaleValue">Output. An unsigned integer indicating the value of the 'zoomScale' attribute. The default value is '100'.</param>
    /// <param name="zoomToFitValue">Output. A Boolean indicating the value of the 'zoomToFit' attribute. The default value is 'false'.</param>
    public static void ReadChartsheetViewElement(XmlPartManagerBase partManager, out uint workbookViewIdValue, out bool tabSelectedValue, out uint zoomScaleValue, out bool zoomToFitValue)
    {
        tabSelectedValue = false;
        // The absent-zoom value comes from defaultIterateCountValue. The writer compares against
        // the same constant at its omission check, so the two sites must keep using one value or
        // round trips will gain or lose the attribute.
        zoomScaleValue = defaultIterateCountValue;
        // workbookViewId is required by the writer, but it reads as 0 when the attribute is
        // absent.
        workbookViewIdValue = 0;
        zoomToFitValue = false;

        foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes) {
            QualifiedNameInfo attValue = attribute.AttributeName;
            switch (attValue.GetStrictQualifiedName(partManager.DocumentManager))
            {
                case tabSelected_Attribute:
                    tabSelectedValue = (bool)ST_OnOff.ParseBool(attribute.Value);
                    break;
                case zoomScale_Attribute:
                    zoomScaleValue = uint.Parse(attribute.Value, CultureInfo.InvariantCulture);
                    break;
                case workbookViewId_Attribute:
                    workbookViewIdValue = uint.Parse(attribute.Value, CultureInfo.InvariantCulture);
                    break;
                case zoomToFit_Attribute:
                    zoomToFitValue = (bool)ST_OnOff.ParseBool(attribute.Value);
                    break;
            }
        }
    }

    /// <summary>
    /// Writes the 'sheetView' element's starting tag and attributes on the specified XML writer, if required.
    /// </summary>
    /// <param name="partManager">An instance of the SpreadsheetMLPartManager.</param>
    /// <param name="workbookViewIdValue">An unsigned integer indicating the value of the 'workbookViewId' attribute.</param>
    /// <param name="tabSelectedValue">Optional. A Boolean indicating the value of the 'tabSelected' attribute. The default value is 'false'.</param>
    /// <param name="zoomScaleValue">Optional. An unsigned integer indicating the value of the 'zoomScale' attribute. The default value is '100'.</param>
    /// <param name="zoomToFitValue">Optional. A Boolean indicating the value of the 'zoomToFit' attribute.</param>
    public static void WriteChartsheetViewElement(XmlPartManagerBase partManager, uint workbookViewIdValue, bool tabSelectedValue = false, uint zoomScaleValue = 100u, bool zoomToFitValue = true)
    {
        partManager.XmlWriteManager.WriteStartElement(sheetView);

        string attString;
        if (tabSelectedValue != false) {
            attString = ST_OnOff.ToString((bool)tabSelectedValue);
            partManager.XmlWriteManager.WriteAttribute(tabSelected_Attribute, attString);
        }
        // zoomScale is written only when it differs from the constant the reader assumes when the
        // attribute is absent.
        if (zoomScaleValue != defaultIterateCountValue) {
            attString = ((uint)zoomScaleValue).ToString(CultureInfo.InvariantCulture);
            partManager.XmlWriteManager.WriteAttribute(zoomScale_Attribute, attString);
        }
        // workbookViewId has no default and is always written, in invariant-culture digits.
        attString = ((uint)workbookViewIdValue).ToString(CultureInfo.InvariantCulture);
        partManager.XmlWriteManager.WriteAttribute(workbookViewId_Attribute, attString);
        // zoomToFit is written only when true.
        if (zoomToFitValue != false) {
            attString = ST_OnOff.ToString((bool)zoomToFitValue);
            partManager.XmlWriteManager.WriteAttribute(zoomToFit_Attribute, attString);
        }
    }

    /// <summary>
    /// Invokes event handlers specified by the owner of the specified content instance, if any, for each attribute read.
    /// </summary>
    /// <param name="partManager">An instance of the SpreadsheetMLPartManager.</param>
    /// <param name="publishedValue">Output. A Boolean indicating the value of the 'published' attribute. The default value is 'true'.</param>
    /// <param name="codeNameValue">Output. A string (of unbounded length) indicating the value of the 'codeName' attribute. The default value is a null reference ('(none)').</param>
    public static void ReadChartsheetPrElement(XmlPartManagerBase partManager, out bool publishedValue, out string codeNameValue)
    {
        // Chart sheets start as published, so the writer below emits 'published' only for false.
        publishedValue = true;
        codeNameValue = default(string);

        foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes) {
            QualifiedNameInfo attValue = attribute.AttributeName;
            switch (attValue.GetStrictQualifiedName(partManager.DocumentManager))
            {
                case published_Attribute:
                    publishedValue = (bool)ST_OnOff.ParseBool(attribute.Value);
                    break;
                case codeName_Attribute:
                    codeNameValue = (string)attribute.Value;
                    break;
            }
        }
    }

    /// <summary>
    /// Writes the 'sheetPr' element's starting tag and attributes on the specified XML writer, if required.
    /// </summary>
    /// <param name="partManager">An instance of the SpreadsheetMLPartManager.</param>
    /// <param name="publishedValue">Optional. A Boolean indicating the value of the 'published' attribute. The default value is 'true'.</param>
    /// <param name="codeNameValue">Optional. A string (of unbounded length) indicating the value of the 'codeName' attribute. The default value is a null reference ('(none)').</param>
    public static void WriteChartsheetPrElement(XmlPartManagerBase partManager, bool publishedValue = true, string codeNameValue = null)
    {
        partManager.XmlWriteManager.WriteStartElement(sheetPr);

        string attString;
        if (publishedValue != true) {
            attString = ST_OnOff.ToString((bool)publishedValue);
            partManager.XmlWriteManager.WriteAttribute(published_Attribute, attString);
        }
        // codeName is omitted only for null. An empty string is still written, as an empty
        // attribute.
        if (codeNameValue != null) {
            attString = codeNameValue;
            partManager.XmlWriteManager.WriteAttribute(codeName_Attribute, attString);
        }
    }

    /// <summary>
    /// Invokes event handlers specified by the owner of the specified content instance, if any, for each attribute read.
    /// </summary>
    /// <param name="partManager">An instance of the SpreadsheetMLPartManager.</param>
    /// <param name="passwordValue">Output. A string value indicating the value of the 'password' attribute. The default value (if any) is specified at a higher level and cannot be represented.</param>
    /// <param name="objectsValue">Output. A Boolean indicating the value of the 'objects' attribute. The default value is a 'false'.</param>
    /// <param name="contentsValue">Output. A Boolean indicating the value of the 'contents' attribute. The default value is a 'false'.</param>
    public static void ReadChartSheetProtectionElement(XmlPartManagerBase partManager, out ST_UnsignedShortHex? passwordValue, out bool objectsValue, out bool contentsValue)
    {
        passwordValue = default(ST_UnsignedShortHex?);
        objectsValue = false;
        contentsValue = false;

        foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes) {
            QualifiedNameInfo attValue = attribute.AttributeName;
            switch (attValue.GetStrictQualifiedName(partManager.DocumentManager))
            {
                case password_Attribute:
                    // Parsing is left to ST_UnsignedShortHex. A value that helper rejects ends the
                    // read the same way a bad number does.
                    passwordValue = ST_UnsignedShortHex.Parse(attribute.Value);
                    break;
                case objects_Attribute:
                    objectsValue = (bool)ST_OnOff.ParseBool(attribute.Value);
                    break;
                // The attribute constant is content_Attribute, while the output is named
                // contentsValue. Both protection overloads use the same pairing.
                case content_Attribute:
                    contentsValue = (bool)ST_OnOff.ParseBool(attribute.Value);
                    break;
            }
        }
    }

    /// <summary>
    /// Writes the 'sheetProtection' element's starting tag and attributes on the specified XML writer, if required.
    /// </summary>
    /// <param name="partManager">An instance of the SpreadsheetMLPartManager.</param>
    /// <param name="passwordValue">Optional. A string value indicating the value of the 'password' attribute. The default value (if any) is specified at a higher level and cannot be represented.</param>
    /// <param name="objectsValue">Optional. A Boolean indicating the value of the 'objects' attribute. The default value is a 'false'.</param>
    /// <param name="contentsValue">Optional. A Boolean indicating the value of the 'contents' attribute. The default value is a 'false'.</param>
    public static void WriteChartSheetProtectionElement(XmlPartManagerBase partManager, ST_UnsignedShortHex? passwordValue = default(ST_UnsignedShortHex?), bool objectsValue = false, bool contentsValue = false)
    {
        partManager.XmlWriteManager.WriteStartElement(sheetProtection);

        string attString;
        if (passwordValue.HasValue) {
            // The password is written through the struct's own ToString. That text is what
            // ST_UnsignedShortHex.Parse receives when the file is read back.
            attString = passwordValue.Value.ToString();
            partManager.XmlWriteManager.WriteAttribute(password_Attribute, attString);
        }
        if (objectsValue != false) {
            attString = ST_OnOff.ToString((bool)objectsValue);
            partManager.XmlWriteManager.WriteAttribute(objects_Attribute, attString);
        }
        if (contentsValue != false) {
            attString = ST_OnOff.ToString((bool)contentsValue);
            partManager.XmlWriteManager.WriteAttribute(content_Attribute, attString);
        }
    }

    /// <summary>
    /// Invokes event handlers specified by the owner of the specified content instance, if any, for each attribute read.
    /// </summary>
    /// <param name="partManager">An instance of the SpreadsheetMLPartManager.</param>
    /// <param name="algorithmNameValue">Output. A string (of unbounded length) indicating the value of the 'algorithmName' attribute. The default value (if any) is specified at a higher level and cannot be represented.</param>
    /// <param name="hashValueValue">Output. A base64 binary value indicating the value of the 'hashValue' attribute. The default value (if any) is specified at a higher level and cannot be represented.</param>
    /// <param name="saltValueValue">Output. A base64 binary value indicating the value of the 'saltValue' attribute. The default value (if any) is specified at a higher level and cannot be represented.</param>
    /// <param name="spinCountValue">Output. An unsigned integer indicating the value of the 'spinCount' attribute. The default value (if any) is specified at a higher level and cannot be represented.</param>
    /// <param name="objectsValue">Output. A Boolean indicating the value of the 'objects' attribute. The default value is a 'false'.</param>
    /// <param name="contentsValue">Output. A Boolean indicating the value of the 'contents' attribute. The default value is a 'false'.</param>
    public static void ReadChartSheetProtectionElement(XmlPartManagerBase partManager, out string algorithmNameValue, out string hashValueValue, out string saltValueValue, out uint? spinCountValue, out bool objectsValue, out bool contentsValue)
    {
        algorithmNameValue = default(string);
        hashValueValue = default(string);
        saltValueValue = default(string);
        spinCountValue = default(uint?);
        objectsValue = false;
        contentsValue = false;

        foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes) {
            QualifiedNameInfo attValue = attribute.AttributeName;
            switch (attValue.GetStrictQualifiedName(partManager.DocumentManager))
            {
                case algorithmName_Attribute:
                    algorithmNameValue = (string)attribute.Value;
                    break;
                case hashValue_Attribute:
                    hashValueValue = (string)attribute.Value;
                    break;
                case saltValue_Attribute:
                    saltValueValue = (string)attribute.Value;
                    break;
                case spinCount_Attribute:
                    spinCountValue = uint.Parse(attribute.Value, CultureInfo.InvariantCulture);
                    break;
                case objects_Attribute:
                    objectsValue = (bool)ST_OnOff.ParseBool(attribute.Value);
                    break;
                case content_Attribute:
                    contentsValue = (bool)ST_OnOff.ParseBool(attribute.Value);
                    break;
            }
        }
    }

    /// <summary>
    /// Writes the 'sheetProtection' element's starting tag and attributes on the specified XML writer, if required.
    /// </summary>
    /// <param name="partManager">An instance of the SpreadsheetMLPartManager.</param>
    /// <param name="algorithmNameValue">Optional. A string (of unbounded length) indicating the value of the 'algorithmName' attribute. The default value (if any) is specified at a higher level and cannot be represented.</param>
    /// <param name="hashValueValue">Optional. A base64 binary value indicating the value of the 'hashValue' attribute. The default value (if any) is specified at a higher level and cannot be represented.</param>
    /// <param name="saltValueValue">Optional. A base64 binary value indicating the value of the 'saltValue' attribute. The default value (if any) is specified at a higher level and cannot be represented.</param>
    /// <param name="spinCountValue">Optional. An unsigned integer indicating the value of the 'spinCount' attribute. The default value (if any) is specified at a higher level and cannot be represented.</param>
    /// <param name="objectsValue">Optional. A Boolean indicating the value of the 'objects' attribute. The default value is a 'false'.</param>
    /// <param name="contentsValue">Optional. A Boolean indicating the value of the 'contents' attribute. The default value is a 'false'.</param>
    public static void WriteChartSheetProtectionElement(XmlPartManagerBase partManager, string algorithmNameValue = null, string hashValueValue = null, string saltValueValue = null, uint? spinCountValue = default(uint?), bool objectsValue = false, bool contentsValue = false)
    {
        partManager.XmlWriteManager.WriteStartElement(sheetProtection);

        // algorithmName, hashValue and saltValue are passed to WriteAttribute without a null
        // check. spinCount is written only when it has a value.
        string attString = algorithmNameValue;
        partManager.XmlWriteManager.WriteAttribute(algorithmName_Attribute, attString);
        attString = hashValueValue;
        partManager.XmlWriteManager.WriteAttribute(hashValue_Attribute, attString);
        attString = saltValueValue;
        partManager.XmlWriteManager.WriteAttribute(saltValue_Attribute, attString);
        if (spinCountValue.HasValue) {
            attString = ((uint)spinCountValue).ToString(CultureInfo.InvariantCulture);
            partManager.XmlWriteManager.WriteAttribute(spinCount_Attribute, attString);
        }
        if (objectsValue != false) {
            attString = ST_OnOff.ToString((bool)objectsValue);
            partManager.XmlWriteManager.WriteAttribute(objects_Attribute, attString);
        }
        if (contentsValue != false) {
            attString = ST_OnOff.ToString((bool)contentsValue);
            partManager.XmlWriteManager.WriteAttribute(content_Attribute, attString);
        }
    }

    /// <summary>
    /// Invokes event handlers specified by the owner of the specified content instance, if any, for each child element read.
    /// </summary>
    /// <param name="partManager">An instance of the SpreadsheetMLPartManager.</param>
    /// <param name="countValue">Output. An unsigned integer indicating the value of the 'count' attribute. The default value is '0'.</param>
    /// <param name="manualBreakCountValue">Output. An unsigned integer indicating the value of the 'manualBreakCount' attribute. The default value is '0'.</param>
    public static void ReadColBreaksElement(XmlPartManagerBase partManager, out uint countValue, out uint manualBreakCountValue)
    {
        // colBreaks shares the general page-break reader. Both counts default to 0 when absent.
        ReadCT_PageBreakElement(partManager, colBreaks, out countValue, out manualBreakCountValue);
    }

    /// <summary>
    /// Writes the 'colBreaks' element's starting tag and attributes on the specified XML writer, if required.
    /// </summary>
    /// <param name="partManager">An instance of the SpreadsheetMLPartManager.</param>
    /// <param name="countValue">An unsigned integer indicating the value of the 'count' attribute. The default value is '0'.</param>
    /// <param name="manualBreakCountValue">An unsigned integer indicating the value of the 'manualBreakCount' attribute. The default value is '0'.</param>
    public static void WriteColBreaksElement(XmlPartManagerBase partManager, uint countValue, uint manualBreakCountValue)
    {
        // Both counts are passed through to the page-break writer, which decides which of them
        // appear.
        WriteCT_PageBreakElement(partManager, colBreaks, countValue, manualBreakCountValue);
    }

    /// <summary>
    /// Invokes event handlers specified by the owner of the specified content instance, if any, for each attribute read.
    /// </summary>
    /// <param name="partManager">An instance of the SpreadsheetMLPartManager.</param>
    /// <param name="minValue">Output. An unsigned integer indicating the value of the 'min' attribute. The default value (if any) is specified at a higher level and cannot be represented.</param>
    /// <param name="maxValue">Output. An unsigned integer indicating the value of the 'max' attribute. The default value (if any) is specified at a higher level and cannot be represented.</param>
    /// <param name="widthValue">Output. A floating-point number indicating the value of the 'width' attribute. The default value (if any) is specified at a higher level and cannot be represented.</param>
    /// <param name="styleValue">Output. An unsigned integer indicating the value of the 'style' attribute. The default value is '0'.</param>
    /// <param name="hiddenValue">Output. A Boolean indicating the value of the 'hidden' attribute. The default value is 'false'.</param>
    /// <param name="bestFitValue">Output. A Boolean indicating the value of the 'bestFit' attribute. The default value is 'false'.</param>
    /// <param name="customWidthValue">Output. A Boolean indicating the value of the 'customWidth' attribute. The default value is 'false'.</param>
    /// <param name="phoneticValue">Output. A Boolean indicating the value of the 'phonetic' attribute. The default value is 'false'.</param>
    /// <param name="outlineLevelValue">Output. An unsigned integer indicating the value of the 'outlineLevel' attribute. The default value is '0'.</param>
    /// <param name="collapsedValue">Output. A Boolean indicating the value of the 'collapsed' attribute. The default value is 'false'.</param>
    public static void ReadColElement(XmlPartManagerBase partManager, out uint minValue, out uint maxValue, out double? widthValue, out uint styleValue, out bool hiddenValue, out bool bestFitValue, out bool customWidthValue, out bool phoneticValue, out byte outlineLevelValue, out bool collapsedValue)
    {
        // min and max read as 0 when absent, although the writer always emits both.
        minValue = 0;
        maxValue = 0;
        widthValue = default(double?);
        styleValue = 0u;
        hiddenValue = false;
        bestFitValue = false;
        customWidthValue = false;
        phoneticValue = false;
        outlineLevelValue = 0;
        collapsedValue = false;

        foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes) {
            QualifiedNameInfo attValue = attribute.AttributeName;
            switch (attValue.GetStrictQualifiedName(partManager.DocumentManager))
            {
                case min_Attribute:
                    minValue = uint.Parse(attribute.Value, CultureInfo.InvariantCulture);
                    break;
                case max_Attribute:
                    maxValue = uint.Parse(attribute.Value, CultureInfo.InvariantCulture);
                    break;
                case width_Attribute:
                    widthValue = double.Parse(attribute.Value, CultureInfo.InvariantCulture);
                    break;
                case style_Attribute:
                    styleValue = uint.Parse(attribute.Value, CultureInfo.InvariantCulture);
                    break;
                case hidden_Attribute:
                    hiddenValue = (bool)ST_OnOff.ParseBool(attribute.Value);
                    break;
                case bestFit_Attribute:
                    bestFitValue = (bool)ST_OnOff.ParseBool(attribute.Value);
                    break;
                case customWidth_Attribute:
                    customWidthValue = (bool)ST_OnOff.ParseBool(attribute.Value);
                    break;
                case phonetic_Attribute:
                    phoneticValue = (bool)ST_OnOff.ParseBool(attribute.Value);
                    break;
                case outlineLevel_Attribute:
                    // outlineLevel is parsed as a byte, so a value above 255 throws
                    // OverflowException rather than being clipped.
                    outlineLevelValue = byte.Parse(attribute.Value, CultureInfo.InvariantCulture);
                    break;
                case collapsed_Attribute:
                    collapsedValue = (bool)ST_OnOff.ParseBool(attribute.Value);
                    break;
            }
        }
    }

    /// <summary>
    /// Writes the 'col' element's starting tag and attributes on the specified XML writer, if required.
    /// </summary>
    /// <param name="partManager">An instance of the SpreadsheetMLPartManager.</param>
    /// <param name="minValue">An unsigned integer indicating the value of the 'min' attribute. The default value (if any) is specified at a higher level and cannot be represented.</param>
    /// <param name="maxValue">An unsigned integer indicating the value of the 'max' attribute. The default value (if any) is specified at a higher level and cannot be represented.</param>
    /// <param name="widthValue">Optional. A floating-point number indicating the value of the 'width' attribute. The default value (if any) is specified at a higher level and cannot be represented.</param>
    /// <param name="styleValue">Optional. An unsigned integer indicating the value of the 'style' attribute. The default value is '0'.</param>
    /// <param name="hiddenValue">Optional. A Boolean indicating the value of the 'hidden' attribute. The default value is 'false'.</param>
    /// <param name="bestFitValue">Optional. A Boolean indicating the value of the 'bestFit' attribute. The default value is 'false'.</param>
    /// <param name="customWidthValue">Optional. A Boolean indicating the value of the 'customWidth' attribute. The default value is 'false'.</param>
    /// <param name="phoneticValue">Optional. A Boolean indicating the value of the 'phonetic' attribute. The default value is 'false'.</param>
    /// <param name="outlineLevelValue">Optional. An unsigned integer indicating the value of the 'outlineLevel' attribute. The default value is '0'.</param>
    /// <param name="collapsedValue">Optional. A Boolean indicating the value of the 'collapsed' attribute. The default value is 'false'.</param>
    public static void WriteColElement(XmlPartManagerBase partManager, uint minValue, uint maxValue, double? widthValue = default(double?), uint styleValue = 0u, bool hiddenValue = false, bool bestFitValue = false, bool customWidthValue = false, bool phoneticValue = false, byte outlineLevelValue = 0, bool collapsedValue = false)
    {
        partManager.XmlWriteManager.WriteStartElement(col);

        // min and max have no defaults and are always written, in the order min then max.
        string attString = ((uint)minValue).ToString(CultureInfo.InvariantCulture);
        partManager.XmlWriteManager.WriteAttribute(min_Attribute, attString);
        attString = ((uint)maxValue).ToString(CultureInfo.InvariantCulture);
        partManager.XmlWriteManager.WriteAttribute(max_Attribute, attString);
        if (widthValue.HasValue) {
            // The "R" round-trip format keeps every bit of the double. For example, 8.43 is
            // written as "8.43" and parses back to the identical value, so width is not changed by
            // a load-save cycle.
            attString = ((double)widthValue).ToString("R", CultureInfo.InvariantCulture);
            partManager.XmlWriteManager.WriteAttribute(width_Attribute, attString);
        }
        // style 0 and outlineLevel 0 are treated as absent and omitted. Every flag is written only
        // when true.
        if (styleValue != 0u) {
            attString = ((uint)styleValue).ToString(CultureInfo.InvariantCulture);
            partManager.XmlWriteManager.WriteAttribute(style_Attribute, attString);
        }
        if (hiddenValue != false) {
            attString = ST_OnOff.ToString((bool)hiddenValue);
            partManager.XmlWriteManager.WriteAttribute(hidden_Attribute, attString);
        }
        if (bestFitValue != false) {
            attString = ST_OnOff.ToString((bool)bestFitValue);
            partManager.XmlWriteManager.WriteAttribute(bestFit_Attribute, attString);
        }
        if (customWidthValue != false) {
            attString = ST_OnOff.ToString((bool)customWidthValue);
            partManager.XmlWriteManager.WriteAttribute(customWidth_Attribute, attString);
        }
        if (phoneticValue != false) {
            attString = ST_OnOff.ToString((bool)phoneticValue);
            partManager.XmlWriteManager.WriteAttribute(phonetic_Attribute, attString);
        }
        if (outlineLevelValue != 0) {
            attString = ((byte)outlineLevelValue).ToString(CultureInfo.InvariantCulture);
            partManager.XmlWriteManager.WriteAttribute(outlineLevel_Attribute, attString);
        }
        if (collapsedValue != false) {
            attString = ST_OnOff.ToString((bool)collapsedValue);
            partManager.XmlWriteManager.WriteAttribute(collapsed_Attribute, attString);
        }
    }

    /// <summary>
    /// Invokes event handlers specified by the owner of the specified content instance, if any, for each attribute read.
    /// </summary>
    /// <param name="partManager">An instance of the SpreadsheetMLPartManager.</param>
    /// <param name="autoValue">Output. A Boolean indicating the value of the 'auto' attribute. The default value (if any) is specified at a higher level and cannot be represented.</param>
    /// <param name="indexedValue">Output. An unsigned integer indicating the value of the 'indexed' attribute. The default value (if any) is specified at a higher level and cannot be represented.</param>
    /// <param name="rgbValue">Output. A hexbinary value indicating the value of the 'rgb' attribute. The default value (if any) is specified at a higher level and cannot be represented.</param>
    /// <param name="themeValue">Output. An unsigned integer indicating the value of the 'theme' attribute. The default value (if any) is specified at a higher level and cannot be represented.</param>
    /// <param name="tintValue">Output. A floating-point number indicating the value of the 'tint' attribute. The default value is 0.0.</param>
    public static void ReadColorElement(XmlPartManagerBase partManager, out bool? autoValue, out uint? indexedValue, out ST_UnsignedIntHex? rgbValue, out uint? themeValue, out double tintValue)
    {
        // color shares the general color reader. tint is the only output that is not nullable and
        // reads as 0.0 when absent.
        ReadCT_ColorElement(partManager, color, out autoValue, out indexedValue, out rgbValue, out themeValue, out tintValue);
    }

    /// <summary>
    /// Writes the 'color' element's starting tag and attributes on the specified XML writer, if required.
    /// </summary>
    /// <param name="partManager">An instance of the SpreadsheetMLPartManager.</param>
    /// <param name="autoValue">Optional. A Boolean indicating the value of the 'auto' attribute. The default value (if any) is specified at a higher level and cannot be represented.</param>
    /// <param name="indexedValue">Optional. An unsigned integer indicating the value of the 'indexed' attribute. The default value (if any) is specified at a higher level and cannot be represented.</param>
    /// <param name="rgbValue">Optional. A hexbinary value indicating the value of the 'rgb' attribute. The default value (if any) is specified at a higher level and cannot be represented.</param>
    /// <param name="themeValue">Optional. An unsigned integer indicating the value of the 'theme' attribute. The default value (if any) is specified at a higher level and cannot be represented.</param>
    /// <param name="tintValue">Optional. A floating-point number indicating the value of the 'tint' attribute. The default value is 0.0.</param>
    public static void WriteColorElement(XmlPartManagerBase partManager, bool? autoValue = default(bool?), uint? indexedValue = default(uint?), ST_UnsignedIntHex? rgbValue = default(ST_UnsignedIntHex?), uint? themeValue = default(uint?), double tintValue = 0.0)
    {
        // The writer receives all five values, with tint 0.0 as the default, and applies the same
        // omission rules as the shared color reader expects.
        WriteCT_ColorElement(partManager, color, autoValue, indexedValue, rgbValue, themeValue, tintValue);
    }
}
}
