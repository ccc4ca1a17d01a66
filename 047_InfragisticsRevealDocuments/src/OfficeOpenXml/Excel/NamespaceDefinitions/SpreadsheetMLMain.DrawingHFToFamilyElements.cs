/*
 * Reads and writes the attributes of a run of SpreadsheetML elements, from drawingHF through
 * family, as static members of the partial SpreadsheetMLMain. Most Read methods walk the current
 * element's attributes from the part manager's XmlReadManager. They convert each name to its
 * strict qualified form through GetStrictQualifiedName and the document manager, then copy
 * matching values into out parameters, leaving absent ones null or at a default. Most Write
 * methods start the element on the XmlWriteManager and then write its attributes, skipping null
 * optional ones, so a value read as null is not written back. The end, evenFooter, evenHeader and
 * extend pairs only forward to shared helpers in XmlNamespaceDefinitionBase with their own element
 * name. Numbers go through the invariant culture in both directions, so attribute text does not
 * depend on the machine's locale.
 */
namespace Infragistics.Reveal.Documents.OfficeOpenXml.Excel.NamespaceDefinitions
{
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
    using System;
    using System.Diagnostics;
    using System.Globalization;

    /// <summary>
    /// Strict: http://purl.oclc.org/ooxml/spreadsheetml/main (since: 2005 ECMA-376 Edition, last version: 2013 ECMA-376 Edition)
    /// Transitional: http://schemas.openxmlformats.org/spreadsheetml/2006/main
    /// </summary>
    internal sealed partial class SpreadsheetMLMain : XmlNamespaceDefinitionBase
    {
        #region Methods

        #region Non-Modifiable Schema Element Methods

        #region Strict

        #region drawingHF

