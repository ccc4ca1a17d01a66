/*
 * Reads and writes WordprocessingML main-namespace elements such as sdtContent, settings, shd,
 * spacing, style, styles, suff and a set of on/off flags. Each read method walks the attributes of
 * the element the read manager is on (CurrentElementAttributes). It resolves each attribute name
 * to its strict qualified form through the document manager, switches on that name and fills out
 * parameters that start from fixed defaults. Each write method opens an element with the "w"
 * prefix and then writes attributes, skipping nullable ones that have no value. Many pairs only
 * pass an element-name constant to shared CT_ helpers that hold the parsing and writing logic. The
 * write methods that build elements here write no end element, so closing the element is left to
 * whoever called them.
 */
#region Using directives
using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using System.Diagnostics;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
#endregion

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Word.NamespaceDefinitions
{
    internal sealed partial class WordProcessingMLMain : XmlNamespaceDefinitionBase
    {
        /// <summary>
        /// Opens sdtContent with the "w" prefix and writes no attributes; any children and the end
        /// tag come from the caller.
        /// </summary>
        public static void WriteSdtContentElement(XmlPartManagerBase partManager) {
            partManager.XmlWriteManager.WriteStartElement(sdtContent, "w");
        }
        
        #region CT_OnOff Elements
        /// <summary>
        /// The semiHidden name constant is passed to the shared on/off helpers, which read and
        /// write the value.
        /// </summary>
        public static void ReadSemiHiddenElement(XmlPartManagerBase partManager, out bool valValue) { ReadCT_OnOffElement(partManager, semiHidden, out valValue); }
        public static void WriteSemiHiddenElement(XmlPartManagerBase partManager, bool valValue) { WriteCT_OnOffElement(partManager, semiHidden, valValue); }
        #endregion //CT_OnOff Elements
        
        #region CT_Settings Related
        
        /// <summary>
        /// Because of Conditional("DEBUG"), calls to this method are removed from non-debug builds.
        /// In debug builds it only resolves each attribute name and discards the result, so the
        /// caller gets no data from it.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadSettingsElement(XmlPartManagerBase partManager) {
            foreach(AttributeValue curAttribute in partManager.XmlReadManager.CurrentElementAttributes) 
            {
                QualifiedNameInfo attrName = curAttribute.AttributeName;
                // The return value is dropped; the only effect is whatever GetStrictQualifiedName
                // does itself.
                attrName.GetStrictQualifiedName(partManager.DocumentManager);
            }
        }
        /// <summary>
        /// Writes the settings start tag and then declares this namespace through the Instance
        /// singleton.
        /// </summary>
        public static void WriteSettingsElement(XmlPartManagerBase partManager) {
            partManager.XmlWriteManager.WriteStartElement(settings, "w");
            // The declaration has to follow WriteStartElement directly, before any attribute or
            // child, so that it lands on the settings element.
            partManager.XmlWriteManager.WriteNamespaceDeclaration(Instance, false);
        }
        #endregion //CT_Settings Related
        
        #region CT_OnOff Elements
        /// <summary>
        /// Shadow flag, handled by the shared on/off helpers with the shadow name constant.
        /// </summary>
        public static void ReadShadowElement(XmlPartManagerBase partManager, out bool valValue) { ReadCT_OnOffElement(partManager, shadow, out valValue); }
        public static void WriteShadowElement(XmlPartManagerBase partManager, bool valValue) { WriteCT_OnOffElement(partManager, shadow, valValue); }
        #endregion //CT_OnOff Elements
        
        #region CT_Shd Related
        
        /// <summary>
        /// The out values start at val = ST_Shd.nil and null for every optional attribute, so an
        /// attribute that is absent stays null and the matching write can skip it. Attribute names
        /// that match no case are ignored. If an attribute appears twice, the later occurrence
        /// overwrites the earlier one.
        /// </summary>
        public static void ReadShdElement(XmlPartManagerBase partManager, out ST_Shd valValue, out ST_HexColor? colorValue, out ST_ThemeColor? themeColorValue, out ST_UcharHexNumber? themeTintValue, out ST_UcharHexNumber? themeShadeValue, out ST_HexColor? fillValue, out ST_ThemeColor? themeFillValue, out ST_UcharHexNumber? themeFillTintValue, out ST_UcharHexNumber? themeFillShadeValue) {
            valValue = ST_Shd.nil;
            colorValue = default(Nullable<ST_HexColor>);
            themeColorValue = default(Nullable<ST_ThemeColor>);
            themeTintValue = default(Nullable<ST_UcharHexNumber>);
            themeShadeValue = default(Nullable<ST_UcharHexNumber>);
            fillValue = default(Nullable<ST_HexColor>);
            themeFillValue = default(Nullable<ST_ThemeColor>);
            themeFillTintValue = default(Nullable<ST_UcharHexNumber>);
            themeFillShadeValue = default(Nullable<ST_UcharHexNumber>);
            foreach(AttributeValue curAttribute in partManager.XmlReadManager.CurrentElementAttributes) 
            {
                QualifiedNameInfo attrName = curAttribute.AttributeName;
                // Each attribute name is compared in its strict qualified form, resolved through
                // the document manager, against the name constants in the case labels.
                switch (attrName.GetStrictQualifiedName(partManager.DocumentManager)) 
                {
                    case val:
                        // The current valValue is passed as the fallback, so a val that cannot be
                        // parsed leaves nil (or an earlier parsed value) in place.
                        valValue = ParseAttributeEnumValue<ST_Shd>(curAttribute.Value, valValue);
                        break;
                    case WordProcessingMLMain.color:
                        colorValue = ST_HexColor.Parse(curAttribute.Value);
                        break;
                    case themeColor:
                        // The fallback here is ST_ThemeColor.none, not null. A themeColor
                        // attribute that is present therefore always gives a non-null result, even
                        // if its text does not parse.
                        themeColorValue = ParseAttributeEnumValue<ST_ThemeColor>(curAttribute.Value, ST_ThemeColor.none);
                        break;
                    case themeTint:
                        themeTintValue = ST_UcharHexNumber.Parse(curAttribute.Value);
                        break;
                    case themeShade:
                        themeShadeValue = ST_UcharHexNumber.Parse(curAttribute.Value);
                        break;
                    case WordProcessingMLMain.fill:
                        fillValue = ST_HexColor.Parse(curAttribute.Value);
                        break;
                    case themeFill:
                        themeFillValue = ParseAttributeEnumValue<ST_ThemeColor>(curAttribute.Value, ST_ThemeColor.none);
                        break;
                    case themeFillTint:
                        themeFillTintValue = ST_UcharHexNumber.Parse(curAttribute.Value);
                        break;
                    case themeFillShade:
                        themeFillShadeValue = ST_UcharHexNumber.Parse(curAttribute.Value);
                        break;
                }
            }
        }
        /// <summary>
        /// val is always written. The eight optional attributes are written only when non-null, and
        /// always in this fixed order. For example, val = clear with only fillValue set gives a shd
        /// element that has just the val and fill attributes.
        /// </summary>
        public static void WriteShdElement(XmlPartManagerBase partManager, ST_Shd valValue, ST_HexColor? colorValue, ST_ThemeColor? themeColorValue, ST_UcharHexNumber? themeTintValue, ST_UcharHexNumber? themeShadeValue, ST_HexColor? fillValue, ST_ThemeColor? themeFillValue, ST_UcharHexNumber? themeFillTintValue, ST_UcharHexNumber? themeFillShadeValue) {
            partManager.XmlWriteManager.WriteStartElement(WordProcessingMLMain.shd, "w");
            string attrValue = GetEnumAttributeString(valValue);
            partManager.XmlWriteManager.WriteAttribute(val, attrValue);
            if (colorValue != null)
            {
                // The null check has already run, so Nullable<T>.ToString returns the underlying
                // value's text and not an empty string.
                attrValue = colorValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(WordProcessingMLMain.color, attrValue);
            }
            if (themeColorValue != null)
            {
                // The cast unwraps the nullable so that GetEnumAttributeString gets a plain enum
                // value; it is reached only when the value is non-null.
                attrValue = GetEnumAttributeString((ST_ThemeColor)themeColorValue);
                partManager.XmlWriteManager.WriteAttribute(themeColor, attrValue);
            }
            if (themeTintValue != null)
            {
                attrValue = themeTintValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(themeTint, attrValue);
            }
            if (themeShadeValue != null)
            {
                attrValue = themeShadeValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(themeShade, attrValue);
            }
            if (fillValue != null)
            {
                attrValue = fillValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(WordProcessingMLMain.fill, attrValue);
            }
            if (themeFillValue != null)
            {
                attrValue = GetEnumAttributeString((ST_ThemeColor)themeFillValue);
                partManager.XmlWriteManager.WriteAttribute(themeFill, attrValue);
            }
            if (themeFillTintValue != null)
            {
                attrValue = themeFillTintValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(themeFillTint, attrValue);
            }
            if (themeFillShadeValue != null)
            {
                attrValue = themeFillShadeValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(themeFillShade, attrValue);
            }
        }
        #endregion //CT_Shd Related
        
        #region CT_OnOff Elements
        /// <summary>
        /// Small-caps flag, handled by the shared on/off helpers with the smallCaps name constant.
        /// </summary>
        public static void ReadSmallCapsElement(XmlPartManagerBase partManager, out bool valValue) { ReadCT_OnOffElement(partManager, smallCaps, out valValue); }
        public static void WriteSmallCapsElement(XmlPartManagerBase partManager, bool valValue) { WriteCT_OnOffElement(partManager, smallCaps, valValue); }
        #endregion //CT_OnOff Elements
        
        #region CT_OnOff Elements
        /// <summary>
        /// Snap-to-grid flag, handled by the shared on/off helpers with the snapToGrid name
        /// constant.
        /// </summary>
        public static void ReadSnapToGridElement(XmlPartManagerBase partManager, out bool valValue) { ReadCT_OnOffElement(partManager, snapToGrid, out valValue); }
        public static void WriteSnapToGridElement(XmlPartManagerBase partManager, bool valValue) { WriteCT_OnOffElement(partManager, snapToGrid, valValue); }
        #endregion //CT_OnOff Elements
        
        #region CT_SignedTwipsMeasure Elements
        /// <summary>
        /// One of two overloads for the spacing element name. This one treats it as a single signed
        /// twips val. The overload below reads the before/after/line attribute set, and the caller
        /// picks between them through the out parameter types.
        /// </summary>
        public static void ReadSpacingElement(XmlPartManagerBase partManager, out ST_SignedTwipsMeasure valValue) { ReadCT_SignedTwipsMeasureElement(partManager, spacing, out valValue); }
        public static void WriteSpacingElement(XmlPartManagerBase partManager, ST_SignedTwipsMeasure valValue) { WriteCT_SignedTwipsMeasureElement(partManager, spacing, valValue); }
        #endregion //CT_SignedTwipsMeasure Elements
        
        #region CT_Spacing Related
        
        /// <summary>
        /// All eight out values start as null, and only attributes that are present are filled in.
        /// This keeps an absent attribute distinct from any parsed value, so WriteSpacingElement
        /// can emit exactly the attributes that were read. lineRule falls back to
        /// ST_LineSpacingRule.auto when its text does not parse. Duplicate attributes resolve to
        /// the last one.
        /// </summary>
        public static void ReadSpacingElement(XmlPartManagerBase partManager, out ST_TwipsMeasure? beforeValue, out ST_DecimalNumber? beforeLinesValue, out bool? beforeAutospacingValue, out ST_TwipsMeasure? afterValue, out ST_DecimalNumber? afterLinesValue, out bool? afterAutospacingValue, out ST_SignedTwipsMeasure? lineValue, out ST_LineSpacingRule? lineRuleValue) {
            beforeValue = default(Nullable<ST_TwipsMeasure>);
            beforeLinesValue = default(Nullable<ST_DecimalNumber>);
            beforeAutospacingValue = default(Nullable<bool>);
            afterValue = default(Nullable<ST_TwipsMeasure>);
            afterLinesValue = default(Nullable<ST_DecimalNumber>);
            afterAutospacingValue = default(Nullable<bool>);
            lineValue = default(Nullable<ST_SignedTwipsMeasure>);
            lineRuleValue = default(Nullable<ST_LineSpacingRule>);
            foreach(AttributeValue curAttribute in partManager.XmlReadManager.CurrentElementAttributes) 
            {
                QualifiedNameInfo attrName = curAttribute.AttributeName;
                switch (attrName.GetStrictQualifiedName(partManager.DocumentManager)) 
                {
                    case before:
                        beforeValue = ST_TwipsMeasure.Parse(curAttribute.Value);
                        break;
                    case beforeLines:
                        beforeLinesValue = ST_DecimalNumber.Parse(curAttribute.Value);
                        break;
                    case beforeAutospacing:
                        // Autospacing flags go through ST_OnOff.ParseBool, the same on/off parsing
                        // that the style flags use.
                        beforeAutospacingValue = ST_OnOff.ParseBool(curAttribute.Value);
                        break;
                    case after:
                        afterValue = ST_TwipsMeasure.Parse(curAttribute.Value);
                        break;
                    case afterLines:
                        afterLinesValue = ST_DecimalNumber.Parse(curAttribute.Value);
                        break;
                    case afterAutospacing:
                        afterAutospacingValue = ST_OnOff.ParseBool(curAttribute.Value);
                        break;
                    case line:
                        lineValue = ST_SignedTwipsMeasure.Parse(curAttribute.Value);
                        break;
                    case lineRule:
                        lineRuleValue = ParseAttributeEnumValue<ST_LineSpacingRule>(curAttribute.Value, ST_LineSpacingRule.auto);
                        break;
                }
            }
        }
        /// <summary>
        /// None of the attributes is required. If every argument is null, only the bare spacing
        /// start tag is written, and the order of attributes is fixed by the order of the checks
        /// below.
        /// </summary>
        public static void WriteSpacingElement(XmlPartManagerBase partManager, ST_TwipsMeasure? beforeValue, ST_DecimalNumber? beforeLinesValue, bool? beforeAutospacingValue, ST_TwipsMeasure? afterValue, ST_DecimalNumber? afterLinesValue, bool? afterAutospacingValue, ST_SignedTwipsMeasure? lineValue, ST_LineSpacingRule? lineRuleValue) {
            partManager.XmlWriteManager.WriteStartElement(spacing, "w");
            string attrValue;
            if (beforeValue != null)
            {
                attrValue = beforeValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(before, attrValue);
            }
            if (beforeLinesValue != null)
            {
                attrValue = beforeLinesValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(beforeLines, attrValue);
            }
            if (beforeAutospacingValue != null)
            {
                // The bool is turned back into on/off attribute text through ST_OnOff.ToString,
                // the counterpart of ParseBool used on read.
                attrValue = ST_OnOff.ToString(((bool)beforeAutospacingValue));
                partManager.XmlWriteManager.WriteAttribute(beforeAutospacing, attrValue);
            }
            if (afterValue != null)
            {
                attrValue = afterValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(after, attrValue);
            }
            if (afterLinesValue != null)
            {
                attrValue = afterLinesValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(afterLines, attrValue);
            }
            if (afterAutospacingValue != null)
            {
                attrValue = ST_OnOff.ToString(((bool)afterAutospacingValue));
                partManager.XmlWriteManager.WriteAttribute(afterAutospacing, attrValue);
            }
            if (lineValue != null)
            {
                attrValue = lineValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(line, attrValue);
            }
            if (lineRuleValue != null)
            {
                attrValue = GetEnumAttributeString((ST_LineSpacingRule)lineRuleValue);
                partManager.XmlWriteManager.WriteAttribute(lineRule, attrValue);
            }
        }
        #endregion //CT_Spacing Related
        
        #region CT_OnOff Elements
        /// <summary>
        /// Special-vanish flag, handled by the shared on/off helpers with the specVanish name
        /// constant.
        /// </summary>
        public static void ReadSpecVanishElement(XmlPartManagerBase partManager, out bool valValue) { ReadCT_OnOffElement(partManager, specVanish, out valValue); }
        public static void WriteSpecVanishElement(XmlPartManagerBase partManager, bool valValue) { WriteCT_OnOffElement(partManager, specVanish, valValue); }
        #endregion //CT_OnOff Elements
        
        #region CT_DecimalNumber Elements
        /// <summary>
        /// Three ReadStartElement/WriteStartElement overloads share the start name constant with
        /// different content: a decimal number here, a table width next, then a border. They differ
        /// only in the helper they call and their parameter types.
        /// </summary>
        public static void ReadStartElement(XmlPartManagerBase partManager, out ST_DecimalNumber valValue) { ReadCT_DecimalNumberElement(partManager, start, out valValue); }
        public static void WriteStartElement(XmlPartManagerBase partManager, ST_DecimalNumber valValue) { WriteCT_DecimalNumberElement(partManager, start, valValue); }
        #endregion //CT_DecimalNumber Elements
        
        #region CT_TblWidth Elements
        /// <summary>
        /// verifyElementName defaults to true and is passed unchanged to the table-width helper, so
        /// a caller can turn off that helper's name check.
        /// </summary>
        public static void ReadStartElement(XmlPartManagerBase partManager, out ST_MeasurementOrPercent wValue, out ST_TblWidth typeValue, bool verifyElementName = true) { ReadCT_TblWidthElement(partManager, start, out wValue, out typeValue, verifyElementName); }
        public static void WriteStartElement(XmlPartManagerBase partManager, ST_MeasurementOrPercent wValue, ST_TblWidth typeValue) { WriteCT_TblWidthElement(partManager, start, wValue, typeValue); }
        #endregion //CT_TblWidth Elements
        
        #region CT_Border Elements
        /// <summary>
        /// Reading always passes the start name constant. The verifyElementName flag passed to the
        /// border helper decides whether the element's own name is checked against it.
        /// </summary>
        public static void ReadStartElement(XmlPartManagerBase partManager, out ST_Border valValue, out ST_HexColor? colorValue, out ST_ThemeColor? themeColorValue, out ST_UcharHexNumber? themeTintValue, out ST_UcharHexNumber? themeShadeValue, out ST_EighthPointMeasure? szValue, out ST_PointMeasure? spaceValue, out bool? shadowValue, out bool? frameValue, bool verifyElementName = true) { ReadCT_BorderElement(partManager, start, out valValue, out colorValue, out themeColorValue, out themeTintValue, out themeShadeValue, out szValue, out spaceValue, out shadowValue, out frameValue, verifyElementName); }
        /// <summary>
        /// Unlike the other writers, this one picks the element name from the document's
        /// conformance before passing it to the shared border writer.
        /// </summary>
        public static void WriteStartElement(XmlPartManagerBase partManager, ST_Border valValue, ST_HexColor? colorValue, ST_ThemeColor? themeColorValue, ST_UcharHexNumber? themeTintValue, ST_UcharHexNumber? themeShadeValue, ST_EighthPointMeasure? szValue, ST_PointMeasure? spaceValue, bool? shadowValue, bool? frameValue) {
			string elementName = start;
			// For example, a Transitional document gets the border written under the left name
			// constant, and every other conformance keeps start.
			if (partManager.DocumentManager.Conformance == FileFormatConformance.Transitional) {
				elementName = left;
			}
            WriteCT_BorderElement(partManager, elementName, valValue, colorValue, themeColorValue, themeTintValue, themeShadeValue, szValue, spaceValue, shadowValue, frameValue); 
		}
        #endregion //CT_Border Elements
        
        #region CT_DecimalNumber Elements
        /// <summary>
        /// Starting-number override, read and written as a decimal value under the startOverride
        /// name.
        /// </summary>
        public static void ReadStartOverrideElement(XmlPartManagerBase partManager, out ST_DecimalNumber valValue) { ReadCT_DecimalNumberElement(partManager, startOverride, out valValue); }
        public static void WriteStartOverrideElement(XmlPartManagerBase partManager, ST_DecimalNumber valValue) { WriteCT_DecimalNumberElement(partManager, startOverride, valValue); }
        #endregion //CT_DecimalNumber Elements
        
        #region CT_OnOff Elements
        /// <summary>
        /// Strike flag, handled by the shared on/off helpers with the strike name constant.
        /// </summary>
        public static void ReadStrikeElement(XmlPartManagerBase partManager, out bool valValue) { ReadCT_OnOffElement(partManager, strike, out valValue); }
        public static void WriteStrikeElement(XmlPartManagerBase partManager, bool valValue) { WriteCT_OnOffElement(partManager, strike, valValue); }
        #endregion //CT_OnOff Elements
        
        #region CT_Style Related
        
        /// <summary>
        /// Defaults are type = paragraph, styleId = null and both flags false. The flags are
        /// non-nullable here, so an absent attribute and an explicit false give the same result. An
        /// unparseable type keeps paragraph, or any earlier value, because typeValue is passed as
        /// the fallback.
        /// </summary>
        public static void ReadStyleElement(XmlPartManagerBase partManager, out ST_StyleType typeValue, out string styleIdValue, out bool defaultValue, out bool customStyleValue) {
            typeValue = ST_StyleType.paragraph;
            styleIdValue = null;
            defaultValue = false;
            customStyleValue = false;
            foreach(AttributeValue curAttribute in partManager.XmlReadManager.CurrentElementAttributes) 
            {
                QualifiedNameInfo attrName = curAttribute.AttributeName;
                switch (attrName.GetStrictQualifiedName(partManager.DocumentManager)) 
                {
                    case type:
                        typeValue = ParseAttributeEnumValue<ST_StyleType>(curAttribute.Value, typeValue);
                        break;
                    case styleId:
                        styleIdValue = curAttribute.Value;
                        break;
                    // The constant is qualified with the class name and prefixed with an
                    // underscore, because default is a C# keyword.
                    case WordProcessingMLMain._default:
                        defaultValue = ST_OnOff.ParseBool(curAttribute.Value);
                        break;
                    case customStyle:
                        customStyleValue = ST_OnOff.ParseBool(curAttribute.Value);
                        break;
                }
            }
        }
        /// <summary>
        /// type and styleId are written on every call. The default and customStyle attributes are
        /// written only when their argument is true, so both false and null leave them out. That
        /// matches the read side, where an absent flag becomes false; for example, writing
        /// defaultValue = false and reading it back gives false.
        /// </summary>
        public static void WriteStyleElement(XmlPartManagerBase partManager, ST_StyleType typeValue = ST_StyleType.paragraph, string styleIdValue = null, bool? defaultValue = default(Nullable<bool>), bool? customStyleValue = default(Nullable<bool>)) {
            partManager.XmlWriteManager.WriteStartElement(style, "w");
            // GetEnumAttributeString gets the same paragraph value that the read side uses as its
            // default, along with a false flag.
            string attrValue = GetEnumAttributeString(typeValue, ST_StyleType.paragraph, false);
            partManager.XmlWriteManager.WriteAttribute(type, attrValue);
            attrValue = styleIdValue;
            partManager.XmlWriteManager.WriteAttribute(styleId, attrValue);
            // Comparing a bool? with true is false for both null and false, so only an explicit
            // true gets past this check.
            if (defaultValue == true)
            {
                attrValue = ST_OnOff.ToString(((bool)defaultValue));
                partManager.XmlWriteManager.WriteAttribute(WordProcessingMLMain._default, attrValue);
            }
            if (customStyleValue == true)
            {
                attrValue = ST_OnOff.ToString(((bool)customStyleValue));
                partManager.XmlWriteManager.WriteAttribute(customStyle, attrValue);
            }
        }
        #endregion //CT_Style Related
        
        #region CT_String Elements
        /// <summary>
        /// Style link, read and written as a string val through the shared CT_String helpers.
        /// </summary>
        public static void ReadStyleLinkElement(XmlPartManagerBase partManager, out string valValue) { ReadCT_StringElement(partManager, styleLink, out valValue); }
        public static void WriteStyleLinkElement(XmlPartManagerBase partManager, string valValue) { WriteCT_StringElement(partManager, styleLink, valValue); }
        #endregion //CT_String Elements
        
        #region CT_Styles Related
        
        /// <summary>
        /// Works like the settings reader: compiled in only for DEBUG, and it resolves attribute
        /// names without keeping any value.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadStylesElement(XmlPartManagerBase partManager) {
            foreach(AttributeValue curAttribute in partManager.XmlReadManager.CurrentElementAttributes) 
            {
                QualifiedNameInfo attrName = curAttribute.AttributeName;
                attrName.GetStrictQualifiedName(partManager.DocumentManager);
            }
        }
        /// <summary>
        /// Writes the styles start tag and then at once declares this namespace through Instance,
        /// before any child style elements are added.
        /// </summary>
        public static void WriteStylesElement(XmlPartManagerBase partManager) {
            partManager.XmlWriteManager.WriteStartElement(styles, "w");
            partManager.XmlWriteManager.WriteNamespaceDeclaration(Instance, false);
        }
        #endregion //CT_Styles Related
        
        #region ST_LevelSuffix Attributes
        
        /// <summary>
        /// valValue starts at ST_LevelSuffix.tab. Only an attribute whose strict name equals val is
        /// considered, and all others are skipped. A val that cannot be parsed keeps the current
        /// value, so the result is tab unless a parsable val is present; with several val
        /// attributes, the last parsable one wins.
        /// </summary>
        public static void ReadSuffElement(XmlPartManagerBase partManager, out ST_LevelSuffix valValue) {
            valValue = ST_LevelSuffix.tab;
            foreach(AttributeValue curAttribute in partManager.XmlReadManager.CurrentElementAttributes) 
            {
                QualifiedNameInfo attrName = curAttribute.AttributeName;
                string strictAttrName = attrName.GetStrictQualifiedName(partManager.DocumentManager);
                if (strictAttrName == val)
                {
                    valValue = ParseAttributeEnumValue<ST_LevelSuffix>(curAttribute.Value, valValue);
                }
            }
        }
        /// <summary>
        /// val is always written. GetEnumAttributeString is given tab, the same default the reader
        /// starts from, together with a false flag.
        /// </summary>
        public static void WriteSuffElement(XmlPartManagerBase partManager, ST_LevelSuffix valValue) {
            partManager.XmlWriteManager.WriteStartElement(suff, "w");
            string attrValue = GetEnumAttributeString(valValue, ST_LevelSuffix.tab, false);
            partManager.XmlWriteManager.WriteAttribute(val, attrValue);
        }
        #endregion //ST_LevelSuffix Attributes
        
        #region CT_OnOff Elements
        /// <summary>
        /// Suppress-auto-hyphens flag, handled by the shared on/off helpers with the
        /// suppressAutoHyphens name constant.
        /// </summary>
        public static void ReadSuppressAutoHyphensElement(XmlPartManagerBase partManager, out bool valValue) { ReadCT_OnOffElement(partManager, suppressAutoHyphens, out valValue); }
        public static void WriteSuppressAutoHyphensElement(XmlPartManagerBase partManager, bool valValue) { WriteCT_OnOffElement(partManager, suppressAutoHyphens, valValue); }
        #endregion //CT_OnOff Elements
        
        #region CT_OnOff Elements
        /// <summary>
        /// Suppress-line-numbers flag, handled by the shared on/off helpers with the
        /// suppressLineNumbers name constant.
        /// </summary>
        public static void ReadSuppressLineNumbersElement(XmlPartManagerBase partManager, out bool valValue) { ReadCT_OnOffElement(partManager, suppressLineNumbers, out valValue); }
        public static void WriteSuppressLineNumbersElement(XmlPartManagerBase partManager, bool valValue) { WriteCT_OnOffElement(partManager, suppressLineNumbers, valValue); }
        #endregion //CT_OnOff Elements
    }
}
