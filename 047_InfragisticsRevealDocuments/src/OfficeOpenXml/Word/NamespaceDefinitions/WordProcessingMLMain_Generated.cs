/*
 * Static helpers on the partial WordProcessingMLMain class read and write WordprocessingML
 * elements, from paragraph indentation through numbering instances, against one part manager. Most
 * Read methods start their out values at fixed defaults, walk
 * partManager.XmlReadManager.CurrentElementAttributes, resolve each attribute name with
 * GetStrictQualifiedName against partManager.DocumentManager, and overwrite the matching out
 * value. Most Write methods open the element through partManager.XmlWriteManager and then write
 * attributes onto it. Many Read/Write pairs only pass their element-name constant to shared CT_
 * helpers, so elements of the same content type are handled alike. The only state these methods
 * touch is the passed partManager's reader, writer and document manager.
 */
using System;
using System.Globalization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Word.NamespaceDefinitions
{
    internal sealed partial class WordProcessingMLMain : XmlNamespaceDefinitionBase
    {

        /// <summary>
        /// Writes the indentation element. Each of the eight measures is optional: a null argument
        /// leaves its attribute off, so a caller that sets only firstLineValue gets an element with
        /// one attribute. Twips and character-count forms are taken separately, and both forms can
        /// be written together.
        /// </summary>
        public static void WriteIndElement(XmlPartManagerBase partManager, ST_SignedTwipsMeasure? startValue, ST_DecimalNumber? startCharsValue, ST_SignedTwipsMeasure? endValue, ST_DecimalNumber? endCharsValue, ST_TwipsMeasure? hangingValue, ST_DecimalNumber? hangingCharsValue, ST_TwipsMeasure? firstLineValue, ST_DecimalNumber? firstLineCharsValue)
        {
            // Opens the element with the "w" prefix. No end tag is written here, so the attributes
            // below land on this element, and the caller carries on from the open element.
            partManager.XmlWriteManager.WriteStartElement(ind, "w");

            // One string is reused for every attribute, since each value is written right after it
            // is converted.
            string valueString;

            // -1 If the current element has a start attribute
            if (startValue != null)
            {
                // For a nullable that has a value, ToString returns the text of the wrapped value,
                // so the attribute carries the ST_SignedTwipsMeasure's own text form.
                valueString = startValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(start, valueString);
            }

            // -1 If the current element has a startChars attribute
            if (startCharsValue != null)
            {
                valueString = startCharsValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(startChars, valueString);
            }

            // -1 If the current element has a end attribute
            if (endValue != null)
            {
                valueString = endValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(end, valueString);
            }

            // -1 If the current element has a endChars attribute
            if (endCharsValue != null)
            {
                valueString = endCharsValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(endChars, valueString);
            }

            // -1 If the current element has a hanging attribute
            if (hangingValue != null)
            {
                valueString = hangingValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(hanging, valueString);
            }

            // -1 If the current element has a hangingChars attribute
            if (hangingCharsValue != null)
            {
                valueString = hangingCharsValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(hangingChars, valueString);
            }

            // -1 If the current element has a firstLine attribute
            if (firstLineValue != null)
            {
                valueString = firstLineValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(firstLine, valueString);
            }

            // -1 If the current element has a firstLineChars attribute
            if (firstLineCharsValue != null)
            {
                valueString = firstLineCharsValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(firstLineChars, valueString);
            }
        }

        #region Section 17.13.5.18
        /// <summary>
        /// Reads a tracked-insertion element's author, date and id. Any attribute that is absent
        /// leaves its out value null, which is why all three are reset first; C# also requires out
        /// values to be assigned on every path.
        /// </summary>
        public static void ReadInsElement(XmlPartManagerBase partManager, out string authorValue, out DateTime? dateValue, out string idValue)
        {
            authorValue = null;
            dateValue = null;
            idValue = null;

            // Read all attributes of the current element
            foreach (AttributeValue attributeItem in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // -1 Read author attribute
                // -1 Read date attribute
                // -1 Read id attribute
                QualifiedNameInfo attributeName = attributeItem.AttributeName;

                // The switch compares the strict qualified name, so a prefixed or aliased
                // attribute still matches its constant. Attributes matching no case are skipped,
                // and if a name occurs twice the last occurrence wins.
                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case author:
                        authorValue = attributeItem.Value;
                        break;
                    case date:
                        // DateTime.Parse with the invariant culture throws a FormatException on
                        // text it cannot read, so a malformed date stops the read instead of
                        // leaving dateValue null.
                        dateValue = DateTime.Parse(attributeItem.Value, CultureInfo.InvariantCulture);
                        break;
                    case id:
                        idValue = attributeItem.Value;
                        break;
                }
            }
        }

        /// <param name="dateValue">If null, then we are not writing date attribute.</param>
        public static void WriteInsElement(XmlPartManagerBase partManager, string authorValue, DateTime? dateValue, string idValue)
        {
            // -1 Write opening tag.
            partManager.XmlWriteManager.WriteStartElement(ins, "w");

            // -1 Write author attribute.
            string valueString = authorValue;
            // The author attribute is written on every call, whatever authorValue holds.
            partManager.XmlWriteManager.WriteAttribute(author, valueString);

            // -1 Write date attribute if there is one.
            if (dateValue.HasValue)
            {
                // The "s" format is the sortable pattern: date and time to whole seconds with a
                // 'T' separator, no fraction and no offset. ReadInsElement parses that text back
                // with the same invariant culture.
                valueString = dateValue.Value.ToString("s", CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(date, valueString);
            }

            // -1 Write id attribute.
            valueString = idValue;
            // Like author, id is written unconditionally and goes last, after the optional date.
            partManager.XmlWriteManager.WriteAttribute(id, valueString);
        }

        // Section 17.17.3.18
        public static void ReadInsideHElement(XmlPartManagerBase partManager, out ST_Border valValue, out ST_HexColor? colorValue, out ST_ThemeColor? themeColorValue, out ST_UcharHexNumber? themeTintValue, out ST_UcharHexNumber? themeShadeValue, out ST_EighthPointMeasure? szValue, out ST_PointMeasure? spaceValue, out bool? shadowValue, out bool? frameValue)
        {
            // Shares the border reader with the other border elements; only the element constant
            // and the Has24MembersOnly flag set here are specific to this call.
            ReadCT_BorderElement(partManager, insideH, out valValue, out colorValue, out themeColorValue, out themeTintValue, out themeShadeValue, out szValue, out spaceValue, out shadowValue, out frameValue, Has24MembersOnly: true);
        }

        public static void WriteInsideHElement(XmlPartManagerBase partManager, ST_Border valValue, ST_HexColor? colorValue, ST_ThemeColor? themeColorValue, ST_UcharHexNumber? themeTintValue, ST_UcharHexNumber? themeShadeValue, ST_EighthPointMeasure? szValue, ST_PointMeasure? spaceValue, bool? shadowValue, bool? frameValue)
        {
            // The write side passes the same nine values to the shared border writer, without the
            // Has24MembersOnly flag that the reader gets.
            WriteCT_BorderElement(partManager, insideH, valValue, colorValue, themeColorValue, themeTintValue, themeShadeValue, szValue, spaceValue, shadowValue, frameValue);
        }

        // Section 17.17.3.19
        public static void ReadInsideVElement(XmlPartManagerBase partManager, out ST_Border valValue, out ST_HexColor? colorValue, out ST_ThemeColor? themeColorValue, out ST_UcharHexNumber? themeTintValue, out ST_UcharHexNumber? themeShadeValue, out ST_EighthPointMeasure? szValue, out ST_PointMeasure? spaceValue, out bool? shadowValue, out bool? frameValue)
        {
            // Same as the horizontal inside border, but for the insideV constant.
            ReadCT_BorderElement(partManager, insideV, out valValue, out colorValue, out themeColorValue, out themeTintValue, out themeShadeValue, out szValue, out spaceValue, out shadowValue, out frameValue, Has24MembersOnly: true);
        }

        public static void WriteInsideVElement(XmlPartManagerBase partManager, ST_Border valValue, ST_HexColor? colorValue, ST_ThemeColor? themeColorValue, ST_UcharHexNumber? themeTintValue, ST_UcharHexNumber? themeShadeValue, ST_EighthPointMeasure? szValue, ST_PointMeasure? spaceValue, bool? shadowValue, bool? frameValue)
        {
            WriteCT_BorderElement(partManager, insideV, valValue, colorValue, themeColorValue, themeTintValue, themeShadeValue, szValue, spaceValue, shadowValue, frameValue);
        }

        // Section 17.16.13
        public static void ReadInstrTextElement(XmlPartManagerBase partManager, out string value)
        {
            // The instruction text is read through the shared text-element reader, so its content
            // comes back as one string.
            ReadCT_TextElement(partManager, instrText, out value);
        }

        public static void WriteInstrTextElement(XmlPartManagerBase partManager, string value, Action beforeWriteValueCallback = null)
        {
            // The optional callback is forwarded unchanged to the shared text writer; when omitted
            // it stays null.
            WriteCT_TextElement(partManager, instrText, value, beforeWriteValueCallback);
        }
        #endregion //Section 17.13.5.18

        #region Section 17.8.1.12
        public static void ReadIsLglElement(XmlPartManagerBase partManager, out bool valValue)
        {
            // On/off elements go through one shared reader that returns a plain bool.
            ReadCT_OnOffElement(partManager, isLgl, out valValue);
        }

        public static void WriteIsLglElement(XmlPartManagerBase partManager, bool valValue)
        {
            WriteCT_OnOffElement(partManager, isLgl, valValue);
        }
        #endregion //Section 17.8.1.12

        #region Section 17.3.1.13
        /// <summary>
        /// Two ReadJcElement overloads exist for the same jc element; the compiler picks one from
        /// the type of the caller's out variable, ST_Jc for paragraphs or ST_JcTable for tables.
        /// </summary>
        public static void ReadJcElement(XmlPartManagerBase partManager, out ST_Jc valValue)
        {
            // When no val attribute is present the result stays ST_Jc.start.
            valValue = ST_Jc.start;

            // Read all attributes of the current element
            foreach (AttributeValue attributeItem in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // -1 Read the val attribute.
                QualifiedNameInfo attributeName = attributeItem.AttributeName;

                // The strict name is compared against the val constant; every other attribute is
                // ignored.
                string attributeNameStrict = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

                // val attribute
                if (attributeNameStrict == val)
                {
                    // Parse ST_Jc enum.
                    valValue = ParseST_JcText(attributeItem.Value, valValue, partManager);
                }
            }
        }

        public static void WriteJcElement(XmlPartManagerBase partManager, ST_Jc valValue)
        {
            // Paragraph justification is written under the same jc element name as the table
            // overload; only the enum-to-text conversion differs.
            partManager.XmlWriteManager.WriteStartElement(jc, "w");

            // Write attributes
            // -1 val
            string valueString = GetST_JcText(partManager, valValue);
            // GetST_JcText receives the part manager as well as the value, so the text it returns
            // can depend on the part manager and not only on the enum value.
            partManager.XmlWriteManager.WriteAttribute(val, valueString);
        }
        #endregion //Section 17.3.1.13

        #region Section 17.4.29
        /// <summary>
        /// Table-justification overload of the jc reader; the only changes are the enum type, its
        /// parser and its default.
        /// </summary>
        public static void ReadJcElement(XmlPartManagerBase partManager, out ST_JcTable valValue)
        {
            // The table default is center, unlike the paragraph overload's start.
            valValue = ST_JcTable.center;

            // Read all attributes of the current element
            foreach (AttributeValue attributeItem in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // -1 Read the val attribute.
                QualifiedNameInfo attributeName = attributeItem.AttributeName;

                string attributeNameStrict = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

                // val attribute
                if (attributeNameStrict == val)
                {
                    // Parse ST_JcTable enum.
                    valValue = ParseST_JcTableText(attributeItem.Value, valValue, partManager);
                }
            }
        }

        /// <summary>
        /// Writes jc for tables; the overload is chosen by the ST_JcTable argument type.
        /// </summary>
        public static void WriteJcElement(XmlPartManagerBase partManager, ST_JcTable valValue)
        {
            partManager.XmlWriteManager.WriteStartElement(jc, "w");

            // Write attributes
            // -1 val
            string valueString = GetST_JcTableText(partManager, valValue);
            // The val text comes from GetST_JcTableText, which also receives the part manager.
            partManager.XmlWriteManager.WriteAttribute(val, valueString);
        }
        #endregion //Section 17.4.29

        #region Section 17.3.1.15
        public static void ReadKeepLinesElement(XmlPartManagerBase partManager, out bool valValue)
        {
            ReadCT_OnOffElement(partManager, keepLines, out valValue);
        }

        public static void WriteKeepLinesElement(XmlPartManagerBase partManager, bool valValue)
        {
            WriteCT_OnOffElement(partManager, keepLines, valValue);
        }
        #endregion //Section 17.3.1.15

        #region Section 17.3.1.16
        public static void ReadKeepNextElement(XmlPartManagerBase partManager, out bool valValue)
        {
            ReadCT_OnOffElement(partManager, keepNext, out valValue);
        }

        public static void WriteKeepNextElement(XmlPartManagerBase partManager, bool valValue)
        {
            WriteCT_OnOffElement(partManager, keepNext, valValue);
        }
        #endregion //Section 17.3.1.16

        #region Section 17.3.2.17
        public static void ReadKernElement(XmlPartManagerBase partManager, out ST_HpsMeasure valValue)
        {
            // Kerning is a half-point measure, read through the shared half-point reader into a
            // single ST_HpsMeasure.
            ReadCT_HpsMeasureElement(partManager, kern, out valValue);
        }

        public static void WriteKernElement(XmlPartManagerBase partManager, ST_HpsMeasure valValue)
        {
            WriteCT_HpsMeasureElement(partManager, kern, valValue);
        }
        #endregion //Section 17.3.2.17

        #region Section 17.3.2.20
        public static void ReadLangElement(XmlPartManagerBase partManager, out string valValue, out string eastAsiaValue, out string bidiValue)
        {
            // Three language values come back separately: the main one, the East Asian one and the
            // bidirectional one.
            ReadCT_LanguageElement(partManager, lang, out valValue, out eastAsiaValue, out bidiValue);
        }

        public static void WriteLangElement(XmlPartManagerBase partManager, string valValue, string eastAsiaValue, string bidiValue)
        {
            WriteCT_LanguageElement(partManager, lang, valValue, eastAsiaValue, bidiValue);
        }
        #endregion //Section 17.3.2.20

        #region Section 17.4.38
        public static void ReadLeftElement(XmlPartManagerBase partManager, out ST_Border valValue, out ST_HexColor? colorValue, out ST_ThemeColor? themeColorValue, out ST_UcharHexNumber? themeTintValue, out ST_UcharHexNumber? themeShadeValue, out ST_EighthPointMeasure? szValue, out ST_PointMeasure? spaceValue, out bool? shadowValue, out bool? frameValue)
        {
            // Uses the same shared border reader and flag as the inside borders, only with the
            // left constant.
            ReadCT_BorderElement(partManager, left, out valValue, out colorValue, out themeColorValue, out themeTintValue, out themeShadeValue, out szValue, out spaceValue, out shadowValue, out frameValue, Has24MembersOnly: true);
        }

        public static void WriteLeftElement(XmlPartManagerBase partManager, ST_Border valValue, ST_HexColor? colorValue, ST_ThemeColor? themeColorValue, ST_UcharHexNumber? themeTintValue, ST_UcharHexNumber? themeShadeValue, ST_EighthPointMeasure? szValue, ST_PointMeasure? spaceValue, bool? shadowValue, bool? frameValue)
        {
            WriteCT_BorderElement(partManager, left, valValue, colorValue, themeColorValue, themeTintValue, themeShadeValue, szValue, spaceValue, shadowValue, frameValue);
        }
        #endregion //Section 17.4.38

        #region Section 17.15.1.80
        public static void ReadLinkElement(XmlPartManagerBase partManager, out string valValue)
        {
            // A single string value, read through the shared string-element reader.
            ReadCT_StringElement(partManager, link, out valValue);
        }

        public static void WriteLinkElement(XmlPartManagerBase partManager, string valValue)
        {
            WriteCT_StringElement(partManager, link, valValue);
        }
        #endregion //Section 17.15.1.80

        #region Section 17.18.49
        public static void ReadLockedElement(XmlPartManagerBase partManager, out bool valValue)
        {
            ReadCT_OnOffElement(partManager, locked, out valValue);
        }

        public static void WriteLockedElement(XmlPartManagerBase partManager, bool valValue)
        {
            WriteCT_OnOffElement(partManager, locked, valValue);
        }
        #endregion //Section 17.18.49

        #region Section 17.9.7
        /// <summary>
        /// Reads a numbering level's index plus its optional tplc and tentative values.
        /// </summary>
        public static void ReadLvlElement(XmlPartManagerBase partManager, out ST_DecimalNumber ilvlValue, out ST_LongHexNumber? tplcValue, out bool? tentativeValue)
        {
            // ilvl starts at ST_DecimalNumber.Empty, and tplc and tentative start at null, so a
            // missing attribute can be told apart from one that was present.
            ilvlValue = ST_DecimalNumber.Empty;
            tplcValue = null;
            tentativeValue = null;

            // Read all attributes of the current element
            foreach (AttributeValue attributeItem in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // -1 Read attribute ilvl
                // -1 Read attribute tplc
                // -1 Read attribute tentative
                QualifiedNameInfo attributeName = attributeItem.AttributeName;

                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case ilvl:
                        ilvlValue = ST_DecimalNumber.Parse(attributeItem.Value);
                        break;
                    case tplc:
                        tplcValue = ST_LongHexNumber.Parse(attributeItem.Value); // ST_LongHexNumber is arbitrary binary data represented as hex numbers from 0-9 and A-F (0-15 value).
                        break;
                    case tentative:
                        // tentative goes through ST_OnOff.ParseBool, the same on/off parsing used
                        // for the null attribute of lvlText.
                        tentativeValue = ST_OnOff.ParseBool(attributeItem.Value);
                        break;
                }
            }
        }

        /// <param name="tplcValue">If null, then tplc attribute is not written</param>
        /// <param name="tentativeValue">If null, then tentative attribute is not written</param>
        public static void WriteLvlElement(XmlPartManagerBase partManager, ST_DecimalNumber ilvlValue, ST_LongHexNumber? tplcValue = null, bool? tentativeValue = null)
        {
            // Opens the level element; its children are written by the caller after these
            // attributes.
            partManager.XmlWriteManager.WriteStartElement(lvl, "w");

            // Write attributes
            // -1 ilvl
            string valueString = ilvlValue.ToString();
            // ilvl is always written, while the other two attributes depend on HasValue.
            partManager.XmlWriteManager.WriteAttribute(ilvl, valueString);

            // -1 tplc
            if (tplcValue.HasValue)
            {
                // tplcValue has a value here, so the nullable's ToString returns the
                // ST_LongHexNumber's own text.
                valueString = tplcValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(tplc, valueString);
            }

            // -1 tentative
            if (tentativeValue.HasValue)
            {
                // ST_OnOff.ToString turns the bool back into on/off text, mirroring ParseBool on
                // the read side.
                valueString = ST_OnOff.ToString(tentativeValue.Value);
                partManager.XmlWriteManager.WriteAttribute(tentative, valueString);
            }
        }
        #endregion //Section 17.9.7

        #region Section 17.9.8
        /// <summary>
        /// Same parsing as the paragraph ReadJcElement overload, including the start default; only
        /// the element it is applied to differs.
        /// </summary>
        public static void ReadLvlJcElement(XmlPartManagerBase partManager, out ST_Jc valValue)
        {
            valValue = ST_Jc.start;

            // Read all attributes of the current element
            foreach (AttributeValue attributeItem in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // -1 Read the val attribute.
                QualifiedNameInfo attributeName = attributeItem.AttributeName;

                string attributeNameStrict = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

                // val attribute
                if (attributeNameStrict == val)
                {
                    // Parse ST_Jc enum.
                    valValue = ParseST_JcText(attributeItem.Value, valValue, partManager);
                }
            }
        }

        public static void WriteLvlJcElement(XmlPartManagerBase partManager, ST_Jc valValue)
        {
            // Writes lvlJc, which uses the paragraph ST_Jc values and text conversion.
            partManager.XmlWriteManager.WriteStartElement(lvlJc, "w");

            // Write attributes
            // -1 val
            string valueString = GetST_JcText(partManager, valValue);
            partManager.XmlWriteManager.WriteAttribute(val, valueString);
        }
        #endregion //Section 17.9.8

        #region Section 17.9.9
        /// <summary>
        /// Reads the level number from a level override; only ilvl is looked at.
        /// </summary>
        public static void ReadLvlOverrideElement(XmlPartManagerBase partManager, out ST_DecimalNumber ilvlValue)
        {
            // ilvl stays ST_DecimalNumber.Empty if the attribute is missing.
            ilvlValue = ST_DecimalNumber.Empty;

            // Read all attributes of the current element
            foreach (AttributeValue attributeItem in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // -1 Read attribute ilvl
                QualifiedNameInfo attributeName = attributeItem.AttributeName;

                string attributeNameStrict = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

                // ilvl attribute
                if (attributeNameStrict == ilvl)
                {
                    // The value is parsed with ST_DecimalNumber.Parse; if ilvl appears twice, the
                    // last one wins.
                    ilvlValue = ST_DecimalNumber.Parse(attributeItem.Value);
                }
            }
        }

        public static void WriteLvlOverrideElement(XmlPartManagerBase partManager, ST_DecimalNumber ilvlValue)
        {
            partManager.XmlWriteManager.WriteStartElement(lvlOverride, "w");

            // Write attributes
            // -1 ilvl
            string valueString = ilvlValue.ToString();
            // ilvl is written on every call.
            partManager.XmlWriteManager.WriteAttribute(ilvl, valueString);
        }
        #endregion //Section 17.9.9

        #region Section 17.9.10
        public static void ReadLvlRestartElement(XmlPartManagerBase partManager, out ST_DecimalNumber valValue)
        {
            // The level restart value is a decimal number read through the shared decimal-number
            // reader.
            ReadCT_DecimalNumberElement(partManager, lvlRestart, out valValue);
        }

        public static void WriteLvlRestartElement(XmlPartManagerBase partManager, ST_DecimalNumber valValue)
        {
            WriteCT_DecimalNumberElement(partManager, lvlRestart, valValue);
        }
        #endregion //Section 17.9.10

        #region Section 17.9.11
        /// <summary>
        /// Reads level text, where a true null attribute means the text is null no matter what val
        /// holds.
        /// </summary>
        public static void ReadLvlTextElement(XmlPartManagerBase partManager, out string valValue)
        {
            // The null flag is only gathered inside the loop and applied after it, so the result
            // does not depend on attribute order.
            bool nullAttrInterpret = false;

            valValue = null;

            // Read all attributes of the current element
            foreach (AttributeValue attributeItem in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // -1 Read the val attribute.
                //      NOTE: This is a string value.
                // -1 Read null
                QualifiedNameInfo attributeName = attributeItem.AttributeName;

                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case val:
                        valValue = attributeItem.Value;
                        break;
                    case _null:
                        nullAttrInterpret = ST_OnOff.ParseBool(attributeItem.Value);
                        break;
                }
            }

            // Applied after all attributes are read. With val and a true null both present,
            // valValue ends up null even if val came last.
            if (nullAttrInterpret)
            {
                valValue = null;
            }
        }

        /// <summary>
        /// Writes either val or a true null attribute, never both, so a null argument comes back as
        /// null from ReadLvlTextElement.
        /// </summary>
        public static void WriteLvlTextElement(XmlPartManagerBase partManager, string valValue)
        {
            partManager.XmlWriteManager.WriteStartElement(lvlText, "w");

            // Write attributes
            // -1 val
            // -1 null
            if (valValue == null)
            {
                // The on/off text for true is taken from ST_OnOff.True, so it matches what
                // ParseBool reads back as true.
                string valueString = ST_OnOff.True.ToString();
                partManager.XmlWriteManager.WriteAttribute(_null, valueString);
            }
            else
            {
                // A non-null string is written as is, with no conversion.
                partManager.XmlWriteManager.WriteAttribute(val, valValue);
            }
        }
        #endregion //Section 17.9.11

        #region Section 17.3.1.31
        public static void ReadMirrorIndentsElement(XmlPartManagerBase partManager, out bool valValue)
        {
            ReadCT_OnOffElement(partManager, mirrorIndents, out valValue);
        }

        public static void WriteMirrorIndentsElement(XmlPartManagerBase partManager, bool valValue)
        {
            WriteCT_OnOffElement(partManager, mirrorIndents, valValue);
        }
        #endregion //Section 17.3.1.31

        #region Section 17.9.14
        /// <summary>
        /// Reads the numbering kind through the generic enum parser, not a type-specific one.
        /// </summary>
        public static void ReadMultiLevelTypeElement(XmlPartManagerBase partManager, out ST_MultiLevelType multiLevelTypeValue)
        {
            // When no val attribute is present the result stays multilevel.
            multiLevelTypeValue = ST_MultiLevelType.multilevel;

            // Read all attributes of the current element
            foreach (AttributeValue attributeItem in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // -1 Read the val attribute.
                QualifiedNameInfo attributeName = attributeItem.AttributeName;

                string attributeNameStrict = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

                // val attribute
                if (attributeNameStrict == val)
                {
                    // The current value is passed to the generic parser along with the attribute
                    // text.
                    multiLevelTypeValue = ParseAttributeEnumValue<ST_MultiLevelType>(attributeItem.Value, multiLevelTypeValue);
                }
            }
        }

        public static void WriteMultiLevelTypeElement(XmlPartManagerBase partManager, ST_MultiLevelType multiLevelTypeValue)
        {
            // This start-element call takes only the element constant, with no prefix argument.
            partManager.XmlWriteManager.WriteStartElement(multiLevelType);

            // The generic enum-to-text helper is the write-side match for ParseAttributeEnumValue
            // above.
            string valueString = GetEnumAttributeString<ST_MultiLevelType>(multiLevelTypeValue);
            partManager.XmlWriteManager.WriteAttribute(val, valueString);
        }
        #endregion //Section 17.9.14

        #region Section 17.15.1.81
        public static void ReadNameElement(XmlPartManagerBase partManager, out string valValue)
        {
            ReadCT_StringElement(partManager, name, out valValue);
        }

        public static void WriteNameElement(XmlPartManagerBase partManager, string valValue)
        {
            WriteCT_StringElement(partManager, name, valValue);
        }
        #endregion //Section 17.15.1.81

        #region Section 17.18.54
        public static void ReadNextElement(XmlPartManagerBase partManager, out string valValue)
        {
            ReadCT_StringElement(partManager, next, out valValue);
        }

        public static void WriteNextElement(XmlPartManagerBase partManager, string valValue)
        {
            WriteCT_StringElement(partManager, next, valValue);
        }
        #endregion //Section 17.18.54

        #region Section 17.3.2.21
        public static void ReadNoProofElement(XmlPartManagerBase partManager, out bool valValue)
        {
            ReadCT_OnOffElement(partManager, noProof, out valValue);
        }

        public static void WriteNoProofElement(XmlPartManagerBase partManager, bool valValue)
        {
            WriteCT_OnOffElement(partManager, noProof, valValue);
        }
        #endregion //Section 17.3.2.21

        #region Section 17.4.34
        public static void ReadNoWrapElement(XmlPartManagerBase partManager, out bool valValue)
        {
            ReadCT_OnOffElement(partManager, noWrap, out valValue);
        }

        public static void WriteNoWrapElement(XmlPartManagerBase partManager, bool valValue)
        {
            WriteCT_OnOffElement(partManager, noWrap, valValue);
        }
        #endregion //Section 17.4.34

        #region Section 17.9.16
        /// <summary>
        /// Because of the Conditional attribute, calls to this method are kept only when the
        /// calling code is built with DEBUG defined. It fills in no out values; it only resolves
        /// each attribute's strict name.
        /// </summary>
        [System.Diagnostics.Conditional("DEBUG")]
        public static void ReadNumberingElement(XmlPartManagerBase partManager)
        {
            // Read all attributes of the current element
            foreach (AttributeValue attributeItem in partManager.XmlReadManager.CurrentElementAttributes)
            {
                attributeItem.AttributeName.GetStrictQualifiedName(partManager.DocumentManager);
            }
        }

        public static void WriteNumberingElement(XmlPartManagerBase partManager)
        {
            // Opens the numbering root. The namespace declarations that follow become attributes
            // of this element, so they have to come straight after it, before any child is
            // written. The main namespace is declared with a prefix and IGOfficeExtensions as the
            // default namespace.
            partManager.XmlWriteManager.WriteStartElement(numbering, "w");

            #region Write namespaces
            {
                // Write this main namespace.
                partManager.XmlWriteManager.WriteNamespaceDeclaration(WordProcessingMLMain.Instance, isDefaultNamespace: false);

                // Write additional standard namespaces.
                // IGOfficeExtensions
                partManager.XmlWriteManager.WriteNamespaceDeclaration(IGOfficeExtensions.Instance, isDefaultNamespace: true);
            }
            #endregion //Write namespaces
        }
        #endregion //Section 17.9.16

        #region Section 17.9.17
        /// <summary>
        /// Reads the numbering instance id from numId; other attributes are ignored.
        /// </summary>
        public static void ReadNumElement(XmlPartManagerBase partManager, out ST_DecimalNumber numIdValue)
        {
            // numId stays ST_DecimalNumber.Empty when the attribute is absent.
            numIdValue = ST_DecimalNumber.Empty;

            // Read all attributes of the current element
            foreach (AttributeValue attributeItem in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // -1 Read attributes from w namespace: numId
                QualifiedNameInfo attributeName = attributeItem.AttributeName;

                string attributeNameStrict = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

                // numId attribute
                if (attributeNameStrict == numId)
                {
                    // Parsed with ST_DecimalNumber.Parse; a repeated numId leaves the last value.
                    numIdValue = ST_DecimalNumber.Parse(attributeItem.Value);
                }
            }
        }

        /// <summary>
        /// Opens num and writes its id; the children are written by the caller.
        /// </summary>
        public static void WriteNumElement(XmlPartManagerBase partManager, ST_DecimalNumber numIdValue)
        {
            partManager.XmlWriteManager.WriteStartElement(num, "w");

            // Write attributes
            // -1 numId
            string valueString = numIdValue.ToString();
            // numId is written on every call, matching the single attribute ReadNumElement looks
            // for.
            partManager.XmlWriteManager.WriteAttribute(numId, valueString);
        }
        #endregion //Section 17.9.17
    }
}