        /// <summary>
        /// Reads an element named qualified as drawingHF in the schema namespace http://purl.oclc.org/ooxml/spreadsheetml/main.
        /// </summary>
        public static void ReadDrawingHFElement(XmlPartManagerBase partManager, out string idValue, out uint? lhoValue, out uint? lheValue, out uint? lhfValue, out uint? choValue, out uint? cheValue, out uint? chfValue, out uint? rhoValue, out uint? rheValue, out uint? rhfValue, out uint? lfoValue, out uint? lfeValue, out uint? lffValue, out uint? cfoValue, out uint? cfeValue, out uint? cffValue, out uint? rfoValue, out uint? rfeValue, out uint? rffValue)
        {
            // Every out parameter must be assigned before the method returns. Starting all of them
            // at null means an attribute missing from the element comes back as null, and
            // WriteDrawingHFElement then omits it, so absence survives a read followed by a write.
            idValue = null;
            lhoValue = null;
            lheValue = null;
            lhfValue = null;
            choValue = null;
            cheValue = null;
            chfValue = null;
            rhoValue = null;
            rheValue = null;
            rhfValue = null;
            lfoValue = null;
            lfeValue = null;
            lffValue = null;
            cfoValue = null;
            cfeValue = null;
            cffValue = null;
            rfoValue = null;
            rfeValue = null;
            rffValue = null;

            // Attributes are visited in the order the read manager gives them. A name that matches
            // no case is skipped silently, and if the same name arrived twice the later value
            // would overwrite the earlier one.
            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attributeQName = attribute.AttributeName;

                // The cases are strict-namespace constants, so each attribute's name is first
                // converted to its strict qualified form with the help of the document manager;
                // comparing the raw name would miss attributes written in the other namespace form
                // the class summary lists.
                switch (attributeQName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    // The relationship id is matched against a literal qualified name and kept as
                    // the raw attribute string, with no parsing, trimming or lookup of the
                    // relationship it names.
                    case "http://purl.oclc.org/ooxml/officeDocument/relationships/id": idValue = attribute.Value; break;
                    case SpreadsheetMLMain.lho_Attribute:// "lho":
                        // UInt32.Parse with the invariant culture turns "3" into 3. A negative or
                        // too-large value throws OverflowException and non-numeric text throws
                        // FormatException; nothing here catches either, so one bad attribute ends
                        // the whole read. The seventeen cases below follow the same pattern.
                        lhoValue = UInt32.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;
                    case SpreadsheetMLMain.lhe_Attribute:// "lhe":
                        lheValue = UInt32.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;
                    case SpreadsheetMLMain.lhf_Attribute:// "lhf":
                        lhfValue = UInt32.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;
                    case SpreadsheetMLMain.cho_Attribute:// "cho":
                        choValue = UInt32.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;
                    case SpreadsheetMLMain.che_Attribute:// "che":
                        cheValue = UInt32.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;
                    case SpreadsheetMLMain.chf_Attribute:// "chf":
                        chfValue = UInt32.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;
                    case SpreadsheetMLMain.rho_Attribute:// "rho":
                        rhoValue = UInt32.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;
                    case SpreadsheetMLMain.rhe_Attribute:// "rhe":
                        rheValue = UInt32.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;
                    case SpreadsheetMLMain.rhf_Attribute:// "rhf":
                        rhfValue = UInt32.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;
                    case SpreadsheetMLMain.lfo_Attribute:// "lfo":
                        lfoValue = UInt32.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;
                    case SpreadsheetMLMain.lfe_Attribute:// "lfe":
                        lfeValue = UInt32.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;
                    case SpreadsheetMLMain.lff_Attribute:// "lff":
                        lffValue = UInt32.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;
                    case SpreadsheetMLMain.cfo_Attribute:// "cfo":
                        cfoValue = UInt32.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;
                    case SpreadsheetMLMain.cfe_Attribute:// "cfe":
                        cfeValue = UInt32.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;
                    case SpreadsheetMLMain.cff_Attribute:// "cff":
                        cffValue = UInt32.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;
                    case SpreadsheetMLMain.rfo_Attribute:// "rfo":
                        rfoValue = UInt32.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;
                    case SpreadsheetMLMain.rfe_Attribute:// "rfe":
                        rfeValue = UInt32.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;
                    case SpreadsheetMLMain.rff_Attribute:// "rff":
                        rffValue = UInt32.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;
                }
            }
        }
        /// <summary>
        /// Writes an element named qualified as drawingHF in the schema namespace http://purl.oclc.org/ooxml/spreadsheetml/main.
        /// </summary>
        public static void WriteDrawingHFElement(XmlPartManagerBase partManager, string idValue, uint? lhoValue = null, uint? lheValue = null, uint? lhfValue = null, uint? choValue = null, uint? cheValue = null, uint? chfValue = null, uint? rhoValue = null, uint? rheValue = null, uint? rhfValue = null, uint? lfoValue = null, uint? lfeValue = null, uint? lffValue = null, uint? cfoValue = null, uint? cfeValue = null, uint? cffValue = null, uint? rfoValue = null, uint? rfeValue = null, uint? rffValue = null)
        {
            // One buffer string is reused for every attribute; each value is formatted into it
            // just before its WriteAttribute call, so its contents only matter between those two
            // lines.
            string attributeValue;
            // The start element has to be written before any attribute, since attributes go onto
            // the element most recently started. This method writes no end tag itself.
            partManager.XmlWriteManager.WriteStartElement(SpreadsheetMLMain.drawingHF);

            attributeValue = idValue;
            // The id attribute is written with no null check, whatever idValue holds. Only the
            // eighteen numeric attributes below are optional.
            partManager.XmlWriteManager.WriteAttribute("http://purl.oclc.org/ooxml/officeDocument/relationships/id", attributeValue);
            // Each optional number is written only when it has a value, in the fixed order of the
            // parameter list. For lhoValue of 3 the attribute text is "3", the invariant form that
            // ReadDrawingHFElement parses back to 3. A value of 0 is still written, because only
            // null is skipped.
            if (lhoValue != null)
            {
                attributeValue = lhoValue.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.lho_Attribute, attributeValue);
            }

