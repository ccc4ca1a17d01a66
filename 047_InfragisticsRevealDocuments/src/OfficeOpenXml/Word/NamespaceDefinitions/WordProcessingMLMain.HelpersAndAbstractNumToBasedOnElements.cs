/*
 * Converts WordprocessingML elements and their attributes between XML text and typed values.
 * Shared private CT_ helpers each handle one recurring element shape: a single val attribute,
 * on/off flags, borders, table widths, language tags and text content. The public Read/Write pairs
 * for specific elements mostly delegate to those helpers, passing their own element name. Readers
 * inspect the attributes of the element the part manager's XmlReadManager is currently on. They
 * set every out value to a default first, then overwrite it for each matching attribute, so an
 * absent attribute keeps its default and a repeated one keeps its last value. Writers open the
 * element with the "w" prefix and add attributes without closing it, and some texts depend on
 * DocumentManager.Conformance.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System;
using System.Diagnostics;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Word.NamespaceDefinitions
{
    /// <summary>
    /// A <see cref="XmlNamespaceDefinitionBase"/> for the WordProcessingML main namespace.
    /// </summary>
    internal sealed partial class WordProcessingMLMain : XmlNamespaceDefinitionBase
    {
        #region Private Methods

		/// <summary>
		/// Maps tab alignment text to ST_TabJc with a case-sensitive switch. The older "left" and
		/// "right" spellings fold into start and end, so "left" and "start" both yield
		/// ST_TabJc.start. Null, empty or unrecognised text returns defaultValue, and so does
		/// different casing, such as "Left".
		/// </summary>
		private static ST_TabJc ParseST_TabJcText(string value, ST_TabJc defaultValue, XmlPartManagerBase partManager)
        {
            // Guarding here lets null or empty text drop straight to the default instead of
            // entering the switch.
            if (!string.IsNullOrEmpty(value))
            {
                switch (value)
                {
                    case "bar":
                        return ST_TabJc.bar;
                    case "center":
                        return ST_TabJc.center;
                    case "clear":
                        return ST_TabJc.clear;
                    case "decimal":
                        // The enum member carries a leading underscore, presumably because
                        // "decimal" is a C# keyword, so the text cannot map by name alone.
                        return ST_TabJc._decimal;
                    case "num":
                        return ST_TabJc.num;
                    case "left":
                    case "start":
                        return ST_TabJc.start;
                    case "right":
                    case "end":
                        return ST_TabJc.end;
                }
            }

            // Reached for null, empty or unmatched text; the caller's fallback is returned
            // unchanged.
            return defaultValue;
        }

        /// <summary>
        /// Produces the attribute text for a text direction. Under strict conformance it writes the
        /// enum member name as-is. Otherwise it writes the transitional spelling, for example lr
        /// becomes "btLr" and rlV becomes "tbRlV". ParseST_TextDirectionText accepts both
        /// spellings, so a value written either way reads back to the same member.
        /// </summary>
        private static string GetST_TextDirectionText(XmlPartManagerBase partManager, ST_TextDirection value)
        {
            // Strict documents use the enum names directly, so no mapping applies in that mode.
            if (partManager.DocumentManager.Conformance == ST_ConformanceClass.strict)
                return value.ToString();

            switch (value)
            {
                case ST_TextDirection.tb:
                    return "lrTb";
                case ST_TextDirection.tbV:
                    return "lrTbV";
                case ST_TextDirection.lr:
                    return "btLr";
                case ST_TextDirection.lrV:
                    return "tbLrV";
                case ST_TextDirection.rl:
                    return "tbRl";
                case ST_TextDirection.rlV:
                    return "tbRlV";

                // Members without a transitional spelling fall back to their enum name, the same
                // text the strict branch produces.
                default:
                    return value.ToString();
            }
        }

        /// <summary>
        /// Accepts both the transitional spelling and the strict enum name for each direction, so
        /// "btLr" and "lr" both give ST_TextDirection.lr. This is the inverse of
        /// GetST_TextDirectionText in either conformance mode. Null, empty or unknown text,
        /// including text in different casing, returns defaultValue.
        /// </summary>
        private static ST_TextDirection ParseST_TextDirectionText(string value, ST_TextDirection defaultValue, XmlPartManagerBase partManager)
        {
            if (!string.IsNullOrEmpty(value))
            {
                switch (value)
                {
                    case "btLr":
                    case "lr":
                        return ST_TextDirection.lr;
                    case "tbLrV":
                    case "lrV":
                        return ST_TextDirection.lrV;
                    case "tbRl":
                    case "rl":
                        return ST_TextDirection.rl;
                    case "tbRlV":
                    case "rlV":
                        return ST_TextDirection.rlV;
                    case "lrTb":
                    case "tb":
                        return ST_TextDirection.tb;
                    case "lrTbV":
                    case "tbV":
                        return ST_TextDirection.tbV;
                }
            }

            return defaultValue;
        }



        /// <summary>
        /// Reads a border element's attributes into separate out values. val starts at
        /// ST_Border.nil, and every optional attribute starts as null, so null means the attribute
        /// was absent. A later attribute with the same strict name overwrites an earlier one, and
        /// attributes not named in the switch are skipped. elementName and verifyElementName are
        /// not consulted in the body.
        /// </summary>
        private static void ReadCT_BorderElement(XmlPartManagerBase partManager, string elementName,
            out ST_Border valValue,
            out ST_HexColor? colorValue, out ST_ThemeColor? themeColorValue, out ST_UcharHexNumber? themeTintValue, out ST_UcharHexNumber? themeShadeValue,
            out ST_EighthPointMeasure? szValue, out ST_PointMeasure? spaceValue, out bool? shadowValue, out bool? frameValue,
            bool verifyElementName = true)
        {

            // Every out parameter must be assigned before return, and these defaults are what
            // callers see for attributes the element lacks.
            valValue = ST_Border.nil;
            colorValue = null;
            themeColorValue = null;
            themeTintValue = null;
            themeShadeValue = null;
            szValue = null;
            spaceValue = null;
            shadowValue = null;
            frameValue = null;



            foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attrName = attributeValue.AttributeName;
                // Names are compared in the strict qualified form that GetStrictQualifiedName
                // returns for this document manager, so one set of case labels serves both name
                // forms the document manager handles.
                switch (attrName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case val:
                        // The current valValue, nil at first, is passed as the fallback argument
                        // for the enum parse.
                        valValue = ParseAttributeEnumValue<ST_Border>(attributeValue.Value, valValue);
                        break;
                    case color:
                        colorValue = ST_HexColor.Parse(attributeValue.Value);
                        break;
                    case themeColor:
                        // Here the fallback given to the enum parse is ST_ThemeColor.none, whereas
                        // ReadBackgroundElement passes dark1 for the same attribute.
                        themeColorValue = ParseAttributeEnumValue<ST_ThemeColor>(attributeValue.Value, ST_ThemeColor.none);
                        break;
                    case themeTint:
                        themeTintValue = ST_UcharHexNumber.Parse(attributeValue.Value);
                        break;
                    case themeShade:
                        themeShadeValue = ST_UcharHexNumber.Parse(attributeValue.Value);
                        break;
                    case sz:
                        szValue = ST_EighthPointMeasure.Parse(attributeValue.Value);
                        break;
                    case space:
                        spaceValue = ST_PointMeasure.Parse(attributeValue.Value);
                        break;
                    case shadow:
                        // Both shadow and frame go through ST_OnOff.ParseBool, so they accept the
                        // same on/off texts as ReadCT_OnOffElement.
                        shadowValue = ST_OnOff.ParseBool(attributeValue.Value);
                        break;
                    case frame:
                        frameValue = ST_OnOff.ParseBool(attributeValue.Value);
                        break;
                }
                // Otherwise ignore.
            }
        }

        /// <summary>
        /// Writes a border element. It mirrors ReadCT_BorderElement: val is always written, and
        /// each nullable attribute is written only when it has a value. A border read with only val
        /// set therefore writes back with only val. The element is opened here, and no end call
        /// follows in this method.
        /// </summary>
        private static void WriteCT_BorderElement(XmlPartManagerBase partManager, string elementName,
            ST_Border valValue,
            ST_HexColor? colorValue, ST_ThemeColor? themeColorValue, ST_UcharHexNumber? themeTintValue, ST_UcharHexNumber? themeShadeValue,
            ST_EighthPointMeasure? szValue, ST_PointMeasure? spaceValue, bool? shadowValue, bool? frameValue)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, "w");

            // val has no null check because the reader always supplies at least ST_Border.nil.
            var strValue = GetEnumAttributeString(valValue);
            partManager.XmlWriteManager.WriteAttribute(val, strValue);

            if (colorValue != null)
            {
                // colorValue.ToString() is called on the nullable itself. Once the null check
                // above has passed, that gives the same text as the wrapped value's ToString().
                strValue = colorValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(color, strValue);
            }
            if (themeColorValue != null)
            {
                strValue = GetEnumAttributeString(themeColorValue.Value);
                partManager.XmlWriteManager.WriteAttribute(themeColor, strValue);
            }
            if (themeTintValue != null)
            {
                strValue = themeTintValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(themeTint, strValue);
            }
            if (themeShadeValue != null)
            {
                strValue = themeShadeValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(themeShade, strValue);
            }
            if (szValue != null)
            {
                strValue = szValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(sz, strValue);
            }
            if (spaceValue != null)
            {
                strValue = spaceValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(space, strValue);
            }
            if (shadowValue != null)
            {
                // Booleans go through ST_OnOff.ToString, the write-side counterpart of the
                // ST_OnOff.ParseBool used on read.
                strValue = ST_OnOff.ToString(shadowValue.Value);
                partManager.XmlWriteManager.WriteAttribute(shadow, strValue);
            }
            if (frameValue != null)
            {
                strValue = ST_OnOff.ToString(frameValue.Value);
                partManager.XmlWriteManager.WriteAttribute(frame, strValue);
            }
        }

        /// <summary>
        /// Reads a single-val element as ST_DecimalNumber. The result stays ST_DecimalNumber.Empty
        /// when no val attribute is present, letting callers tell a missing value from a parsed
        /// one. elementName is not used while reading.
        /// </summary>
        private static void ReadCT_DecimalNumberElement(XmlPartManagerBase partManager, string elementName,
            out ST_DecimalNumber valValue)
        {
            valValue = ST_DecimalNumber.Empty;

            IEnumerable<AttributeValue> attributeValues = partManager.XmlReadManager.CurrentElementAttributes;
            foreach (AttributeValue attributeValue in attributeValues)
            {
                QualifiedNameInfo attrName = attributeValue.AttributeName;
                string schemaAttrName = attrName.GetStrictQualifiedName(partManager.DocumentManager);
                if (schemaAttrName == val)
                {
                    valValue = ST_DecimalNumber.Parse(attributeValue.Value);
                }
            }
        }

        /// <summary>
        /// Opens the element and writes val from valValue.ToString(). The value is written even
        /// when it is ST_DecimalNumber.Empty, since no check is made here.
        /// </summary>
        private static void WriteCT_DecimalNumberElement(XmlPartManagerBase partManager, string elementName,
            ST_DecimalNumber valValue)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, "w");
            partManager.XmlWriteManager.WriteAttribute(val, valValue.ToString());
        }

        /// <summary>
        /// The Conditional attribute means calls to this method compile only when DEBUG is defined.
        /// It walks the attributes and resolves each strict name, but keeps no result and has no
        /// outputs.
        /// </summary>
        [Conditional("DEBUG")]
        private static void ReadCT_EmptyElement(XmlPartManagerBase partManager, string elementName)
        {
            foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attrName = attributeValue.AttributeName;
                attrName.GetStrictQualifiedName(partManager.DocumentManager);
            }
        }

        /// <summary>
        /// Elements of this shape carry meaning by their presence alone, so only the start element
        /// is written.
        /// </summary>
        private static void WriteCT_EmptyElement(XmlPartManagerBase partManager, string elementName)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, "w");
            // Don't write an attribute.
        }

        /// <summary>
        /// Reads the three language attributes as raw strings with no parsing. Any of them stays
        /// null when the element omits it. The last occurrence wins if a name repeats.
        /// </summary>
        private static void ReadCT_LanguageElement(XmlPartManagerBase partManager, string elementName,
            out string valValue,
            out string eastAsiaValue,
            out string bidiValue)
        {
            valValue = null;
            eastAsiaValue = null;
            bidiValue = null;

            IEnumerable<AttributeValue> attributeValues = partManager.XmlReadManager.CurrentElementAttributes;
            foreach (AttributeValue attributeValue in attributeValues)
            {
                QualifiedNameInfo attrName = attributeValue.AttributeName;
                string schemaAttrName = attrName.GetStrictQualifiedName(partManager.DocumentManager);
                switch (schemaAttrName)
                {
                    case val:
                        valValue = attributeValue.Value;
                        break;
                    case eastAsia:
                        eastAsiaValue = attributeValue.Value;
                        break;
                    case bidi:
                        bidiValue = attributeValue.Value;
                        break;
                }
            }
        }

        /// <summary>
        /// Passes all three values to WriteAttribute, null ones included. This method does not skip
        /// or check any of them, so callers decide how absent values are handled.
        /// </summary>
        private static void WriteCT_LanguageElement(XmlPartManagerBase partManager, string elementName,
            string valValue, string eastAsiaValue, string bidiValue)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, "w");
            partManager.XmlWriteManager.WriteAttribute(val, valValue);
            partManager.XmlWriteManager.WriteAttribute(eastAsia, eastAsiaValue);
            partManager.XmlWriteManager.WriteAttribute(bidi, bidiValue);
        }

        /// <summary>
        /// Reads val as ST_HpsMeasure. If val is absent, the result is a default-constructed
        /// ST_HpsMeasure rather than a parsed one.
        /// </summary>
        private static void ReadCT_HpsMeasureElement(XmlPartManagerBase partManager, string elementName,
            out ST_HpsMeasure valValue)
        {
            valValue = new ST_HpsMeasure();

            IEnumerable<AttributeValue> attributeValues = partManager.XmlReadManager.CurrentElementAttributes;
            foreach (AttributeValue attributeValue in attributeValues)
            {
                QualifiedNameInfo attrName = attributeValue.AttributeName;
                string schemaAttrName = attrName.GetStrictQualifiedName(partManager.DocumentManager);
                if (schemaAttrName == val)
                {
                    valValue = ST_HpsMeasure.Parse(attributeValue.Value);
                }
            }
        }

        private static void WriteCT_HpsMeasureElement(XmlPartManagerBase partManager, string elementName,
            ST_HpsMeasure valValue)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, "w");
            partManager.XmlWriteManager.WriteAttribute(val, valValue.ToString());
        }

        /// <summary>
        /// Reads an on/off element. The result starts as true, so an element with no val attribute
        /// counts as on. An explicit val is parsed by ST_OnOff.ParseBool.
        /// </summary>
        private static void ReadCT_OnOffElement(XmlPartManagerBase partManager, string elementName,
            out bool valValue)
        {
            valValue = true;

            IEnumerable<AttributeValue> attributeValues = partManager.XmlReadManager.CurrentElementAttributes;
            foreach (AttributeValue attributeValue in attributeValues)
            {
                QualifiedNameInfo attrName = attributeValue.AttributeName;
                string schemaAttrName = attrName.GetStrictQualifiedName(partManager.DocumentManager);
                if (schemaAttrName == val)
                {
                    valValue = ST_OnOff.ParseBool(attributeValue.Value);
                }
            }
        }

        private static void WriteCT_OnOffElement(XmlPartManagerBase partManager, string elementName,
            bool valValue = true)
        {
            // NOTE: In certaint situaitons, the val may be omitted with the value assumed to be true. So, if the value
            // is true, we will omit the val attribute.
            partManager.XmlWriteManager.WriteStartElement(elementName, "w");
            // Only false is written out; true is expressed by omitting val. ReadCT_OnOffElement
            // restores a missing val as true, so both values survive a round trip.
            if (valValue == false)
                partManager.XmlWriteManager.WriteAttribute(val, ST_OnOff.ToString(valValue));
        }

        /// <summary>
        /// Same pattern as ReadCT_HpsMeasureElement but for the signed measure type. A
        /// default-constructed value stands when val is missing.
        /// </summary>
        private static void ReadCT_SignedHpsMeasureElement(XmlPartManagerBase partManager, string elementName,
            out ST_SignedHpsMeasure valValue)
        {
            valValue = new ST_SignedHpsMeasure();

            IEnumerable<AttributeValue> attributeValues = partManager.XmlReadManager.CurrentElementAttributes;
            foreach (AttributeValue attributeValue in attributeValues)
            {
                QualifiedNameInfo attrName = attributeValue.AttributeName;
                string schemaAttrName = attrName.GetStrictQualifiedName(partManager.DocumentManager);
                if (schemaAttrName == val)
                {
                    valValue = ST_SignedHpsMeasure.Parse(attributeValue.Value);
                }
            }
        }

        private static void WriteCT_SignedHpsMeasureElement(XmlPartManagerBase partManager, string elementName,
            ST_SignedHpsMeasure valValue)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, "w");
            partManager.XmlWriteManager.WriteAttribute(val, valValue.ToString());
        }

        /// <summary>
        /// Reads a signed twips measure from val, keeping a default-constructed
        /// ST_SignedTwipsMeasure if the attribute is absent.
        /// </summary>
        private static void ReadCT_SignedTwipsMeasureElement(XmlPartManagerBase partManager, string elementName,
            out ST_SignedTwipsMeasure valValue)
        {
            valValue = new ST_SignedTwipsMeasure();

            IEnumerable<AttributeValue> attributeValues = partManager.XmlReadManager.CurrentElementAttributes;
            foreach (AttributeValue attributeValue in attributeValues)
            {
                QualifiedNameInfo attrName = attributeValue.AttributeName;
                string schemaAttrName = attrName.GetStrictQualifiedName(partManager.DocumentManager);
                if (schemaAttrName == val)
                {
                    valValue = ST_SignedTwipsMeasure.Parse(attributeValue.Value);
                }
            }
        }

        private static void WriteCT_SignedTwipsMeasureElement(XmlPartManagerBase partManager, string elementName,
            ST_SignedTwipsMeasure valValue)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, "w");
            partManager.XmlWriteManager.WriteAttribute(val, valValue.ToString());
        }

        /// <summary>
        /// Returns the raw val text, or null when the element has no val attribute. Empty text is
        /// returned as-is and is not turned into null.
        /// </summary>
        private static void ReadCT_StringElement(XmlPartManagerBase partManager, string elementName,
            out string valValue)
        {
            valValue = null;

            IEnumerable<AttributeValue> attributeValues = partManager.XmlReadManager.CurrentElementAttributes;
            foreach (AttributeValue attributeValue in attributeValues)
            {
                QualifiedNameInfo attrName = attributeValue.AttributeName;
                string schemaAttrName = attrName.GetStrictQualifiedName(partManager.DocumentManager);
                if (schemaAttrName == val)
                {
                    valValue = attributeValue.Value;
                }
            }
        }

        /// <summary>
        /// Writes val from the string as given, with no null check, matching how the reader returns
        /// null for a missing val.
        /// </summary>
        private static void WriteCT_StringElement(XmlPartManagerBase partManager, string elementName,
            string valValue)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, "w");
            partManager.XmlWriteManager.WriteAttribute(val, valValue);
        }

        /// <summary>
        /// Reads a table width, the w and type attributes. The defaults are a zero percentage for w
        /// and dxa for type, so an element with neither attribute reads as 0 in dxa units. The w
        /// text is parsed against the document's conformance class, so how a given text is
        /// interpreted can differ between strict and non-strict documents.
        /// </summary>
        private static void ReadCT_TblWidthElement(XmlPartManagerBase partManager, string elementName,
            out ST_MeasurementOrPercent wValue,
            out ST_TblWidth typeValue,
            bool verifyElementName = true)
        {
            // The default is built as an ST_DecimalNumberOrPercent and assigned to the
            // ST_MeasurementOrPercent out parameter.
            wValue = new ST_DecimalNumberOrPercent((ST_Percentage)0d, true);
            typeValue = ST_TblWidth.dxa;

            // Fetched once before the loop because each w attribute parse needs it.
            var conformanceClass = partManager.DocumentManager.Conformance;
            foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attrName = attributeValue.AttributeName;
                switch (attrName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case w:
                        wValue = ST_MeasurementOrPercent.Parse(attributeValue.Value, conformanceClass);
                        break;
                    case type:
                        // typeValue, dxa until a type attribute is seen, is passed as the fallback
                        // argument to the enum parse.
                        typeValue = ParseAttributeEnumValue<ST_TblWidth>(attributeValue.Value, typeValue);
                        break;
                }
                // Otherwise ignore.
            }
        }

        /// <summary>
        /// Writes both attributes unconditionally. w is formatted with the same conformance class
        /// the reader uses for parsing, which keeps the text consistent with the document's
        /// conformance mode.
        /// </summary>
        private static void WriteCT_TblWidthElement(XmlPartManagerBase partManager, string elementName,
            ST_MeasurementOrPercent wValue, ST_TblWidth typeValue)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, "w");

            var strValue = wValue.ToString(partManager.DocumentManager.Conformance);
            partManager.XmlWriteManager.WriteAttribute(w, strValue);

            strValue = GetEnumAttributeString(typeValue);
            partManager.XmlWriteManager.WriteAttribute(type, strValue);
        }

        /// <summary>
        /// Text elements hold their value as content rather than in an attribute, so reading is
        /// handed to ReadXmlStringElement under this element name.
        /// </summary>
        private static void ReadCT_TextElement(XmlPartManagerBase partManager, string elementName,
            out string value)
        {
            ReadXmlStringElement(partManager, elementName, out value);
        }

        /// <summary>
        /// Delegates to WriteXmlStringElement with null as the third argument.
        /// beforeWriteValueCallback is passed through so the caller can act before the text value
        /// is written.
        /// </summary>
        private static void WriteCT_TextElement(XmlPartManagerBase partManager, string elementName,
            string value, Action beforeWriteValueCallback)
        {
            WriteXmlStringElement(partManager, elementName, null, value, beforeWriteValueCallback);
        }
		#endregion //Private Methods

		#region Public Methods

        #region ReadAbstractNumElement

        /// <summary>
        /// Reads the 'w:abstractNum' element.
        /// </summary>
        /// <param name="partManager"></param>
        /// <param name="abstractNumIdValue">Receives the value of the abstractNumId attribute.</param>
        public static void ReadAbstractNumElement(XmlPartManagerBase partManager,
            out ST_DecimalNumber abstractNumIdValue)
        {
            // The identifier sits on this element's own abstractNumId attribute rather than a val
            // attribute, so it is read directly instead of through ReadCT_DecimalNumberElement. It
            // stays ST_DecimalNumber.Empty when the attribute is missing.
            abstractNumIdValue = ST_DecimalNumber.Empty;

            foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attrName = attributeValue.AttributeName;
                string schemaAttrName = attrName.GetStrictQualifiedName(partManager.DocumentManager);
                // Other attributes on the element are not captured by this method.
                if (schemaAttrName == abstractNumId)
                {
                    abstractNumIdValue = ST_DecimalNumber.Parse(attributeValue.Value);
                }
            }
        }
        #endregion // ReadAbstractNumElement

        #region WriteAbstractNumElement

        /// <summary>
        /// Writes the 'w:abstractNum' using the specified parameters.
        /// </summary>
        /// <param name="partManager"></param>
        /// <param name="abstractNumIdValue"></param>
        public static void WriteAbstractNumElement(XmlPartManagerBase partManager,
            ST_DecimalNumber abstractNumIdValue)
        {
            // Opens the element and writes its abstractNumId attribute. Any child content is left
            // for the caller to write after this returns.
            partManager.XmlWriteManager.WriteStartElement(
                abstractNum, "w");
            var strValue = abstractNumIdValue.ToString();
            partManager.XmlWriteManager.WriteAttribute(abstractNumId, strValue);
        }
        #endregion // WriteAbstractNumElement

        #region ReadAbstractNumIdElement

        /// <summary>
        /// Reads the 'w:abstractNumId' element.
        /// </summary>
        /// <param name="partManager"></param>
        /// <param name="valValue">Receives the value of the val attribute.</param>
        public static void ReadAbstractNumIdElement(XmlPartManagerBase partManager, out ST_DecimalNumber valValue)
        {
            // Unlike ReadAbstractNumElement, this element stores the id in a val attribute, so the
            // generic decimal-number reader applies.
            ReadCT_DecimalNumberElement(partManager, abstractNumId, out valValue);
        }
        #endregion // ReadAbstractNumIdElement
        #region WriteAbstractNumIdElement

        /// <summary>
        /// Writes the 'w:abstractNumId' using the specified parameters.
        /// </summary>
        /// <param name="partManager"></param>
        /// <param name="valValue"></param>
        public static void WriteAbstractNumIdElement(XmlPartManagerBase partManager,
            ST_DecimalNumber valValue)
        {
            WriteCT_DecimalNumberElement(partManager, abstractNumId, valValue);
        }
        #endregion // WriteAbstractNumIdElement


        #region ReadAdjustRightIndElement

        /// <summary>
        /// Reads the 'w:adjustRightInd' element.
        /// </summary>
        /// <param name="partManager"></param>
        /// <param name="valValue">
        /// Receives the value of the val attribute or true if the element does not contain a val attribute.
        /// </param>
        public static void ReadAdjustRightIndElement(XmlPartManagerBase partManager,
            out bool valValue)
        {
            // A bare element with no val reads as true, through the default in
            // ReadCT_OnOffElement.
            ReadCT_OnOffElement(partManager, adjustRightInd, out valValue);
        }
        #endregion // ReadAdjustRightIndElement

        #region WriteAdjustRightIndElement

        /// <summary>
        /// Writes the 'w:adjustRightInd' element using the specified parameters.
        /// </summary>
        /// <param name="partManager"></param>
        /// <param name="valValue">
        /// The value of the val attribute. If true, val may be omitted. If false, val will be included.
        /// </param>
        public static void WriteAdjustRightIndElement(XmlPartManagerBase partManager,
            bool valValue)
        {
            // true produces the element with no val attribute; false produces val with ST_OnOff's
            // false text.
            WriteCT_OnOffElement(partManager, adjustRightInd, valValue);
        }
        #endregion // WriteAdjustRightIndElement

        #region ReadAliasesElement

        /// <summary>
        /// Reads the 'w:aliases' element.
        /// </summary>
        /// <param name="partManager"></param>
        /// <param name="valValue">Receives the value of the val attribute.</param>
        public static void ReadAliasesElement(XmlPartManagerBase partManager, out string valValue)
        {
            // Yields null when val is absent and the raw text otherwise.
            ReadCT_StringElement(partManager, aliases, out valValue);
        }
        #endregion // ReadAliasesElement
        #region WriteAliasesElement

        /// <summary>
        /// Writes the 'w:aliases' using the specified parameters.
        /// </summary>
        /// <param name="partManager"></param>
        /// <param name="valValue"></param>
        public static void WriteAliasesElement(XmlPartManagerBase partManager, string valValue)
        {
            WriteCT_StringElement(partManager, aliases, valValue);
        }
        #endregion // WriteAliasesElement

        #region ReadAutoRedefineElement

        /// <summary>
        /// Reads the 'w:autoRedefine' element.
        /// </summary>
        /// <param name="partManager"></param>
        /// <param name="valValue">
        /// Receives the value of the val attribute or true if the element does not contain a val attribute.
        /// </param>
        public static void ReadAutoRedefineElement(XmlPartManagerBase partManager,
            out bool valValue)
        {
            // As with adjustRightInd, a bare element reads as true.
            ReadCT_OnOffElement(partManager, autoRedefine, out valValue);
        }
        #endregion // ReadAutoRedefineElement

        #region WriteAutoRedefineElement

        /// <summary>
        /// Writes the 'w:autoRedefine' element using the specified parameters.
        /// </summary>
        /// <param name="partManager"></param>
        /// <param name="valValue">
        /// The value of the val attribute. If true, val may be omitted. If false, val will be included.
        /// </param>
        public static void WriteAutoRedefineElement(XmlPartManagerBase partManager,
            bool valValue)
        {
            // Omits val for true, so the written element round-trips through
            // ReadAutoRedefineElement.
            WriteCT_OnOffElement(partManager, autoRedefine, valValue);
        }
        #endregion // WriteAutoRedefineElement

        #region ReadBackgroundElement

        /// <summary>
        /// Reads the 'w:background' element.
        /// </summary>
        /// <param name="partManager"></param>
        /// <param name="colorValue">Receives the value of the color attribute.</param>
        /// <param name="themeColorValue">Receives the value of the themeColor attribute.</param>
        /// <param name="themeTintValue">Receives the value of the themeTint attribute.</param>
        /// <param name="themeShadeValue">Receives the value of the themeShade attribute.</param>
        public static void ReadBackgroundElement(XmlPartManagerBase partManager,
            out ST_HexColor? colorValue, out ST_ThemeColor? themeColorValue,
            out ST_UcharHexNumber? themeTintValue, out ST_UcharHexNumber? themeShadeValue)
        {
            // All four start as null, so callers can tell which attributes the element actually
            // carried.
            colorValue = null;
            themeColorValue = null;
            themeTintValue = null;
            themeShadeValue = null;

            // Unlike the border reader, there is no val attribute here; only the color and theme
            // attributes are recognized.
            foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attrName = attributeValue.AttributeName;
                string schemaAttrName = attrName.GetStrictQualifiedName(partManager.DocumentManager);
                switch (schemaAttrName)
                {
                    case color:
                        colorValue = ST_HexColor.Parse(attributeValue.Value);
                        break;
                    case themeColor:
                        // The fallback given to the enum parse is ST_ThemeColor.dark1 here, not
                        // the none used by ReadCT_BorderElement.
                        themeColorValue = ParseAttributeEnumValue<ST_ThemeColor>(attributeValue.Value, ST_ThemeColor.dark1);
                        break;
                    case themeTint:
                        themeTintValue = ST_UcharHexNumber.Parse(attributeValue.Value);
                        break;
                    case themeShade:
                        themeShadeValue = ST_UcharHexNumber.Parse(attributeValue.Value);
                        break;
                }
            }
        }
        #endregion // ReadBackgroundElement

        #region WriteBackgroundElement

        /// <summary>
        /// Writes the 'w:background' element using the specified parameters.
        /// </summary>
        /// <param name="partManager"></param>
        /// <param name="colorValue">The value of the color attribute.</param>
        /// <param name="themeColorValue">The value of the themeColor attribute.</param>
        /// <param name="themeTintValue">The value of the themeTint attribute.</param>
        /// <param name="themeShadeValue">The value of the themeShade attribute.</param>
        public static void WriteBackgroundElement(XmlPartManagerBase partManager,
            ST_HexColor? colorValue = null, ST_ThemeColor? themeColorValue = null,
            ST_UcharHexNumber? themeTintValue = null, ST_UcharHexNumber? themeShadeValue = null)
        {
            // Every attribute parameter is optional. A call with none of them writes an element
            // with no attributes.
            partManager.XmlWriteManager.WriteStartElement(
                background, "w");
            string strValue;
            if (colorValue != null)
            {
                // The nullable's Value is formatted directly because the null check has already
                // passed.
                strValue = colorValue.Value.ToString();
                partManager.XmlWriteManager.WriteAttribute(color, strValue);
            }
            if (themeColorValue != null)
            {
                // Theme colors go through GetEnumAttributeString, like every other enum value
                // written in this file.
                strValue = GetEnumAttributeString(themeColorValue.Value);
                partManager.XmlWriteManager.WriteAttribute(themeColor, strValue);
            }
            if (themeTintValue != null)
            {
                strValue = themeTintValue.Value.ToString();
                partManager.XmlWriteManager.WriteAttribute(themeTint, strValue);
            }
            if (themeShadeValue != null)
            {
                strValue = themeShadeValue.Value.ToString();
                partManager.XmlWriteManager.WriteAttribute(themeShade, strValue);
            }
        }
        #endregion // WriteBackgroundElement

        #region ReadBasedOnElement

        /// <summary>
        /// Reads the 'w:basedOn' element.
        /// </summary>
        /// <param name="partManager"></param>
        /// <param name="valValue">Receives the value of the val attribute.</param>
        public static void ReadBasedOnElement(XmlPartManagerBase partManager, out string valValue)
        {
            // Returns the val text, or null if the element has no val attribute.
            ReadCT_StringElement(partManager, basedOn, out valValue);
        }
        #endregion // ReadBasedOnElement
		#endregion
	}
}
