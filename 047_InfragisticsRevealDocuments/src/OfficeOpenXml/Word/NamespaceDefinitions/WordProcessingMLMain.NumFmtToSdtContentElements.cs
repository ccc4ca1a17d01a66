/*
 * Reads and writes WordprocessingML elements from numFmt to sdtContent as static helpers on the
 * partial namespace class. Each reader walks the attributes of the element the read manager is on,
 * resolves each name with GetStrictQualifiedName against the document manager, and switches on the
 * result to fill its out parameters. Each writer opens its element on the write manager and writes
 * attributes; none of the writers here writes an end element. Many pairs just forward to shared
 * CT_ helpers (on/off, string, decimal number, signed half-point measure, border), passing the
 * element name that tells them apart. Readers marked Conditional("DEBUG") are dropped from calls
 * in other builds.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System;
using System.Diagnostics;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Word.NamespaceDefinitions
{
    internal sealed partial class WordProcessingMLMain : XmlNamespaceDefinitionBase
    {
        /// <summary>
        /// Reads the [numFmt] element.
        /// w:numFmt (Numbering Source Format)
        /// Numbering Source Format
        /// [ISO/IEC 29500-1, section 17.9.15]
        /// parent: abstractNum (§17.9.1)
        /// </summary>
        public static void ReadNumFmtElement(XmlPartManagerBase partManager, out ST_NumberFormat valValue, out string formatValue)
        {
            // valValue starts as bullet, so a numFmt with no val attribute reads as bullet.
            // formatValue starts null, so a caller can tell a missing format from an empty one.
            valValue = ST_NumberFormat.bullet;
            formatValue = null;

            // Only the attributes of the element the read manager is on are examined, so the
            // caller must position the reader on numFmt before calling.
            foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = attributeValue.AttributeName;
                
                // Names are compared only after GetStrictQualifiedName resolves them against the
                // document manager. The switch matches them against this class's name constants,
                // and an attribute that matches no case is skipped without error. If two
                // attributes resolve to the same name, the later one overwrites the earlier.
                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case val:
                        // The raw text goes to ParseAttributeEnumValue together with the current
                        // valValue, which is bullet on the first match.
                        valValue = ParseAttributeEnumValue(attributeValue.Value, valValue);
                        break;

                    case format:
                        // The format text is kept exactly as written, with no parsing or checking.
                        formatValue = attributeValue.Value;
                        break;
                }
            }
        }

        /// <summary>
        /// Writes the [numFmt] element.
        /// parent: abstractNum (§17.9.1)
        /// </summary>
        public static void WriteNumFmtElement(XmlPartManagerBase partManager, ST_NumberFormat valValue, string formatValue)
        {
            // Opens numFmt with the "w" prefix. Only the start tag and attributes are written
            // here.
            partManager.XmlWriteManager.WriteStartElement(WordProcessingMLMain.numFmt, "w");

            // GetEnumAttributeString turns the enum into attribute text. It is the write-side
            // partner of the ParseAttributeEnumValue call in the reader.
            string attrValue = GetEnumAttributeString(valValue);
            partManager.XmlWriteManager.WriteAttribute(WordProcessingMLMain.val, attrValue);

            attrValue = formatValue;
            // formatValue goes to WriteAttribute with no null check, unlike the optional strings
            // in WriteRFontsElement. How a null is written is left to WriteAttribute.
            partManager.XmlWriteManager.WriteAttribute(WordProcessingMLMain.format, attrValue);
        }

        /// <summary>
        /// Reads the [numId] element.
        /// w:numId (Numbering Definition Instance Reference)
        /// Specifies a reference to a numbering definition instance in the current document which defines a numbering sequence to be applied.
        /// [ISO/IEC 29500-1, section 17.9.16]
        /// parent: numPr (§17.9.18)
        /// </summary>
        public static void ReadNumIdElement(XmlPartManagerBase partManager, out ST_DecimalNumber valValue)
        {
            // Delegates to the shared CT_DecimalNumber reader; the numId name is the only thing
            // that sets this element apart from other decimal-number elements.
            ReadCT_DecimalNumberElement(partManager, WordProcessingMLMain.numId, out valValue);
        }

        /// <summary>
        /// Writes the [numId] element.
        /// parent: numPr (§17.9.18)
        /// </summary>
        public static void WriteNumIdElement(XmlPartManagerBase partManager, ST_DecimalNumber valValue)
        {
            // Uses the same shared helper and element name as the reader, so a value read by
            // ReadNumIdElement can be passed straight back here.
            WriteCT_DecimalNumberElement(partManager, WordProcessingMLMain.numId, valValue);
        }

        /// <summary>
        /// Reads the [numPr] element.
        /// w:numPr (Paragraph Numbering Properties)
        /// Specifies numbering properties which this paragraph is corresponds to.
        /// [ISO/IEC 29500-1, section 17.3.1.19]
        /// parent: pPr (§17.3.1.26)
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadNumPrElement(XmlPartManagerBase partManager)
        {
            // With [Conditional("DEBUG")], calls to this method are removed outside DEBUG builds.
            // Because it has no outs and returns nothing, removing the call changes no caller's
            // values.
            foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = attributeValue.AttributeName;
                
                // The switch has no cases, so each attribute is resolved and then passed over and
                // nothing is kept.
                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                }
            }
        }

        /// <summary>
        /// Writes the [numPr] element.
        /// parent: pPr (§17.3.1.26)
        /// </summary>
        public static void WriteNumPrElement(XmlPartManagerBase partManager)
        {
            // Writes only the numPr start tag with no attributes. Its children, such as numId,
            // have their own writers in this file.
            partManager.XmlWriteManager.WriteStartElement(WordProcessingMLMain.numPr, "w");

        }

        /// <summary>
        /// Reads numStyleLink as a plain string element through the shared CT_String reader.
        /// </summary>
        public static void ReadNumStyleLinkElement(XmlPartManagerBase partManager, out string valValue)
        {
            // valValue receives whatever the shared helper extracts for the numStyleLink name.
            ReadCT_StringElement(partManager, WordProcessingMLMain.numStyleLink, out valValue);
        }

        public static void WriteNumStyleLinkElement(XmlPartManagerBase partManager, string valValue)
        {
            // Partner of ReadNumStyleLinkElement: the same shared CT_String path and element name,
            // but in the write direction.
            WriteCT_StringElement(partManager, WordProcessingMLMain.numStyleLink, valValue);
        }

        /// <summary>
        /// Reads the [object] element.
        /// w:object (Embedded Object)
        /// This element specifies that the parent run content contains a linked or embedded object with application-specific data in a container object as described in §15.2.11.3.
        /// [ISO/IEC 29500-1, section 17.3.3.19]
        /// parent: EG_RPrContent (§17.3.2.25)
        /// </summary>
        public static void ReadObjectElement(XmlPartManagerBase partManager, out string dxaOrigValue, out string dyaOrigValue)
        {
            // Both outs start null, so a missing dxaOrig or dyaOrig can be told apart from one
            // that is present.
            dxaOrigValue = null;
            dyaOrigValue = null;

            foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = attributeValue.AttributeName;
                
                // Only dxaOrig and dyaOrig are recognized; any other attribute on the object
                // element is skipped.
                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case dxaOrig:
                        // The values are kept as raw strings, not parsed into measures. Whatever
                        // text the document holds can therefore be handed unchanged to
                        // WriteObjectElement.
                        dxaOrigValue = attributeValue.Value;
                        break;

                    case dyaOrig:
                        dyaOrigValue = attributeValue.Value;
                        break;
                }
            }
        }

        /// <summary>
        /// Writes the [object] element.
        /// parent: EG_RPrContent (§17.3.2.25)
        /// </summary>
        public static void WriteObjectElement(XmlPartManagerBase partManager, string dxaOrigValue = null, string dyaOrigValue = null)
        {
            // Both parameters default to null, so a call with only partManager still opens the
            // element and hands two nulls to WriteAttribute.
            partManager.XmlWriteManager.WriteStartElement(WordProcessingMLMain._object, "w");

            var attrValue = dxaOrigValue;
            // Both attributes are written in the fixed order dxaOrig then dyaOrig, with no null
            // check on either.
            partManager.XmlWriteManager.WriteAttribute(WordProcessingMLMain.dxaOrig, attrValue);

            attrValue = dyaOrigValue;
            partManager.XmlWriteManager.WriteAttribute(WordProcessingMLMain.dyaOrig, attrValue);
        }

        /// <summary>
        /// Reads the [oMath] element.
        /// w:oMath (Office Math)
        /// This element specifies that the contents of this paragraph are displayed using office math formatting as specified in §22.1.2.77.
        /// [ISO/IEC 29500-1, section 17.3.1.22]
        /// parent: pPr (§17.3.1.26)
        /// </summary>
        public static void ReadOMathElement(XmlPartManagerBase partManager, out bool valValue)
        {
            // oMath is read through the shared CT_OnOff helper, which fills a plain bool rather
            // than a nullable one.
            ReadCT_OnOffElement(partManager, WordProcessingMLMain.oMath, out valValue);
        }

        /// <summary>
        /// Writes the [oMath] element.
        /// parent: pPr (§17.3.1.26)
        /// </summary>
        public static void WriteOMathElement(XmlPartManagerBase partManager, bool valValue)
        {
            // Writes oMath through the shared CT_OnOff writer; the bool is the only data the
            // element carries here.
            WriteCT_OnOffElement(partManager, WordProcessingMLMain.oMath, valValue);
        }

        /// <summary>
        /// Reads the outline on/off element into a bool.
        /// </summary>
        public static void ReadOutlineElement(XmlPartManagerBase partManager, out bool valValue)
        {
            // Same shared CT_OnOff path as oMath; only the element name, outline, differs.
            ReadCT_OnOffElement(partManager, WordProcessingMLMain.outline, out valValue);
        }

        public static void WriteOutlineElement(XmlPartManagerBase partManager, bool valValue)
        {
            // Writes outline through the shared on/off writer, pairing with ReadOutlineElement.
            WriteCT_OnOffElement(partManager, WordProcessingMLMain.outline, valValue);
        }

        /// <summary>
        /// Reads the [overflowPunct] element.
        /// w:overflowPunct(Allow Punctuation to Extend Past Text Extents) 
        /// This element specifies whether Japanese, Korean, and Chinese punctuation marks, which typically require half an em of empty space, can go past the text extents or force the line out to the edge of the paragraph.
        /// [ISO/IEC 29500-1, section 17.3.1.24]
        /// parent: pPr (§17.3.1.26)
        /// </summary>
        public static void ReadOverflowPunctElement(XmlPartManagerBase partManager, out bool valValue)
        {
            // overflowPunct follows the same CT_OnOff pattern, so the shared helper alone decides
            // how the on/off text becomes a bool.
            ReadCT_OnOffElement(partManager, WordProcessingMLMain.overflowPunct, out valValue);
        }

        /// <summary>
        /// Writes the [overflowPunct] element.
        /// parent: pPr (§17.3.1.26)
        /// </summary>
        public static void WriteOverflowPunctElement(XmlPartManagerBase partManager, bool valValue)
        {
            // Written with the overflowPunct name through the shared on/off writer, mirroring the
            // reader.
            WriteCT_OnOffElement(partManager, WordProcessingMLMain.overflowPunct, valValue);
        }

        /// <summary>
        /// Reads the [pageBreakBefore] element.
        /// w:pageBreakBefore(Start Paragraph on Next Page)
        /// parent: pPr (§17.3.1.26)
        /// </summary>
        public static void ReadPageBreakBeforeElement(XmlPartManagerBase partManager, out bool valValue)
        {
            // pageBreakBefore is one more CT_OnOff element, read into a plain bool by the shared
            // helper.
            ReadCT_OnOffElement(partManager, WordProcessingMLMain.pageBreakBefore, out valValue);
        }

        /// <summary>
        /// Writes the [pageBreakBefore] element.
        /// parent: pPr (§17.3.1.26)
        /// </summary>
        public static void WritePageBreakBeforeElement(XmlPartManagerBase partManager, bool valValue)
        {
            // Writes pageBreakBefore through the shared on/off writer; the bool passed in is the
            // only data.
            WriteCT_OnOffElement(partManager, WordProcessingMLMain.pageBreakBefore, valValue);
        }

        /// <summary>
        /// Reads the [pBdr] element.
        /// w:pBdr(Paragraph Borders)
        /// parent: pPr (§17.3.1.26)
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadPBdrElement(XmlPartManagerBase partManager)
        {
            // Compiled into calls only in DEBUG builds. The loop resolves each attribute name of
            // pBdr, but the empty switch keeps none of them.
            foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = attributeValue.AttributeName;
                
                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                }
            }
        }

        /// <summary>
        /// Writes the [pBdr] element.
        /// parent: pPr (§17.3.1.26)
        /// </summary>
        public static void WritePBdrElement(XmlPartManagerBase partManager)
        {
            // Writes only the pBdr start tag, with no attributes.
            partManager.XmlWriteManager.WriteStartElement(WordProcessingMLMain.pBdr, "w");

        }

        /// <summary>
        /// Reads the [p] element.
        /// w:p(Paragraph)
        /// </summary>
        public static void ReadPElement(XmlPartManagerBase partManager, out ST_LongHexNumber? rsidRPrValue, out ST_LongHexNumber? rsidRValue, out ST_LongHexNumber? rsidDelValue, out ST_LongHexNumber? rsidPValue, out ST_LongHexNumber? rsidRDefaultValue)
        {
            // All five rsid outs start null. Each becomes non-null only when its attribute is
            // present, so absence survives the read as null.
            rsidRPrValue = null;
            rsidRValue = null;
            rsidDelValue = null;
            rsidPValue = null;
            rsidRDefaultValue = null;

            foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = attributeValue.AttributeName;
                
                // Five attribute names are recognized here; any other attribute on p is skipped.
                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case WordProcessingMLMain.rsidRPr:
                        // ST_LongHexNumber.Parse converts the text. There is no try/catch here, so
                        // any exception Parse throws leaves this method, and the remaining outs
                        // keep their values.
                        rsidRPrValue = ST_LongHexNumber.Parse(attributeValue.Value);
                        break;

                    case WordProcessingMLMain.rsidR:
                        rsidRValue = ST_LongHexNumber.Parse(attributeValue.Value);
                        break;

                    case WordProcessingMLMain.rsidDel:
                        rsidDelValue = ST_LongHexNumber.Parse(attributeValue.Value);
                        break;

                    case WordProcessingMLMain.rsidP:
                        rsidPValue = ST_LongHexNumber.Parse(attributeValue.Value);
                        break;

                    case WordProcessingMLMain.rsidRDefault:
                        rsidRDefaultValue = ST_LongHexNumber.Parse(attributeValue.Value);
                        break;
                }
            }
        }

        /// <summary>
        /// Writes the [p] element.
        /// parent : body
        /// </summary>
        public static void WritePElement(XmlPartManagerBase partManager, ST_LongHexNumber? rsidRPrValue = null, ST_LongHexNumber? rsidRValue = null, ST_LongHexNumber? rsidDelValue = null, ST_LongHexNumber? rsidPValue = null, ST_LongHexNumber? rsidRDefaultValue = null)
        {
            // The write manager is held in a local because it is used for the start tag and for up
            // to five attributes.
            XmlWriteManager xmlWriteManager = partManager.XmlWriteManager;
            // Unlike the other writers in this file, this call passes no "w" prefix argument.
            xmlWriteManager.WriteStartElement(WordProcessingMLMain.p);

            string attrValue;
            // Each rsid is written only when it has a value, so a call with every default produces
            // a bare p start tag. Attributes always come out in the order rsidRPr, rsidR, rsidDel,
            // rsidP, rsidRDefault. Example: if ReadPElement finds only rsidP and rsidR, the other
            // three stay null, and writing them back emits rsidR followed by rsidP.
            if (rsidRPrValue.HasValue)
            {
                // .Value unwraps the nullable, so the text written is ST_LongHexNumber's own
                // ToString form.
                attrValue = rsidRPrValue.Value.ToString();
                xmlWriteManager.WriteAttribute(WordProcessingMLMain.rsidRPr, attrValue);
            }
            
            if (rsidRValue.HasValue)
            {
                attrValue = rsidRValue.Value.ToString();
                xmlWriteManager.WriteAttribute(WordProcessingMLMain.rsidR, attrValue);
            }
            
            if (rsidDelValue.HasValue)
            {
                attrValue = rsidDelValue.Value.ToString();
                xmlWriteManager.WriteAttribute(WordProcessingMLMain.rsidDel, attrValue);
            }
            
            if (rsidPValue.HasValue)
            {
                attrValue = rsidPValue.Value.ToString();
                xmlWriteManager.WriteAttribute(WordProcessingMLMain.rsidP, attrValue);
            }

            if (rsidRDefaultValue.HasValue)
            {
                attrValue = rsidRDefaultValue.Value.ToString();
                xmlWriteManager.WriteAttribute(WordProcessingMLMain.rsidRDefault, attrValue);
            }
        }

        /// <summary>
        /// Reads the [pict] element.
        /// w:pict(Object Embedded)
        /// [ISO/IEC 29500-1, section 17.3.3.19]
        /// parent: EG_RPrContent (§17.3.2.25)
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadPictElement(XmlPartManagerBase partManager)
        {
            // Compiled into calls only in DEBUG builds. The pict attributes are resolved, but the
            // switch has no case to keep them.
            foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = attributeValue.AttributeName;
                
                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                }
            }
        }

        /// <summary>
        /// Writes the [pict] element.
        /// parent: EG_RPrContent (§17.3.2.25)
        /// </summary>
        public static void WritePictElement(XmlPartManagerBase partManager)
        {
            // Writes only the pict start tag, with no attributes.
            partManager.XmlWriteManager.WriteStartElement(WordProcessingMLMain.pict, "w");

        }

        /// <summary>
        /// Reads position as a signed half-point measure through the shared CT_SignedHpsMeasure
        /// reader.
        /// </summary>
        public static void ReadPositionElement(XmlPartManagerBase partManager, out ST_SignedHpsMeasure valValue)
        {
            // The position name is the only thing that sets this apart from other signed
            // half-point elements the helper handles.
            ReadCT_SignedHpsMeasureElement(partManager, WordProcessingMLMain.position, out valValue);
        }

        public static void WritePositionElement(XmlPartManagerBase partManager, ST_SignedHpsMeasure valValue)
        {
            // Mirrors the reader: the same helper family and element name, in the write direction.
            WriteCT_SignedHpsMeasureElement(partManager, WordProcessingMLMain.position, valValue);
        }

        /// <summary>
        /// Reads the [pPrDefault] element.
        /// w:pPrDefault(Paragraph Properties Document Default)
        /// [ISO/IEC 29500-1, section 17.7.5.5]
        /// parent: docDefaults (§17.7.5.2)
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadPPrDefaultElement(XmlPartManagerBase partManager)
        {
            // DEBUG-only reader. pPrDefault's attributes are walked, but nothing is extracted.
            foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = attributeValue.AttributeName;
                // The switch has no cases, so the resolved name is computed and then discarded.
                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                }
            }
        }

        /// <summary>
        /// Writes the [pPrDefault] element.
        /// parent: docDefaults (§17.7.5.2)
        /// </summary>
        public static void WritePPrDefaultElement(XmlPartManagerBase partManager)
        {
            // Writes only the pPrDefault start tag; it takes no values.
            partManager.XmlWriteManager.WriteStartElement(WordProcessingMLMain.pPrDefault, "w");

        }

        /// <summary>
        /// Reads the [pPr] element.
        /// w:pPr (Paragraph Properties)
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadPPrElement(XmlPartManagerBase partManager)
        {
            // DEBUG-only. The attributes of pPr are resolved, but none is kept, because the switch
            // has no cases.
            foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = attributeValue.AttributeName;
                
                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                }
            }
        }

        /// <summary>
        /// Writes the [pPr] element.
        /// </summary>
        public static void WritePPrElement(XmlPartManagerBase partManager)
        {
            // Writes only the pPr start tag; paragraph settings such as pStyle or numPr have their
            // own writers in this file.
            partManager.XmlWriteManager.WriteStartElement(WordProcessingMLMain.pPr, "w");

        }

        public static void ReadPStyleElement(XmlPartManagerBase partManager, out string valValue)
        {
            // pStyle is read as a plain string element through the shared CT_String reader.
            ReadCT_StringElement(partManager, WordProcessingMLMain.pStyle, out valValue);
        }

        public static void WritePStyleElement(XmlPartManagerBase partManager, string valValue)
        {
            // Writes pStyle through the same CT_String helper family used for numStyleLink and
            // rStyle.
            WriteCT_StringElement(partManager, WordProcessingMLMain.pStyle, valValue);
        }

        public static void ReadQFormatElement(XmlPartManagerBase partManager, out bool valValue)
        {
            // qFormat is read as a CT_OnOff element into a plain bool.
            ReadCT_OnOffElement(partManager, WordProcessingMLMain.qFormat, out valValue);
        }

        public static void WriteQFormatElement(XmlPartManagerBase partManager, bool valValue)
        {
            // Writes qFormat through the shared on/off writer.
            WriteCT_OnOffElement(partManager, WordProcessingMLMain.qFormat, valValue);
        }

        /// <summary>
        /// Reads the [r] element.
        /// w:r(Run)
        /// [ISO/IEC 29500-1, section 17.3.2.24]
        /// parent: EG_ContentRunContent (§17.3.2.3)
        /// </summary>
        public static void ReadRElement(XmlPartManagerBase partManager, out ST_LongHexNumber? rsidRPrValue, out ST_LongHexNumber? rsidDelValue, out ST_LongHexNumber? rsidRValue)
        {
            // The three rsid outs start null and stay null when their attributes are absent.
            rsidRPrValue = null;
            rsidDelValue = null;
            rsidRValue = null;

            // The out parameters here come in the order rsidRPr, rsidDel, rsidR, which differs
            // from ReadPElement's order, so callers must follow this signature.
            foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = attributeValue.AttributeName;
                
                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case WordProcessingMLMain.rsidRPr:
                        // Parsed with ST_LongHexNumber.Parse as in ReadPElement; a Parse exception
                        // is not caught here.
                        rsidRPrValue = ST_LongHexNumber.Parse(attributeValue.Value);
                        break;

                    case WordProcessingMLMain.rsidDel:
                        rsidDelValue = ST_LongHexNumber.Parse(attributeValue.Value);
                        break;

                    case WordProcessingMLMain.rsidR:
                        rsidRValue = ST_LongHexNumber.Parse(attributeValue.Value);
                        break;
                }
            }
        }

        /// <summary>
        /// Writes the [r] element.
        /// parent: EG_ContentRunContent
        /// </summary>
        public static void WriteRElement(XmlPartManagerBase partManager, ST_LongHexNumber? rsidRPrValue = null, ST_LongHexNumber? rsidDelValue = null, ST_LongHexNumber? rsidRValue = null)
        {
            // Opens r with the "w" prefix; only the start tag and its attributes are written.
            partManager.XmlWriteManager.WriteStartElement(WordProcessingMLMain.r, "w");

            string attrValue;
            // Only attributes with a value are written, always in the order rsidRPr, rsidDel,
            // rsidR.
            if (rsidRPrValue.HasValue)
            {
                // ToString is called on the nullable itself. For a nullable that has a value, this
                // returns the underlying value's ToString, so the text matches what WritePElement
                // writes with .Value.ToString().
                attrValue = rsidRPrValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(WordProcessingMLMain.rsidRPr, attrValue);
            }
            
            if (rsidDelValue.HasValue)
            {
                attrValue = rsidDelValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(WordProcessingMLMain.rsidDel, attrValue);
            }
            
            if (rsidRValue.HasValue)
            {
                attrValue = rsidRValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(WordProcessingMLMain.rsidR, attrValue);
            }
        }

        /// <summary>
        /// Reads the [rFonts] element.
        /// w:rFonts(Run Fonts)
        /// [ISO/IEC 29500-1, section 17.3.2.6]
        /// parent: rPr (§17.3.2.28)
        /// </summary>
        public static void ReadRFontsElement(XmlPartManagerBase partManager, out ST_Hint? hintValue, out string asciiValue, out string hAnsiValue, out string eastAsiaValue, out string csValue, out ST_Theme? asciiThemeValue, out ST_Theme? hAnsiThemeValue, out ST_Theme? eastAsiaThemeValue, out ST_Theme? csthemeValue)
        {
            // All nine outs start null, so each attribute the element lacks stays null for the
            // caller.
            hintValue = null;
            asciiValue = null;
            hAnsiValue = null;
            eastAsiaValue = null;
            csValue = null;
            asciiThemeValue = null;
            hAnsiThemeValue = null;
            eastAsiaThemeValue = null;
            csthemeValue = null;

            foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = attributeValue.AttributeName;
                
                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case WordProcessingMLMain.hint:
                        // For hint, ST_Hint._default goes to ParseAttributeEnumValue as the second
                        // argument; the four theme cases below pass ST_Theme.majorEastAsia
                        // instead.
                        hintValue = ParseAttributeEnumValue(attributeValue.Value, ST_Hint._default);
                        break;

                    case WordProcessingMLMain.ascii:
                        // Font names are kept as raw strings. An empty attribute gives "" rather
                        // than null, and WriteRFontsElement writes "" back because it checks only
                        // for null.
                        asciiValue = attributeValue.Value;
                        break;

                    case WordProcessingMLMain.hAnsi:
                        hAnsiValue = attributeValue.Value;
                        break;

                    case WordProcessingMLMain.eastAsia:
                        eastAsiaValue = attributeValue.Value;
                        break;

                    case WordProcessingMLMain.cs:
                        csValue = attributeValue.Value;
                        break;

                    case WordProcessingMLMain.asciiTheme:
                        // asciiTheme and the other three theme attributes go through the same
                        // ParseAttributeEnumValue call with the same second argument, differing
                        // only in which out is set.
                        asciiThemeValue = ParseAttributeEnumValue(attributeValue.Value, ST_Theme.majorEastAsia);
                        break;

                    case WordProcessingMLMain.hAnsiTheme:
                        hAnsiThemeValue = ParseAttributeEnumValue(attributeValue.Value, ST_Theme.majorEastAsia);
                        break;

                    case WordProcessingMLMain.eastAsiaTheme:
                        eastAsiaThemeValue = ParseAttributeEnumValue(attributeValue.Value, ST_Theme.majorEastAsia);
                        break;

                    case WordProcessingMLMain.cstheme:
                        csthemeValue = ParseAttributeEnumValue(attributeValue.Value, ST_Theme.majorEastAsia);
                        break;
                }
            }
        }

        /// <summary>
        /// Writes the [rFonts] element.
        /// parent: rPr (§17.3.2.28)
        /// </summary>
        public static void WriteRFontsElement(XmlPartManagerBase partManager, ST_Hint? hintValue = null, string asciiValue = null, string hAnsiValue = null, string eastAsiaValue = null, string csValue = null, ST_Theme? asciiThemeValue = null, ST_Theme? hAnsiThemeValue = null, ST_Theme? eastAsiaThemeValue = null, ST_Theme? csthemeValue = null)
        {
            // Every parameter is optional, so callers name only the attributes they set. Output
            // order is fixed: hint, ascii, hAnsi, eastAsia, cs, then the four theme attributes.
            partManager.XmlWriteManager.WriteStartElement(WordProcessingMLMain.rFonts, "w");
            
            string attrValue;
            // Nullable enums are written only when they have a value, turned into text by
            // GetEnumAttributeString.
            if (hintValue.HasValue)
            {
                attrValue = GetEnumAttributeString(hintValue.Value);
                partManager.XmlWriteManager.WriteAttribute(WordProcessingMLMain.hint, attrValue);
            }

            // The string attributes are skipped only when null, so an empty string is still
            // written as an empty attribute.
            if (asciiValue != null)
            {
                attrValue = asciiValue;
                partManager.XmlWriteManager.WriteAttribute(WordProcessingMLMain.ascii, attrValue);
            }

            if (hAnsiValue != null)
            {
                attrValue = hAnsiValue;
                partManager.XmlWriteManager.WriteAttribute(WordProcessingMLMain.hAnsi, attrValue);
            }

            if (eastAsiaValue != null)
            {
                attrValue = eastAsiaValue;
                partManager.XmlWriteManager.WriteAttribute(WordProcessingMLMain.eastAsia, attrValue);
            }

            if (csValue != null)
            {
                attrValue = csValue;
                partManager.XmlWriteManager.WriteAttribute(WordProcessingMLMain.cs, attrValue);
            }

            // Theme attributes follow the hint pattern: written only when the nullable has a
            // value.
            if (asciiThemeValue.HasValue)
            {
                attrValue = GetEnumAttributeString(asciiThemeValue.Value);
                partManager.XmlWriteManager.WriteAttribute(WordProcessingMLMain.asciiTheme, attrValue);
            }

            if (hAnsiThemeValue.HasValue)
            {
                attrValue = GetEnumAttributeString(hAnsiThemeValue.Value);
                partManager.XmlWriteManager.WriteAttribute(WordProcessingMLMain.hAnsiTheme, attrValue);
            }

            if (eastAsiaThemeValue.HasValue)
            {
                attrValue = GetEnumAttributeString(eastAsiaThemeValue.Value);
                partManager.XmlWriteManager.WriteAttribute(WordProcessingMLMain.eastAsiaTheme, attrValue);
            }

            if (csthemeValue.HasValue)
            {
                attrValue = GetEnumAttributeString(csthemeValue.Value);
                partManager.XmlWriteManager.WriteAttribute(WordProcessingMLMain.cstheme, attrValue);
            }
        }

        /// <summary>
        /// Reads the [right] element.
        /// w:right(Cell Right Border)
        /// Specifies a single border which is located at the right edge of the contents of this table cell, inside of any margins defined for the cell.
        /// [ISO/IEC 29500-1, section 17.4.66]
        /// parent: tcBorders (§17.4.29)
        /// </summary>
        public static void ReadRightElement(XmlPartManagerBase partManager, out ST_Border valValue, out ST_HexColor? colorValue, out ST_ThemeColor? themeColorValue, out ST_UcharHexNumber? themeTintValue, out ST_UcharHexNumber? themeShadeValue, out ST_EighthPointMeasure? szValue, out ST_PointMeasure? spaceValue, out bool? shadowValue, out bool? frameValue)
        {
            // The whole right border read is delegated to ReadCT_BorderElement with the right
            // element name, and all nine outs pass straight through. The trailing true is passed
            // only on this read side.
            ReadCT_BorderElement(partManager, WordProcessingMLMain.right, out valValue, out colorValue, out themeColorValue, out themeTintValue, out themeShadeValue, out szValue, out spaceValue, out shadowValue, out frameValue, true);
        }

        public static void WriteRightElement(XmlPartManagerBase partManager, ST_Border valValue, ST_HexColor? colorValue, ST_ThemeColor? themeColorValue, ST_UcharHexNumber? themeTintValue, ST_UcharHexNumber? themeShadeValue, ST_EighthPointMeasure? szValue, ST_PointMeasure? spaceValue, bool? shadowValue, bool? frameValue)
        {
            // Passes the nine border values unchanged to WriteCT_BorderElement under the right
            // name; this call has no extra trailing argument.
            WriteCT_BorderElement(partManager, WordProcessingMLMain.right, valValue, colorValue, themeColorValue, themeTintValue, themeShadeValue, szValue, spaceValue, shadowValue, frameValue);
        }

        /// <summary>
        /// Reads the [rPrDefault] element.
        /// w:rPrDefault(Run Properties Document Default)
        /// parent: docDefaults (§17.7.5.2)
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadRPrDefaultElement(XmlPartManagerBase partManager)
        {
            // DEBUG-only. The rPrDefault attributes are resolved, but none is kept.
            foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = attributeValue.AttributeName;
                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                }
            }
        }

        /// <summary>
        /// Writes the [rPrDefault] element.
        /// parent: docDefaults (§17.7.5.2)
        /// </summary>
        public static void WriteRPrDefaultElement(XmlPartManagerBase partManager)
        {
            // Writes only the rPrDefault start tag, with no attributes.
            partManager.XmlWriteManager.WriteStartElement(WordProcessingMLMain.rPrDefault, "w");

        }

        /// <summary>
        /// Reads the [rPr] element.
        /// w:rPr(Run Properties)
        /// [ISO/IEC 29500-1, section 17.3.3.31]
        /// parent: rPrDefault (§17.7.5.4)
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadRPrElement(XmlPartManagerBase partManager)
        {
            // DEBUG-only reader for rPr; the empty switch means the loop keeps no values.
            foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = attributeValue.AttributeName;
                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                }
            }
        }

        /// <summary>
        /// Writes the [rPr] element.
        /// parent: rPrDefault (§17.7.5.4)
        /// </summary>
        public static void WriteRPrElement(XmlPartManagerBase partManager)
        {
            // Writes only the rPr start tag. Run settings such as rFonts, rStyle and rtl have
            // their own writers in this file.
            partManager.XmlWriteManager.WriteStartElement(WordProcessingMLMain.rPr, "w");

        }

        public static void ReadRStyleElement(XmlPartManagerBase partManager, out string valValue)
        {
            // rStyle is read as a plain string element through the shared CT_String reader.
            ReadCT_StringElement(partManager, WordProcessingMLMain.rStyle, out valValue);
        }

        public static void WriteRStyleElement(XmlPartManagerBase partManager, string valValue)
        {
            // Writes rStyle through the shared CT_String writer, mirroring the reader.
            WriteCT_StringElement(partManager, WordProcessingMLMain.rStyle, valValue);
        }

        /// <summary>
        /// Reads the [rtl] element.
        /// w:rtl(Right to Left) 
        /// This element specifies whether a run should have right to left characteristics when the display language is a left-to-right language, such as English, French, or German.
        /// [ISO/IEC 29500-1, section 17.3.2.30]
        /// parent: rPr (§17.3.2.28)
        /// </summary>
        public static void ReadRtlElement(XmlPartManagerBase partManager, out bool valValue)
        {
            // rtl is read as a CT_OnOff element into a plain bool by the shared helper.
            ReadCT_OnOffElement(partManager, WordProcessingMLMain.rtl, out valValue);
        }

        public static void WriteRtlElement(XmlPartManagerBase partManager, bool valValue)
        {
            // Writes rtl through the shared on/off writer.
            WriteCT_OnOffElement(partManager, WordProcessingMLMain.rtl, valValue);
        }

        /// <summary>
        /// Reads the [sdt] element.
        /// w:sdt (Inline-Level Structured Document Tag)
        /// parent: EG_ContentRunContent (§17.3.2.3)
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadSdtElement(XmlPartManagerBase partManager)
        {
            // DEBUG-only. The attributes of sdt are resolved and then passed over.
            foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = attributeValue.AttributeName;
                
                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                }
            }
        }

        /// <summary>
        /// Writes the [sdt] element.
        /// parent: EG_ContentRunContent (§17.3.2.3)
        /// </summary>
        public static void WriteSdtElement(XmlPartManagerBase partManager)
        {
            // Writes only the sdt start tag, with no attributes.
            partManager.XmlWriteManager.WriteStartElement(WordProcessingMLMain.sdt, "w");

        }

        /// <summary>
        /// Reads the [sdtContent] element.
        /// w:sdtContent(Inline-Level Structured Document Tag Contents)
        /// parent: sdt (§17.5.2.34)
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadSdtContentElement(XmlPartManagerBase partManager)
        {
            // DEBUG-only reader for sdtContent. It walks the attributes the same way as the other
            // empty-switch readers and keeps nothing.
            foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = attributeValue.AttributeName;
                
                // With no cases, this switch matches no name, so the method has no effect on the
                // caller beyond resolving each attribute name.
                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                }
            }
        }

    }
}
