/*
 * Static reader and writer pairs for a run of WordprocessingML elements, from table width through
 * unhide-when-used, each translating between one element's attributes and typed values. Readers
 * work on the element the part manager's XmlReadManager is positioned on: they walk
 * CurrentElementAttributes, resolve each name to its strict qualified form through the
 * DocumentManager, match it against this class's name constants and parse the text into out
 * parameters that were first set to defaults. Writers call WriteStartElement with the "w" prefix
 * and then add attributes; none of them writes the element's content or end tag. Many pairs only
 * forward an element name constant to shared CT_ helpers, so one helper serves every element that
 * has the same attribute shape.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.SchemaInfo;
using Infragistics.Reveal.Documents.OfficeOpenXml.Word.PartManagers;
using System;
using System.Collections.Generic;
using System.Diagnostics;


namespace Infragistics.Reveal.Documents.OfficeOpenXml.Word.NamespaceDefinitions
{
    /// <summary>
    /// Represents an XML namespace for Microsoft Office WordProcessingML.
    /// </summary>
    internal sealed partial class WordProcessingMLMain : XmlNamespaceDefinitionBase
    {
        #region ReadTblWElement

        /// <summary>
        /// Reads a table width; the measurement and its unit type both come from
        /// ReadCT_TblWidthElement, which tcW, top, left and right also use, and only the element
        /// name constant differs.
        /// </summary>
        public static void ReadTblWElement(
            XmlPartManagerBase partManager,
            out ST_MeasurementOrPercent wValue,
            out ST_TblWidth typeValue)
        {
            // The trailing true is passed the same way by every width and border reader in this
            // file.
            ReadCT_TblWidthElement(partManager, WordProcessingMLMain.tblW, out wValue, out typeValue, true);
        }

        #endregion

        #region WriteTblWElement

        /// <summary>
        /// Writes tblW by handing its name constant to WriteCT_TblWidthElement; both the
        /// measurement and the type are required, since neither parameter is nullable.
        /// </summary>
        public static void WriteTblWElement(
            XmlPartManagerBase partManager,
            ST_MeasurementOrPercent wValue,
            ST_TblWidth typeValue)
        {
            WriteCT_TblWidthElement(partManager, WordProcessingMLMain.tblW, wValue, typeValue);
        }

        #endregion

        #region ReadTcBordersElement

        /// <summary>
        /// Because of Conditional("DEBUG"), calls to this method are compiled only in builds that
        /// define DEBUG. It has no outputs, and its loop only resolves each attribute's strict
        /// qualified name.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadTcBordersElement(
            XmlPartManagerBase partManager)
        {
            foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
                string attrName = attr.AttributeName.GetStrictQualifiedName(partManager.DocumentManager);
            }
        }

        #endregion

        #region WriteTcBordersElement

        /// <summary>
        /// Opens tcBorders with no attributes; the caller writes whatever goes inside and closes
        /// the element after this returns.
        /// </summary>
        public static void WriteTcBordersElement(
            XmlPartManagerBase partManager)
        {
            partManager.XmlWriteManager.WriteStartElement(WordProcessingMLMain.tcBorders, "w");
        }

        #endregion

        #region ReadTcElement

        /// <summary>
        /// Reads the optional id of a table cell. idValue stays null when the attribute is absent,
        /// and if id appeared more than once the last occurrence would win, because each match
        /// overwrites the previous one.
        /// </summary>
        public static void ReadTcElement(
            XmlPartManagerBase partManager,
            out string idValue)
        {
            idValue = null;
            foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attrName = attr.AttributeName;
                string attrSName = attrName.GetStrictQualifiedName(partManager.DocumentManager);
                // Attributes other than id are passed over without error.
                if (attrSName == WordProcessingMLMain.id)
                    idValue = attr.Value;
            }
        }

        #endregion

        #region WriteTcElement

        /// <summary>
        /// Opens a table cell and adds id only when idValue is not null; an empty string is not
        /// null, so it is written as an empty attribute.
        /// </summary>
        public static void WriteTcElement(
            XmlPartManagerBase partManager,
            string idValue = null)
        {
            partManager.XmlWriteManager.WriteStartElement(WordProcessingMLMain.tc, "w");
            if (idValue != null)
            {
                string value = idValue;
                partManager.XmlWriteManager.WriteAttribute(WordProcessingMLMain.id, value);
            }
        }

        #endregion

        #region ReadTcFitTextElement

        /// <summary>
        /// Reads tcFitText through the shared on/off helper, so its value handling matches
        /// topLinePunct and unhideWhenUsed in this file.
        /// </summary>
        public static void ReadTcFitTextElement(
            XmlPartManagerBase partManager,
            out bool valValue)
        {
            ReadCT_OnOffElement(partManager, WordProcessingMLMain.tcFitText, out valValue);
        }

        #endregion

        #region WriteTcFitTextElement

        /// <summary>
        /// Writer counterpart of ReadTcFitTextElement, using the same on/off helper and name
        /// constant.
        /// </summary>
        public static void WriteTcFitTextElement(
            XmlPartManagerBase partManager,
            bool valValue)
        {
            WriteCT_OnOffElement(partManager, WordProcessingMLMain.tcFitText, valValue);
        }

        #endregion

        #region ReadTcMarElement

        /// <summary>
        /// Conditional("DEBUG") applies here too: release builds drop the calls, and nothing is
        /// read into a result.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadTcMarElement(
            XmlPartManagerBase partManager)
        {
            foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
                string attrName = attr.AttributeName.GetStrictQualifiedName(partManager.DocumentManager);
            }
        }

        #endregion

        #region WriteTcMarElement

        /// <summary>
        /// Opens tcMar with no attributes; its content and end tag are the caller's job after this
        /// returns.
        /// </summary>
        public static void WriteTcMarElement(
            XmlPartManagerBase partManager)
        {
            partManager.XmlWriteManager.WriteStartElement(WordProcessingMLMain.tcMar, "w");
        }

        #endregion

        #region ReadTcPrElement

        /// <summary>
        /// Compiled into callers only when DEBUG is defined; only the attribute names are resolved.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadTcPrElement(
            XmlPartManagerBase partManager)
        {
            foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
                string attrName = attr.AttributeName.GetStrictQualifiedName(partManager.DocumentManager);
            }
        }

        #endregion

        #region WriteTcPrElement

        /// <summary>
        /// Opens tcPr with no attributes; the cell property children and the end tag are written by
        /// the caller.
        /// </summary>
        public static void WriteTcPrElement(
            XmlPartManagerBase partManager)
        {
            partManager.XmlWriteManager.WriteStartElement(WordProcessingMLMain.tcPr, "w");
        }

        #endregion

        #region ReadTcWElement

        /// <summary>
        /// tcW shares the width helpers with tblW and top; only the name constant differs.
        /// </summary>
        public static void ReadTcWElement(
            XmlPartManagerBase partManager,
            out ST_MeasurementOrPercent wValue,
            out ST_TblWidth typeValue)
        {
            ReadCT_TblWidthElement(partManager, WordProcessingMLMain.tcW, out wValue, out typeValue, true);
        }

        #endregion

        #region WriteTcWElement

        public static void WriteTcWElement(
            XmlPartManagerBase partManager,
            ST_MeasurementOrPercent wValue,
            ST_TblWidth typeValue)
        {
            WriteCT_TblWidthElement(partManager, WordProcessingMLMain.tcW, wValue, typeValue);
        }

        #endregion

        #region ReadTElement

        /// <summary>
        /// Reads the text of a t element through ReadCT_TextElement and returns it as a string.
        /// </summary>
        public static void ReadTElement(
            XmlPartManagerBase partManager,
            out string value)
        {
            ReadCT_TextElement(partManager, WordProcessingMLMain.t, out value);
        }

        #endregion

        #region WriteTElement

        /// <summary>
        /// beforeWriteValueCallback is optional and is forwarded untouched to WriteCT_TextElement
        /// along with the text.
        /// </summary>
        public static void WriteTElement(
            XmlPartManagerBase partManager,
            string value,
            Action beforeWriteValueCallback = null)
        {
            WriteCT_TextElement(partManager, WordProcessingMLMain.t, value, beforeWriteValueCallback);
        }

        #endregion

        #region ReadTextAlignmentElement

        /// <summary>
        /// Reads val of textAlignment. valValue starts at ST_TextAlignment.auto, so an element
        /// without val yields auto.
        /// </summary>
        public static void ReadTextAlignmentElement(
            XmlPartManagerBase partManager,
            out ST_TextAlignment valValue)
        {
            valValue = ST_TextAlignment.auto;
            foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attrName = attr.AttributeName;
                string attrSName = attrName.GetStrictQualifiedName(partManager.DocumentManager);
                // The current valValue is given to ParseAttributeEnumValue as its second argument
                // together with the attribute text.
                if (attrSName == WordProcessingMLMain.val)
                    valValue = ParseAttributeEnumValue(attr.Value, valValue);
            }
        }

        #endregion

        #region WriteTextAlignmentElement

        /// <summary>
        /// Always writes val, because the enum parameter is not nullable; its text comes from
        /// GetEnumAttributeString.
        /// </summary>
        public static void WriteTextAlignmentElement(
            XmlPartManagerBase partManager,
            ST_TextAlignment valValue)
        {
            partManager.XmlWriteManager.WriteStartElement(WordProcessingMLMain.textAlignment, "w");
            string value = GetEnumAttributeString(valValue);
            partManager.XmlWriteManager.WriteAttribute(WordProcessingMLMain.val, value);
        }

        #endregion

        #region ReadTextDirectionElement

        /// <summary>
        /// Same shape as ReadTextAlignmentElement, but the start value is ST_TextDirection.tb and
        /// parsing goes through ParseST_TextDirectionText, which also receives the part manager.
        /// </summary>
        public static void ReadTextDirectionElement(
            XmlPartManagerBase partManager,
            out ST_TextDirection valValue)
        {
            valValue = ST_TextDirection.tb;
            foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attrName = attr.AttributeName;
                string attrSName = attrName.GetStrictQualifiedName(partManager.DocumentManager);
                if (attrSName == WordProcessingMLMain.val)
                    valValue = ParseST_TextDirectionText(attr.Value, valValue, partManager);
            }
        }

        #endregion

        #region WriteTextDirectionElement

        /// <summary>
        /// The attribute text comes from GetST_TextDirectionText with the part manager, the
        /// counterpart of the part-aware parser the reader uses; a change to one conversion needs a
        /// matching change to the other.
        /// </summary>
        public static void WriteTextDirectionElement(
            XmlPartManagerBase partManager,
            ST_TextDirection valValue)
        {
            partManager.XmlWriteManager.WriteStartElement(WordProcessingMLMain.textDirection, "w");
            string value = GetST_TextDirectionText(partManager, valValue);
            partManager.XmlWriteManager.WriteAttribute(WordProcessingMLMain.val, value);
        }

        #endregion

        #region ReadThemeFontLangElement

        /// <summary>
        /// Reads themeFontLang through ReadCT_LanguageElement, which returns the val, eastAsia and
        /// bidi language strings as three separate outputs.
        /// </summary>
        public static void ReadThemeFontLangElement(
            XmlPartManagerBase partManager,
            out string valValue,
            out string eastAsiaValue,
            out string bidiValue)
        {
            ReadCT_LanguageElement(partManager, WordProcessingMLMain.themeFontLang, out valValue, out eastAsiaValue, out bidiValue);
        }

        #endregion

        #region WriteThemeFontLangElement

        /// <summary>
        /// Writes themeFontLang with the three language strings in the same order the reader
        /// returns them.
        /// </summary>
        public static void WriteThemeFontLangElement(
            XmlPartManagerBase partManager,
            string valValue,
            string eastAsiaValue,
            string bidiValue)
        {
            WriteCT_LanguageElement(partManager, WordProcessingMLMain.themeFontLang, valValue, eastAsiaValue, bidiValue);
        }

        #endregion

        #region ReadTl2brElement

        /// <summary>
        /// Reads the tl2br cell border. The border kind comes back as a plain ST_Border and every
        /// other attribute as a nullable, all filled by ReadCT_BorderElement under the tl2br name
        /// constant.
        /// </summary>
        public static void ReadTl2brElement(
            XmlPartManagerBase partManager,
            out ST_Border valValue,
            out ST_HexColor? colorValue,
            out ST_ThemeColor? themeColorValue,
            out ST_UcharHexNumber? themeTintValue,
            out ST_UcharHexNumber? themeShadeValue,
            out ST_EighthPointMeasure? szValue,
            out ST_PointMeasure? spaceValue,
            out bool? shadowValue,
            out bool? frameValue)
        {
            ReadCT_BorderElement(partManager, WordProcessingMLMain.tl2br, out valValue, out colorValue, out themeColorValue, out themeTintValue, out themeShadeValue, out szValue, out spaceValue, out shadowValue, out frameValue, true);
        }

        #endregion

        #region WriteTl2brElement

        /// <summary>
        /// Writes tl2br through WriteCT_BorderElement, passing the nine values in the order the
        /// reader returns them.
        /// </summary>
        public static void WriteTl2brElement(
            XmlPartManagerBase partManager,
            ST_Border valValue,
            ST_HexColor? colorValue,
            ST_ThemeColor? themeColorValue,
            ST_UcharHexNumber? themeTintValue,
            ST_UcharHexNumber? themeShadeValue,
            ST_EighthPointMeasure? szValue,
            ST_PointMeasure? spaceValue,
            bool? shadowValue,
            bool? frameValue)
        {
            WriteCT_BorderElement(partManager, WordProcessingMLMain.tl2br, valValue, colorValue, themeColorValue, themeTintValue, themeShadeValue, szValue, spaceValue, shadowValue, frameValue);
        }

        #endregion

        #region ReadTopElement

        /// <summary>
        /// One of two ReadTopElement overloads: this one returns a width and type, the other
        /// returns border attributes. Both read under the same top name constant, so the caller
        /// picks the meaning through the out variables it passes.
        /// </summary>
        public static void ReadTopElement(
            XmlPartManagerBase partManager,
            out ST_MeasurementOrPercent wValue,
            out ST_TblWidth typeValue)
        {
            ReadCT_TblWidthElement(partManager, WordProcessingMLMain.top, out wValue, out typeValue, true);
        }

        #endregion

        #region WriteTopElement

        /// <summary>
        /// Width form of WriteTopElement; it shares its name with the border overload below and is
        /// chosen by the argument types.
        /// </summary>
        public static void WriteTopElement(
            XmlPartManagerBase partManager,
            ST_MeasurementOrPercent wValue,
            ST_TblWidth typeValue)
        {
            WriteCT_TblWidthElement(partManager, WordProcessingMLMain.top, wValue, typeValue);
        }

        #endregion

        #region ReadTopElement

        /// <summary>
        /// Border form of ReadTopElement; it differs from the width form only in the helper it
        /// calls and the outputs it fills.
        /// </summary>
        public static void ReadTopElement(
            XmlPartManagerBase partManager,
            out ST_Border valValue,
            out ST_HexColor? colorValue,
            out ST_ThemeColor? themeColorValue,
            out ST_UcharHexNumber? themeTintValue,
            out ST_UcharHexNumber? themeShadeValue,
            out ST_EighthPointMeasure? szValue,
            out ST_PointMeasure? spaceValue,
            out bool? shadowValue,
            out bool? frameValue)
        {
            ReadCT_BorderElement(partManager, WordProcessingMLMain.top, out valValue, out colorValue, out themeColorValue, out themeTintValue, out themeShadeValue, out szValue, out spaceValue, out shadowValue, out frameValue, true);
        }

        #endregion

        #region WriteTopElement

        /// <summary>
        /// Border form of WriteTopElement, writing top through WriteCT_BorderElement.
        /// </summary>
        public static void WriteTopElement(
            XmlPartManagerBase partManager,
            ST_Border valValue,
            ST_HexColor? colorValue,
            ST_ThemeColor? themeColorValue,
            ST_UcharHexNumber? themeTintValue,
            ST_UcharHexNumber? themeShadeValue,
            ST_EighthPointMeasure? szValue,
            ST_PointMeasure? spaceValue,
            bool? shadowValue,
            bool? frameValue)
        {
            WriteCT_BorderElement(partManager, WordProcessingMLMain.top, valValue, colorValue, themeColorValue, themeTintValue, themeShadeValue, szValue, spaceValue, shadowValue, frameValue);
        }

        #endregion

        #region WriteLeftElement

        /// <summary>
        /// Writes left as a width element through WriteCT_TblWidthElement, the same path as tblW,
        /// tcW and the width form of top.
        /// </summary>
        public static void WriteLeftElement(
            XmlPartManagerBase partManager,
            ST_MeasurementOrPercent wValue,
            ST_TblWidth typeValue)
        {
            WriteCT_TblWidthElement(partManager, WordProcessingMLMain.left, wValue, typeValue);
        }

        #endregion

        #region WriteRightElement

        /// <summary>
        /// Writes right as a width element; only the name constant differs from WriteLeftElement.
        /// </summary>
        public static void WriteRightElement(
            XmlPartManagerBase partManager,
            ST_MeasurementOrPercent wValue,
            ST_TblWidth typeValue)
        {
            WriteCT_TblWidthElement(partManager, WordProcessingMLMain.right, wValue, typeValue);
        }

        #endregion

        #region ReadTopLinePunctElement

        /// <summary>
        /// Reads topLinePunct as an on/off flag through the shared helper.
        /// </summary>
        public static void ReadTopLinePunctElement(
            XmlPartManagerBase partManager,
            out bool valValue)
        {
            ReadCT_OnOffElement(partManager, WordProcessingMLMain.topLinePunct, out valValue);
        }

        #endregion

        #region WriteTopLinePunctElement

        /// <summary>
        /// Writes topLinePunct through the on/off writer with the same name constant.
        /// </summary>
        public static void WriteTopLinePunctElement(
            XmlPartManagerBase partManager,
            bool valValue)
        {
            WriteCT_OnOffElement(partManager, WordProcessingMLMain.topLinePunct, valValue);
        }

        #endregion

        #region ReadTr2blElement

        /// <summary>
        /// Reads the tr2bl cell border; like tl2br, only the name constant given to
        /// ReadCT_BorderElement changes.
        /// </summary>
        public static void ReadTr2blElement(
            XmlPartManagerBase partManager,
            out ST_Border valValue,
            out ST_HexColor? colorValue,
            out ST_ThemeColor? themeColorValue,
            out ST_UcharHexNumber? themeTintValue,
            out ST_UcharHexNumber? themeShadeValue,
            out ST_EighthPointMeasure? szValue,
            out ST_PointMeasure? spaceValue,
            out bool? shadowValue,
            out bool? frameValue)
        {
            ReadCT_BorderElement(partManager, WordProcessingMLMain.tr2bl, out valValue, out colorValue, out themeColorValue, out themeTintValue, out themeShadeValue, out szValue, out spaceValue, out shadowValue, out frameValue, true);
        }

        #endregion

        #region WriteTr2blElement

        /// <summary>
        /// Writes tr2bl with the same nine border values as the other border writers.
        /// </summary>
        public static void WriteTr2blElement(
            XmlPartManagerBase partManager,
            ST_Border valValue,
            ST_HexColor? colorValue,
            ST_ThemeColor? themeColorValue,
            ST_UcharHexNumber? themeTintValue,
            ST_UcharHexNumber? themeShadeValue,
            ST_EighthPointMeasure? szValue,
            ST_PointMeasure? spaceValue,
            bool? shadowValue,
            bool? frameValue)
        {
            WriteCT_BorderElement(partManager, WordProcessingMLMain.tr2bl, valValue, colorValue, themeColorValue, themeTintValue, themeShadeValue, szValue, spaceValue, shadowValue, frameValue);
        }

        #endregion

        #region ReadTrElement

        /// <summary>
        /// Reads the four revision identifier attributes of a table row; each output starts null
        /// and stays null when its attribute is absent.
        /// </summary>
        public static void ReadTrElement(
            XmlPartManagerBase partManager,
            out ST_LongHexNumber? rsidRPrValue,
            out ST_LongHexNumber? rsidRValue,
            out ST_LongHexNumber? rsidDelValue,
            out ST_LongHexNumber? rsidTrValue)
        {
            rsidRPrValue = null;
            rsidRValue = null;
            rsidDelValue = null;
            rsidTrValue = null;
            foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attrName = attr.AttributeName;
                string attrSName = attrName.GetStrictQualifiedName(partManager.DocumentManager);
                // Names that match none of the cases leave every output untouched, so unrecognised
                // attributes are skipped.
                switch (attrSName)
                {
                    case WordProcessingMLMain.rsidRPr:
                        // Each value goes through ST_LongHexNumber.Parse; how text it cannot parse
                        // is handled is decided there.
                        rsidRPrValue = ST_LongHexNumber.Parse(attr.Value);
                        break;
                    case WordProcessingMLMain.rsidR:
                        rsidRValue = ST_LongHexNumber.Parse(attr.Value);
                        break;
                    case WordProcessingMLMain.rsidDel:
                        rsidDelValue = ST_LongHexNumber.Parse(attr.Value);
                        break;
                    case WordProcessingMLMain.rsidTr:
                        rsidTrValue = ST_LongHexNumber.Parse(attr.Value);
                        break;
                }
            }
        }

        #endregion

        #region WriteTrElement

        /// <summary>
        /// Every revision identifier is optional. The start element is always written, and only
        /// values that are present become attributes, in the order rsidRPr, rsidR, rsidDel, rsidTr.
        /// </summary>
        public static void WriteTrElement(
            XmlPartManagerBase partManager,
            ST_LongHexNumber? rsidRPrValue = null,
            ST_LongHexNumber? rsidRValue = null,
            ST_LongHexNumber? rsidDelValue = null,
            ST_LongHexNumber? rsidTrValue = null)
        {
            partManager.XmlWriteManager.WriteStartElement(WordProcessingMLMain.tr, "w");
            string value;
            if (rsidRPrValue.HasValue)
            {
                // ToString on a nullable that has a value returns the underlying value's ToString,
                // so ST_LongHexNumber's own formatting sets the text.
                value = rsidRPrValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(WordProcessingMLMain.rsidRPr, value);
            }
            if (rsidRValue.HasValue)
            {
                value = rsidRValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(WordProcessingMLMain.rsidR, value);
            }
            if (rsidDelValue.HasValue)
            {
                value = rsidDelValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(WordProcessingMLMain.rsidDel, value);
            }
            if (rsidTrValue.HasValue)
            {
                value = rsidTrValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(WordProcessingMLMain.rsidTr, value);
            }
        }

        #endregion

        #region ReadTrHeightElement

        /// <summary>
        /// Reads a row height: val as a twips measure and hRule as a height rule, each nullable and
        /// null when its attribute is missing.
        /// </summary>
        public static void ReadTrHeightElement(
            XmlPartManagerBase partManager,
            out ST_TwipsMeasure? valValue,
            out ST_HeightRule? hRuleValue)
        {
            valValue = null;
            hRuleValue = null;
            foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attrName = attr.AttributeName;
                string attrSName = attrName.GetStrictQualifiedName(partManager.DocumentManager);
                switch (attrSName)
                {
                    case WordProcessingMLMain.val:
                        valValue = ST_TwipsMeasure.Parse(attr.Value);
                        break;
                    case WordProcessingMLMain.hRule:
                        // ST_HeightRule.auto is given to ParseAttributeEnumValue as its second
                        // argument. The returned enum is stored in the nullable, so a present
                        // hRule gives a non-null value whenever the parse returns.
                        hRuleValue = ParseAttributeEnumValue(attr.Value, ST_HeightRule.auto);
                        break;
                }
            }
        }

        #endregion

        #region WriteTrHeightElement

        /// <summary>
        /// Opens trHeight and writes val and hRule only when present, so a call with both null
        /// produces the element with no attributes.
        /// </summary>
        public static void WriteTrHeightElement(
            XmlPartManagerBase partManager,
            ST_TwipsMeasure? valValue,
            ST_HeightRule? hRuleValue)
        {
            partManager.XmlWriteManager.WriteStartElement(WordProcessingMLMain.trHeight, "w");
            string value;
            if (valValue.HasValue)
            {
                value = valValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(WordProcessingMLMain.val, value);
            }
            if (hRuleValue.HasValue)
            {
                // HasValue was checked just above, so GetValueOrDefault returns the stored rule
                // rather than the enum default.
                value = GetEnumAttributeString(hRuleValue.GetValueOrDefault());
                partManager.XmlWriteManager.WriteAttribute(WordProcessingMLMain.hRule, value);
            }
        }

        #endregion

        #region ReadTrPrElement

        /// <summary>
        /// Conditional("DEBUG") removes calls outside DEBUG builds; the loop only resolves
        /// attribute names.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadTrPrElement(
            XmlPartManagerBase partManager)
        {
            foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
                string attrName = attr.AttributeName.GetStrictQualifiedName(partManager.DocumentManager);
            }
        }

        #endregion

        #region WriteTrPrElement

        /// <summary>
        /// Opens trPr with no attributes; the row property children and the end tag are written by
        /// the caller.
        /// </summary>
        public static void WriteTrPrElement(
            XmlPartManagerBase partManager)
        {
            partManager.XmlWriteManager.WriteStartElement(WordProcessingMLMain.trPr, "w");
        }

        #endregion

        #region ReadUElement

        /// <summary>
        /// Reads the underline element's five attributes into nullable outputs, each null unless
        /// its attribute is present. The two enums go through ParseAttributeEnumValue with none as
        /// the second argument; the color and theme numbers go through their own Parse methods.
        /// </summary>
        public static void ReadUElement(
            XmlPartManagerBase partManager,
            out ST_Underline? valValue,
            out ST_HexColor? colorValue,
            out ST_ThemeColor? themeColorValue,
            out ST_UcharHexNumber? themeTintValue,
            out ST_UcharHexNumber? themeShadeValue)
        {
            valValue = null;
            colorValue = null;
            themeColorValue = null;
            themeTintValue = null;
            themeShadeValue = null;
            foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attrName = attr.AttributeName;
                string attrSName = attrName.GetStrictQualifiedName(partManager.DocumentManager);
                switch (attrSName)
                {
                    case WordProcessingMLMain.val:
                        valValue = ParseAttributeEnumValue(attr.Value, ST_Underline.none);
                        break;
                    case WordProcessingMLMain.color:
                        colorValue = ST_HexColor.Parse(attr.Value);
                        break;
                    case WordProcessingMLMain.themeColor:
                        themeColorValue = ParseAttributeEnumValue(attr.Value, ST_ThemeColor.none);
                        break;
                    case WordProcessingMLMain.themeTint:
                        themeTintValue = ST_UcharHexNumber.Parse(attr.Value);
                        break;
                    case WordProcessingMLMain.themeShade:
                        themeShadeValue = ST_UcharHexNumber.Parse(attr.Value);
                        break;
                }
            }
        }

        #endregion

        #region WriteUElement

        /// <summary>
        /// Writes u with only the supplied attributes, in the fixed order val, color, themeColor,
        /// themeTint, themeShade; a call with all five null writes a bare u element.
        /// </summary>
        public static void WriteUElement(
            XmlPartManagerBase partManager,
            ST_Underline? valValue,
            ST_HexColor? colorValue,
            ST_ThemeColor? themeColorValue,
            ST_UcharHexNumber? themeTintValue,
            ST_UcharHexNumber? themeShadeValue)
        {
            partManager.XmlWriteManager.WriteStartElement(WordProcessingMLMain.u, "w");
            string value;
            if (valValue.HasValue)
            {
                value = GetEnumAttributeString(valValue.Value);
                partManager.XmlWriteManager.WriteAttribute(WordProcessingMLMain.val, value);
            }
            if (colorValue.HasValue)
            {
                // colorValue, themeTintValue and themeShadeValue get their text from ToString
                // through the nullable wrapper, which hands off to the underlying type's ToString.
                value = colorValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(WordProcessingMLMain.color, value);
            }
            if (themeColorValue.HasValue)
            {
                value = GetEnumAttributeString(themeColorValue);
                partManager.XmlWriteManager.WriteAttribute(WordProcessingMLMain.themeColor, value);
            }
            if (themeTintValue.HasValue)
            {
                value = themeTintValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(WordProcessingMLMain.themeTint, value);
            }
            if (themeShadeValue.HasValue)
            {
                value = themeShadeValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(WordProcessingMLMain.themeShade, value);
            }
        }

        #endregion

        #region ReadUIPriorityElement

        /// <summary>
        /// Reads uiPriority as an ST_DecimalNumber through the shared decimal number helper.
        /// </summary>
        public static void ReadUIPriorityElement(
            XmlPartManagerBase partManager,
            out ST_DecimalNumber valValue)
        {
            ReadCT_DecimalNumberElement(partManager, WordProcessingMLMain.uiPriority, out valValue);
        }

        #endregion

        #region WriteUIPriorityElement

        /// <summary>
        /// Writes uiPriority through the decimal number writer; the value is required since the
        /// parameter is not nullable.
        /// </summary>
        public static void WriteUIPriorityElement(
            XmlPartManagerBase partManager,
            ST_DecimalNumber valValue)
        {
            WriteCT_DecimalNumberElement(partManager, WordProcessingMLMain.uiPriority, valValue);
        }

        #endregion

        #region ReadUnhideWhenUsedElement

        /// <summary>
        /// Reads unhideWhenUsed as an on/off flag, the same way as tcFitText and topLinePunct.
        /// </summary>
        public static void ReadUnhideWhenUsedElement(
            XmlPartManagerBase partManager,
            out bool valValue)
        {
            ReadCT_OnOffElement(partManager, WordProcessingMLMain.unhideWhenUsed, out valValue);
        }

        #endregion

        #region WriteUnhideWhenUsedElement

        /// <summary>
        /// Writes unhideWhenUsed through the shared on/off writer with its name constant.
        /// </summary>
        public static void WriteUnhideWhenUsedElement(
            XmlPartManagerBase partManager,
            bool valValue)
        {
            WriteCT_OnOffElement(partManager, WordProcessingMLMain.unhideWhenUsed, valValue);
        }

        #endregion
    }
}