            if (lheValue != null)
            {
                attributeValue = lheValue.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.lhe_Attribute, attributeValue);
            }

            if (lhfValue != null)
            {
                attributeValue = lhfValue.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.lhf_Attribute, attributeValue);
            }

            if (choValue != null)
            {
                attributeValue = choValue.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.cho_Attribute, attributeValue);
            }

            if (cheValue != null)
            {
                attributeValue = cheValue.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.che_Attribute, attributeValue);
            }

            if (chfValue != null)
            {
                attributeValue = chfValue.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.chf_Attribute, attributeValue);
            }

            if (rhoValue != null)
            {
                attributeValue = rhoValue.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.rho_Attribute, attributeValue);
            }

            if (rheValue != null)
            {
                attributeValue = rheValue.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.rhe_Attribute, attributeValue);
            }

            if (rhfValue != null)
            {
                attributeValue = rhfValue.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.rhf_Attribute, attributeValue);
            }

            // The remaining blocks repeat the same null check and invariant formatting, each for
            // its own attribute constant; reordering them changes only the attribute order in the
            // output.
            if (lfoValue != null)
            {
                attributeValue = lfoValue.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.lfo_Attribute, attributeValue);
            }

            if (lfeValue != null)
            {
                attributeValue = lfeValue.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.lfe_Attribute, attributeValue);
            }

            if (lffValue != null)
            {
                attributeValue = lffValue.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.lff_Attribute, attributeValue);
            }

            if (cfoValue != null)
            {
                attributeValue = cfoValue.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.cfo_Attribute, attributeValue);
            }

            if (cfeValue != null)
            {
                attributeValue = cfeValue.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.cfe_Attribute, attributeValue);
            }

            if (cffValue != null)
            {
                attributeValue = cffValue.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.cff_Attribute, attributeValue);
            }

            if (rfoValue != null)
            {
                attributeValue = rfoValue.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.rfo_Attribute, attributeValue);
            }

            if (rfeValue != null)
            {
                attributeValue = rfeValue.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.rfe_Attribute, attributeValue);
            }

            if (rffValue != null)
            {
                attributeValue = rffValue.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.rff_Attribute, attributeValue);
            }
        }

        #endregion

        #region dxf

        /// <summary>
        /// Reads an element named qualified as dxf in the schema namespace http://purl.oclc.org/ooxml/spreadsheetml/main.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadDxfElement(XmlPartManagerBase partManager, string strictElementName = SpreadsheetMLMain.dxf)
        {
            // Marked Conditional("DEBUG"), so the compiler removes calls to this method unless
            // DEBUG is defined. The loop passes each attribute name through GetStrictQualifiedName
            // and stores nothing, and the method has no out values.
            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attributeQName = attribute.AttributeName;

                attributeQName.GetStrictQualifiedName(partManager.DocumentManager);
            }
        }
        /// <summary>
        /// Writes an element named qualified as dxf in the schema namespace http://purl.oclc.org/ooxml/spreadsheetml/main.
        /// </summary>
        public static void WriteDxfElement(XmlPartManagerBase partManager, string strictElementName = SpreadsheetMLMain.dxf)
        {
            // strictElementName defaults to dxf, but a caller can pass another name to start a
            // different element with the same attribute-free shape through this method.
            partManager.XmlWriteManager.WriteStartElement(strictElementName);
        }

        #endregion

        #region dxfs

        /// <summary>
        /// Reads an element named qualified as dxfs in the schema namespace http://purl.oclc.org/ooxml/spreadsheetml/main.
        /// </summary>
        public static void ReadDxfsElement(XmlPartManagerBase partManager, out uint? countValue)
        {
            // count stays null when the attribute is absent, so WriteDxfsElement omits it on a
            // round trip. An explicit "0" parses to 0 and is written back, unlike null.
            countValue = null;

            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attributeQName = attribute.AttributeName;

                switch (attributeQName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case SpreadsheetMLMain.count_Attribute:// "count":
                        // A count that does not fit in a uint, such as "-1", throws
                        // OverflowException and ends the read.
                        countValue = UInt32.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;
                }
            }
        }
        /// <summary>
        /// Writes an element named qualified as dxfs in the schema namespace http://purl.oclc.org/ooxml/spreadsheetml/main.
        /// </summary>
        public static void WriteDxfsElement(XmlPartManagerBase partManager, uint? countValue = null)
        {
            partManager.XmlWriteManager.WriteStartElement(SpreadsheetMLMain.dxfs);

            // A count of 0 is still written, since only null is skipped here.
            if (countValue != null)
            {
                var attributeValue = countValue.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.count_Attribute, attributeValue);
            }
        }

        #endregion

        #region dynamicFilter

        /// <summary>
        /// Reads an element named qualified as dynamicFilter in the schema namespace http://purl.oclc.org/ooxml/spreadsheetml/main.
        /// </summary>
        public static void ReadDynamicFilterElement(XmlPartManagerBase partManager, out ST_DynamicFilterType typeValue, out double? valValue, out double? maxValValue)
        {
            // _null is the value that stays when the element has no type attribute.
            // ParseAttributeEnumValue receives the current value alongside the text.
            typeValue = ST_DynamicFilterType._null;
            valValue = null;
            maxValValue = null;

            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attributeQName = attribute.AttributeName;

                switch (attributeQName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case SpreadsheetMLMain.type_Attribute:// "type":
                        typeValue = ParseAttributeEnumValue(attribute.Value, typeValue);
                        break;
                    // val and maxVal are parsed with Double.Parse under the invariant culture, so
                    // "1.5" reads as 1.5 on any machine locale. Unparsable text throws
                    // FormatException and ends the read.
                    case val_Attribute:
                        valValue = Double.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;
                    case maxVal_Attribute:// "maxVal":
                        maxValValue = Double.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;
                }
            }
        }
        /// <summary>
        /// Writes an element named qualified as dynamicFilter in the schema namespace http://purl.oclc.org/ooxml/spreadsheetml/main.
        /// </summary>
        public static void WriteDynamicFilterElement(XmlPartManagerBase partManager, ST_DynamicFilterType typeValue, double? valValue = null, double? maxValValue = null)
        {
            string attributeValue;
            partManager.XmlWriteManager.WriteStartElement(SpreadsheetMLMain.dynamicFilter);

            // The type attribute is written unconditionally, whatever typeValue holds;
            // GetEnumAttributeString supplies its text.
            attributeValue = GetEnumAttributeString(typeValue);
            partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.type_Attribute, attributeValue);
            if (valValue != null)
            {
                // The "R" round-trip format keeps enough digits for Double.Parse in
                // ReadDynamicFilterElement to restore the identical double. For example, 1.0/3
                // written here reads back equal to 1.0/3.
                attributeValue = valValue.Value.ToString("R", CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.val_Attribute, attributeValue);
            }

            if (maxValValue != null)
            {
                attributeValue = maxValValue.Value.ToString("R", CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.maxVal_Attribute, attributeValue);
            }
        }
        /// <summary>
        /// Reads an element named qualified as dynamicFilter in the schema namespace http://purl.oclc.org/ooxml/spreadsheetml/main.
        /// </summary>
        public static void ReadDynamicFilterElement(XmlPartManagerBase partManager, out ST_DynamicFilterType typeValue, out double? valValue, out DateTime? valIsoValue, out DateTime? maxValIsoValue)
        {
            // This overload differs from the one above by reading valIso and maxValIso as DateTime
            // values instead of maxVal. The overload used is chosen by the out parameter types at
            // the call site, and a maxVal attribute on the element is ignored by this one.
            typeValue = ST_DynamicFilterType._null;
            valValue = null;
            valIsoValue = null;
            maxValIsoValue = null;

            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attributeQName = attribute.AttributeName;

                switch (attributeQName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case SpreadsheetMLMain.type_Attribute:// "type":
                        typeValue = ParseAttributeEnumValue(attribute.Value, typeValue);
                        break;
                    case val_Attribute:
                        valValue = Double.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;
                    case valIso_Attribute:// "valIso":
                        // DateTime.Parse with the invariant culture accepts both ISO 8601 text, as
                        // WriteDynamicFilterElement produces, and the invariant general pattern. A
                        // value it cannot parse throws FormatException and stops the read.
                        valIsoValue = DateTime.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;
                    case maxValIso_Attribute:// "maxValIso":
                        maxValIsoValue = DateTime.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;
                }
            }
        }
        /// <summary>
        /// Writes an element named qualified as dynamicFilter in the schema namespace http://purl.oclc.org/ooxml/spreadsheetml/main.
        /// </summary>
        public static void WriteDynamicFilterElement(XmlPartManagerBase partManager, ST_DynamicFilterType typeValue, double? valValue = null, DateTime? valIsoValue = null, DateTime? maxValIsoValue = null)
        {
            // Writes type, val, valIso and maxValIso in that order. This overload has no maxVal
            // parameter, so a maxVal read through the first overload has to be written through the
            // first writer.
            string attributeValue;
            partManager.XmlWriteManager.WriteStartElement(SpreadsheetMLMain.dynamicFilter);

            attributeValue = GetEnumAttributeString(typeValue);
            partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.type_Attribute, attributeValue);
            // val is written with the same "R" formatting as in the other writer, so both
            // overloads produce identical val text for the same double.
            if (valValue != null)
            {
                attributeValue = valValue.Value.ToString("R", CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.val_Attribute, attributeValue);
            }

            if (valIsoValue != null)
            {
                // The "s" format gives an ISO 8601 date-time string; ReadDynamicFilterElement
                // parses the value back with DateTime.Parse under the same invariant culture.
                attributeValue = valIsoValue.Value.ToString("s", CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.valIso_Attribute, attributeValue);
            }

            if (maxValIsoValue != null)
            {
                // The "s" pattern is yyyy-MM-ddTHH:mm:ss, so fractions of a second and any time
                // zone kind are dropped. A value with 250 milliseconds reads back with zero
                // milliseconds.
                attributeValue = maxValIsoValue.Value.ToString("s", CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.maxValIso_Attribute, attributeValue);
            }
        }

        #endregion

        #region end

        /// <summary>
        /// Reads an element named qualified as end in the schema namespace http://purl.oclc.org/ooxml/spreadsheetml/main.
        /// </summary>
        public static void ReadEndElement(XmlPartManagerBase partManager, out ST_BorderStyle styleValue)
        {
            // The border-property element shape is shared; the helper receives end as the element
            // name and fills styleValue from it.
            XmlNamespaceDefinitionBase.ReadCT_BorderPrElement(partManager, SpreadsheetMLMain.end, out styleValue);
        }
        /// <summary>
        /// Writes an element named qualified as end in the schema namespace http://purl.oclc.org/ooxml/spreadsheetml/main.
        /// </summary>
        public static void WriteEndElement(XmlPartManagerBase partManager, ST_BorderStyle styleValue = ST_BorderStyle.none)
        {
            // styleValue defaults to ST_BorderStyle.none when the caller omits it, and the shared
            // helper writes it under the end element name.
            XmlNamespaceDefinitionBase.WriteCT_BorderPrElement(partManager, SpreadsheetMLMain.end, styleValue);
        }

        #endregion

        #region evenFooter

        /// <summary>
        /// Reads an element named qualified as evenFooter in the schema namespace http://purl.oclc.org/ooxml/spreadsheetml/main.
        /// </summary>
        public static void ReadEvenFooterElement(XmlPartManagerBase partManager, out string value)
        {
            // Both the read here and the write below pass PreserveSpaceMode.None, so the shared
            // helper applies the same whitespace handling to the footer text in both directions.
            XmlNamespaceDefinitionBase.ReadXmlStringElement(partManager, SpreadsheetMLMain.evenFooter, out value, XmlNamespaceDefinitionBase.PreserveSpaceMode.None);
        }
        /// <summary>
        /// Writes an element named qualified as evenFooter in the schema namespace http://purl.oclc.org/ooxml/spreadsheetml/main.
        /// </summary>
        public static void WriteEvenFooterElement(XmlPartManagerBase partManager, string value)
        {
            // The text goes out through the shared string-element writer; the two null arguments
            // around value pass through to it unchanged.
            XmlNamespaceDefinitionBase.WriteXmlStringElement(partManager, SpreadsheetMLMain.evenFooter, null, value, null, XmlNamespaceDefinitionBase.PreserveSpaceMode.None);
        }

        #endregion

        #region evenHeader

        /// <summary>
        /// Reads an element named qualified as evenHeader in the schema namespace http://purl.oclc.org/ooxml/spreadsheetml/main.
        /// </summary>
        public static void ReadEvenHeaderElement(XmlPartManagerBase partManager, out string value)
        {
            // Same shared string helper and whitespace mode as evenFooter, differing only in the
            // element name passed.
            XmlNamespaceDefinitionBase.ReadXmlStringElement(partManager, SpreadsheetMLMain.evenHeader, out value, XmlNamespaceDefinitionBase.PreserveSpaceMode.None);
        }
        /// <summary>
        /// Writes an element named qualified as evenHeader in the schema namespace http://purl.oclc.org/ooxml/spreadsheetml/main.
        /// </summary>
        public static void WriteEvenHeaderElement(XmlPartManagerBase partManager, string value)
        {
            XmlNamespaceDefinitionBase.WriteXmlStringElement(partManager, SpreadsheetMLMain.evenHeader, null, value, null, XmlNamespaceDefinitionBase.PreserveSpaceMode.None);
        }

        #endregion

        #region ext

        /// <summary>
        /// Reads an element named qualified as ext in the schema namespace http://purl.oclc.org/ooxml/spreadsheetml/main.
        /// </summary>
        public static void ReadExtElement(XmlPartManagerBase partManager, out string uriValue)
        {
            // Only uri is matched; the x14Value that WriteExtElement accepts has no out parameter
            // here, so a read followed by a write does not carry it over.
            uriValue = null;

            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attributeQName = attribute.AttributeName;

                switch (attributeQName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case SpreadsheetMLMain.uri_Attribute:// "uri":
                        // The uri is copied as the raw attribute string, with no validation or
                        // parsing.
                        uriValue = attribute.Value;
                        break;
                }
            }
        }
        /// <summary>
        /// Writes an element named qualified as ext in the schema namespace http://purl.oclc.org/ooxml/spreadsheetml/main.
        /// </summary>
        public static void WriteExtElement(XmlPartManagerBase partManager, string uriValue, string x14Value = null)
        {
            string attributeValue;
            partManager.XmlWriteManager.WriteStartElement(SpreadsheetMLMain.ext);

            attributeValue = uriValue;
            // uri is written with no null check, unlike x14Value below.
            partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.uri_Attribute, attributeValue);
            // x14Value is emitted only when it is neither null nor empty, so an empty string is
            // treated the same as null. It goes out as an attribute with the xmlns prefix and
            // x14_Attribute as the local name, which is a namespace declaration rather than an
            // ordinary attribute.
            if (!String.IsNullOrEmpty(x14Value))
            {
                attributeValue = x14Value;
                partManager.XmlWriteManager.WriteAttribute("xmlns", SpreadsheetMLMain.x14_Attribute, null, attributeValue);
            }
        }

        #endregion

        #region extend

        /// <summary>
        /// Reads an element named qualified as extend in the schema namespace http://purl.oclc.org/ooxml/spreadsheetml/main.
        /// </summary>
        public static void ReadExtendElement(XmlPartManagerBase partManager, out bool valValue)
        {
            // The boolean-property element shape is shared; extend only contributes its element
            // name, and valValue comes back from the helper.
            XmlNamespaceDefinitionBase.ReadCT_BooleanPropertyElement(partManager, SpreadsheetMLMain.extend, out valValue);
        }
        /// <summary>
        /// Writes an element named qualified as extend in the schema namespace http://purl.oclc.org/ooxml/spreadsheetml/main.
        /// </summary>
        public static void WriteExtendElement(XmlPartManagerBase partManager, bool valValue = true)
        {
            // valValue defaults to true when the caller omits it, so a bare call writes extend
            // with the helper's encoding of true.
            XmlNamespaceDefinitionBase.WriteCT_BooleanPropertyElement(partManager, SpreadsheetMLMain.extend, valValue);
        }

        #endregion

        #region externalBook

        /// <summary>
        /// Reads an element named qualified as externalBook in the schema namespace http://purl.oclc.org/ooxml/spreadsheetml/main.
        /// </summary>
        public static void ReadExternalBookElement(XmlPartManagerBase partManager, out string idValue)
        {
            // idValue stays null when no relationship id attribute is present. The value is the
            // raw string, not resolved to its target here.
            idValue = null;

            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attributeQName = attribute.AttributeName;

                switch (attributeQName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case "http://purl.oclc.org/ooxml/officeDocument/relationships/id": idValue = attribute.Value; break;
                }
            }
        }
        /// <summary>
        /// Writes an element named qualified as externalBook in the schema namespace http://purl.oclc.org/ooxml/spreadsheetml/main.
        /// </summary>
        public static void WriteExternalBookElement(XmlPartManagerBase partManager, string idValue)
        {
            string attributeValue;
            partManager.XmlWriteManager.WriteStartElement(SpreadsheetMLMain.externalBook);

            attributeValue = idValue;
            // The id is written with no null check, using the same literal qualified name that
            // ReadExternalBookElement matches.
            partManager.XmlWriteManager.WriteAttribute("http://purl.oclc.org/ooxml/officeDocument/relationships/id", attributeValue);
        }

        #endregion

        #region externalLink

        /// <summary>
        /// Reads an element named qualified as externalLink in the schema namespace http://purl.oclc.org/ooxml/spreadsheetml/main.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadExternalLinkElement(XmlPartManagerBase partManager)
        {
            // Like ReadDxfElement, calls are removed unless DEBUG is defined, and the loop keeps
            // no result.
            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attributeQName = attribute.AttributeName;

                attributeQName.GetStrictQualifiedName(partManager.DocumentManager);
            }
        }
        /// <summary>
        /// Writes an element named qualified as externalLink in the schema namespace http://purl.oclc.org/ooxml/spreadsheetml/main.
        /// </summary>
        public static void WriteExternalLinkElement(XmlPartManagerBase partManager)
        {
            partManager.XmlWriteManager.WriteStartElement(SpreadsheetMLMain.externalLink);

            var fileConformance = partManager.DocumentManager.Conformance;
            // The namespace declaration is written right after the start element, so it lands on
            // externalLink before any attribute or child content is written under it.
            partManager.XmlWriteManager.WriteNamespaceDeclaration(SpreadsheetMLMain.Instance, false);
        }

        #endregion

        #region externalReference

        /// <summary>
        /// Reads an element named qualified as externalReference in the schema namespace http://purl.oclc.org/ooxml/spreadsheetml/main.
        /// </summary>
        public static void ReadExternalReferenceElement(XmlPartManagerBase partManager, out string idValue)
        {
            // Same relationship-id-only shape as externalBook: a missing id stays null and the raw
            // string is returned.
            idValue = null;

            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attributeQName = attribute.AttributeName;

                switch (attributeQName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case "http://purl.oclc.org/ooxml/officeDocument/relationships/id": idValue = attribute.Value; break;
                }
            }
        }
        /// <summary>
        /// Writes an element named qualified as externalReference in the schema namespace http://purl.oclc.org/ooxml/spreadsheetml/main.
        /// </summary>
        public static void WriteExternalReferenceElement(XmlPartManagerBase partManager, string idValue)
        {
            string attributeValue;
            partManager.XmlWriteManager.WriteStartElement(SpreadsheetMLMain.externalReference);

            attributeValue = idValue;
            // As in WriteExternalBookElement, the id is written without a null check under the
            // literal qualified name the reader matches.
            partManager.XmlWriteManager.WriteAttribute("http://purl.oclc.org/ooxml/officeDocument/relationships/id", attributeValue);
        }

        #endregion

        #region externalReferences

        /// <summary>
        /// Reads an element named qualified as externalReferences in the schema namespace http://purl.oclc.org/ooxml/spreadsheetml/main.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadExternalReferencesElement(XmlPartManagerBase partManager)
        {
            // Calls are removed unless DEBUG is defined. externalReferences has no attributes read
            // here, so the loop only resolves names.
            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attributeQName = attribute.AttributeName;

                attributeQName.GetStrictQualifiedName(partManager.DocumentManager);
            }
        }
        /// <summary>
        /// Writes an element named qualified as externalReferences in the schema namespace http://purl.oclc.org/ooxml/spreadsheetml/main.
        /// </summary>
        public static void WriteExternalReferencesElement(XmlPartManagerBase partManager)
        {
            // externalReferences is started with no attributes; this method writes no end tag
            // itself.
            partManager.XmlWriteManager.WriteStartElement(SpreadsheetMLMain.externalReferences);
        }

        #endregion

        #region extLst

        /// <summary>
        /// Reads an element named qualified as extLst in the schema namespace http://purl.oclc.org/ooxml/spreadsheetml/main.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadExtLstElement(XmlPartManagerBase partManager)
        {
            // Same DEBUG-only shape as the other attribute-free readers: names are resolved and
            // nothing is returned.
            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attributeQName = attribute.AttributeName;

                attributeQName.GetStrictQualifiedName(partManager.DocumentManager);
            }
        }
        /// <summary>
        /// Writes an element named qualified as extLst in the schema namespace http://purl.oclc.org/ooxml/spreadsheetml/main.
        /// </summary>
        public static void WriteExtLstElement(XmlPartManagerBase partManager)
        {
            // extLst is started with no attributes; any ext children are written after this call.
            partManager.XmlWriteManager.WriteStartElement(SpreadsheetMLMain.extLst);
        }

        #endregion

        #region family

        /// <summary>
        /// Reads an element named qualified as family in the schema namespace http://purl.oclc.org/ooxml/spreadsheetml/main.
        /// </summary>
        public static void ReadFamilyElement(XmlPartManagerBase partManager, out int valValue)
        {
            // valValue is a non-nullable int, so an absent val attribute reads as 0,
            // indistinguishable from an explicit "0". WriteFamilyElement always writes it back, so
            // a missing val becomes val="0" after a round trip.
            valValue = 0;

            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attributeQName = attribute.AttributeName;

                switch (attributeQName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case val_Attribute:
                        // Int32.Parse accepts negative text such as "-2", unlike the UInt32 parses
                        // above. Out-of-range text throws OverflowException and non-numeric text
                        // throws FormatException, either of which ends the read.
                        valValue = Int32.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;
                }
            }
        }
        /// <summary>
        /// Writes an element named qualified as family in the schema namespace http://purl.oclc.org/ooxml/spreadsheetml/main.
        /// </summary>
        public static void WriteFamilyElement(XmlPartManagerBase partManager, int valValue)
        {
            string attributeValue;
            partManager.XmlWriteManager.WriteStartElement(SpreadsheetMLMain.family);

            // val is always written, with no null case, formatted invariantly: 2 becomes "2" and
            // -2 becomes "-2".
            attributeValue = valValue.ToString(CultureInfo.InvariantCulture);
            partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.val_Attribute, attributeValue);
        }

        #endregion

        #endregion

        #endregion

        #endregion
    }
}
