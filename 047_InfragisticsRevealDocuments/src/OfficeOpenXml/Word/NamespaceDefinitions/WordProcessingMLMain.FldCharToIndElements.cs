using System;
using System.Linq;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using System.Diagnostics;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Word.NamespaceDefinitions
{
    #region WordProcessingMLMain


    internal sealed partial class WordProcessingMLMain : XmlNamespaceDefinitionBase
    {

#if !SILVERLIGHT

        #region WriteFldCharElement

        /// <summary>
        /// Writes a complex field character element.
        /// </summary>
        /// <param name="fldCharTypeValue">ST_FldCharType</param>
        /// <param name="fldLockValue">ST_OnOff</param>
        /// <param name="dirtyValue">ST_OnOff</param>
        public static void WriteFldCharElement
        (
            XmlPartManagerBase partManager
            , ST_FldCharType fldCharTypeValue // required
            , bool fldLockValue = false
            , bool dirtyValue = false
        )
        {
            partManager.XmlWriteManager.WriteStartElement(fldChar, "w");

            string attrValue = GetEnumAttributeString<ST_FldCharType>(fldCharTypeValue);
            partManager.XmlWriteManager.WriteAttribute(fldCharType, attrValue);

            if (fldLockValue)
            {
                attrValue = ST_OnOff.ToString(fldLockValue);
                partManager.XmlWriteManager.WriteAttribute(fldLock, attrValue);
            }
            if (dirtyValue)
            {
                attrValue = ST_OnOff.ToString(dirtyValue);
                partManager.XmlWriteManager.WriteAttribute(dirty, attrValue);
            }
        }

        #endregion //WriteFldCharElement

        #region ReadFramePrElement
        public static void ReadFramePrElement
        (
            XmlPartManagerBase partManager
            ,out ST_DropCap? dropCapValue
            ,out ST_DecimalNumber? linesValue
            ,out ST_TwipsMeasure? wValue
            ,out ST_TwipsMeasure? hValue
            ,out ST_TwipsMeasure? vSpaceValue
            ,out ST_TwipsMeasure? hSpaceValue
            ,out ST_Wrap? wrapValue
            ,out ST_HAnchor? hAnchorValue
            ,out ST_VAnchor? vAnchorValue
            ,out ST_SignedTwipsMeasure? xValue
            ,out ST_XAlign? xAlignValue
            ,out ST_SignedTwipsMeasure? yValue
            ,out ST_YAlign? yAlignValue
            ,out ST_HeightRule? hRuleValue
            ,out bool? anchorLockValue
        )
        {
            dropCapValue = null;
            linesValue = null;
            wValue = null;
            hValue = null;
            vSpaceValue = null;
            hSpaceValue = null;
            wrapValue = null;
            hAnchorValue = null;
            vAnchorValue = null;
            xValue = null;
            xAlignValue = null;
            yValue = null;
            yAlignValue = null;
            hRuleValue = null;
            anchorLockValue = null;

            foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = attributeValue.AttributeName;
                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case dropCap:
                        dropCapValue = ParseAttributeEnumValue<ST_DropCap>(attributeValue.Value, ST_DropCap.none);
                        break;
                    case lines:
                        linesValue = ST_DecimalNumber.Parse(attributeValue.Value);
                        break;
                    case w:
                        wValue = ST_TwipsMeasure.Parse(attributeValue.Value);
                        break;
                    case h:
                        hValue = ST_TwipsMeasure.Parse(attributeValue.Value);
                        break;
                    case vSpace:
                        vSpaceValue = ST_TwipsMeasure.Parse(attributeValue.Value);
                        break;
                    case hSpace:
                        hSpaceValue = ST_TwipsMeasure.Parse(attributeValue.Value);
                        break;
                    case wrap:
                        wrapValue = ParseAttributeEnumValue<ST_Wrap>(attributeValue.Value, ST_Wrap.none);
                        break;
                    case hAnchor:
                        hAnchorValue = ParseAttributeEnumValue<ST_HAnchor>(attributeValue.Value, ST_HAnchor.page);
                        break;
                    case vAnchor:
                        vAnchorValue = ParseAttributeEnumValue<ST_VAnchor>(attributeValue.Value, ST_VAnchor.page);
                        break;
                    case x:
                        xValue = ST_SignedTwipsMeasure.Parse(attributeValue.Value);
                        break;
                    case xAlign:
                        xAlignValue = ParseAttributeEnumValue<ST_XAlign>(attributeValue.Value, ST_XAlign.left);
                        break;
                    case y:
                        yValue = ST_SignedTwipsMeasure.Parse(attributeValue.Value);
                        break;
                    case yAlign:
                        yAlignValue = ParseAttributeEnumValue<ST_YAlign>(attributeValue.Value, ST_YAlign.bottom);
                        break;
                    case hRule:
                        hRuleValue = ParseAttributeEnumValue<ST_HeightRule>(attributeValue.Value, ST_HeightRule.auto);
                        break;
                    case "http://purl.oclc.org/ooxml/wordprocessingml/main/anchor":
                        anchorLockValue = ST_OnOff.ParseBool(attributeValue.Value);
                        break;
                }
            }
        }
        #endregion //ReadFramePrElement

        #region WriteFramePrElement
        public static void WriteFramePrElement
        (
            XmlPartManagerBase partManager
            , ST_DropCap? dropCapValue
            , ST_DecimalNumber? linesValue
            , ST_TwipsMeasure? wValue
            , ST_TwipsMeasure? hValue
            , ST_TwipsMeasure? vSpaceValue
            , ST_TwipsMeasure? hSpaceValue
            , ST_Wrap? wrapValue
            , ST_HAnchor? hAnchorValue
            , ST_VAnchor? vAnchorValue
            , ST_SignedTwipsMeasure? xValue
            , ST_XAlign? xAlignValue
            , ST_SignedTwipsMeasure? yValue
            , ST_YAlign? yAlignValue
            , ST_HeightRule? hRuleValue
            , bool? anchorLockValue
        )
        {
            partManager.XmlWriteManager.WriteStartElement(framePr, "w");

            string attrValue;

            if (dropCapValue.HasValue)
            {
                attrValue = GetEnumAttributeString<ST_DropCap>(dropCapValue.Value);
                partManager.XmlWriteManager.WriteAttribute(dropCap, attrValue);
            }
            if (linesValue.HasValue)
            {
                attrValue = linesValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(lines, attrValue);
            }
            if (wValue.HasValue)
            {
                attrValue = wValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(w, attrValue);
            }
            if (hValue.HasValue)
            {
                attrValue = hValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(h, attrValue);
            }
            if (vSpaceValue.HasValue)
            {
                attrValue = vSpaceValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(vSpace, attrValue);
            }
            if (hSpaceValue.HasValue)
            {
                attrValue = hSpaceValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(hSpace, attrValue);
            }
            if (wrapValue.HasValue)
            {
                attrValue = GetEnumAttributeString<ST_Wrap>(wrapValue.Value);
                partManager.XmlWriteManager.WriteAttribute(wrap, attrValue);
            }
            if (hAnchorValue.HasValue)
            {
                attrValue = GetEnumAttributeString<ST_HAnchor>(hAnchorValue.Value);
                partManager.XmlWriteManager.WriteAttribute(hAnchor, attrValue);
            }
            if (vAnchorValue.HasValue)
            {
                attrValue = GetEnumAttributeString<ST_VAnchor>(vAnchorValue.Value);
                partManager.XmlWriteManager.WriteAttribute(vAnchor, attrValue);
            }
            if (xValue.HasValue)
            {
                attrValue = xValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(x, attrValue);
            }
            if (xAlignValue.HasValue)
            {
                attrValue = GetEnumAttributeString<ST_XAlign>(xAlignValue.Value);
                partManager.XmlWriteManager.WriteAttribute(xAlign, attrValue);
            }
            if (yValue.HasValue)
            {
                attrValue = yValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(y, attrValue);
            }
            if (yAlignValue.HasValue)
            {
                attrValue = GetEnumAttributeString<ST_YAlign>(yAlignValue.Value);
                partManager.XmlWriteManager.WriteAttribute(yAlign, attrValue);
            }
            if (hRuleValue.HasValue)
            {
                attrValue = GetEnumAttributeString<ST_HeightRule>(hRuleValue.Value);
                partManager.XmlWriteManager.WriteAttribute(hRule, attrValue);
            }
            if (anchorLockValue.HasValue)
            {
                attrValue = ST_OnOff.ToString(anchorLockValue.Value);
                partManager.XmlWriteManager.WriteAttribute("http://purl.oclc.org/ooxml/wordprocessingml/main/anchor", attrValue);
            }
        }
        #endregion //WriteFramePrElement

        #region ReadTwipsElement

        #region ReadGridAfterElement

        /// <summary>
        /// This element specifies the number of unit-wide grid columns that shall be skipped when starting the layout of cells in this row. 
        /// <para>When this element is omitted, the parent document's newly created tables shall default to beginning at grid column zero.</para>
        /// </summary>
        /// <param name="valValue">ST_DecimalNumber, 1 – no more than the total number of columns specified by the tblGrid element</param>
        public static void ReadGridAfterElement
        (
          XmlPartManagerBase partManager
          , out ST_DecimalNumber valValue // required
        )
        {
            ReadCT_DecimalNumberElement(partManager, gridAfter, out valValue);
        }

        #endregion //ReadGridAfterElement

        #region WriteGridAfterElement

        /// <summary>
        /// This element specifies the number of unit-wide grid columns that shall be skipped when starting the layout of cells in this row. 
        /// <para>When this element is omitted, the parent document's newly created tables shall default to beginning at grid column zero.</para>
        /// </summary>
        /// <param name="valValue">ST_DecimalNumber, 1 – no more than the total number of columns specified by the tblGrid element</param>
        public static void WriteGridAfterElement
        (
          XmlPartManagerBase partManager
          , ST_DecimalNumber valValue
        )
        {
            WriteCT_DecimalNumberElement(partManager, gridAfter, valValue);
        }

        #endregion //WriteGridAfterElement

        #region ReadGridBeforeElement

        /// <summary>
        /// This element specifies the number of unit-wide grid columns that shall be skipped before the rendering of cells in this row begins. 
        /// <para>When this element is omitted, the parent document's newly created table rows shall default to no grid spaces before cells are rendered.</para>
        /// </summary>
        /// <param name="valValue">ST_DecimalNumber, 1 - no more than the total number of columns specified by the tblGrid element</param>
        public static void ReadGridBeforeElement
        (
          XmlPartManagerBase partManager
          , out ST_DecimalNumber valValue // required
        )
        {
            ReadCT_DecimalNumberElement(partManager, gridBefore, out valValue);
        }

        #endregion //ReadGridBeforeElement

        #region WriteGridBeforeElement

        /// <summary>
        /// This element specifies the number of unit-wide grid columns that shall be skipped before the rendering of cells in this row begins. 
        /// <para>When this element is omitted, the parent document's newly created table rows shall default to no grid spaces before cells are rendered.</para>
        /// </summary>
        /// <param name="valValue">ST_DecimalNumber, 1 - no more than the total number of columns specified by the tblGrid element</param>
        public static void WriteGridBeforeElement(
          XmlPartManagerBase partManager
          , ST_DecimalNumber valValue
        )
        {
            WriteCT_DecimalNumberElement(partManager, gridBefore, valValue);
        }

        #endregion //WriteGridBeforeElement

        #region ReadGridColElement

        // Complex Type: a:CT_TableGridCol 
        /// <summary>
        /// This element specifies, using a twips measurement, the width of this unit width column. 
        /// <para>Each column in a table shall be of a uniform width, specified as part of the table layout algorithm, by summing the specified widths of each affected cell (or table default cell spacing) at any point in the table. </para>
        /// </summary>
        /// <param name="wValue">ST_TwipsMeasure</param>
        public static void ReadGridColElement
        (
          XmlPartManagerBase partManager
          , out ST_TwipsMeasure wValue // required
        )
        {
            wValue = default(ST_TwipsMeasure);

            foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = attributeValue.AttributeName;
                string strictName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
                if (strictName == w)
                {
                    wValue = ST_TwipsMeasure.Parse(attributeValue.Value);
                }
            }

        }

        #endregion // ReadGridColElement

        #region WriteGridColElement

        // Complex Type: a:CT_TableGridCol 
        /// <summary>
        /// This element specifies, using a twips measurement, the width of this unit width column. 
        /// <para>Each column in a table shall be of a uniform width, specified as part of the table layout algorithm, by summing the specified widths of each affected cell (or table default cell spacing) at any point in the table. </para>
        /// </summary>
        /// <param name="wValue">ST_TwipsMeasure</param>
        public static void WriteGridColElement
        (
          XmlPartManagerBase partManager
          , ST_TwipsMeasure wValue // required
        )
        {
            partManager.XmlWriteManager.WriteStartElement(gridCol, "w");

            string attrValue = wValue.ToString();
            partManager.XmlWriteManager.WriteAttribute(w, attrValue);

        }
        #endregion //WriteGridColElement

        #region ReadGridSpanElement

        /// <summary>
        /// This element specifies the number of table grid columns spanned by the current cell. 
        /// <para>This shall not be less than 1. A span of 1 indicates that this cell is not merged with any preceding cell. This element is omitted when it is equal to 1.</para>
        /// </summary>
        /// <param name="valValue">ST_DecimalNumber</param>
        public static void ReadGridSpanElement
        (
          XmlPartManagerBase partManager
          , out ST_DecimalNumber valValue // required
        )
        {
            ReadCT_DecimalNumberElement(partManager, gridSpan, out valValue);
        }

        #endregion // ReadGridSpanElement

        #region WriteGridSpanElement

        /// <summary>
        /// This element specifies the number of table grid columns spanned by the current cell. 
        /// <para>This shall not be less than 1. A span of 1 indicates that this cell is not merged with any preceding cell. This element is omitted when it is equal to 1.</para>
        /// </summary>
        /// <param name="valValue">ST_DecimalNumber</param>
        public static void WriteGridSpanElement
        (
          XmlPartManagerBase partManager
          , ST_DecimalNumber valValue // required         
        )
        {
            WriteCT_DecimalNumberElement(partManager, gridSpan, valValue);
        }


        #endregion // WriteGridSpanElement

        #region ReadHeaderElement

        /// <summary>
        /// This element specifies whether this particular row enters the header of every formatted instance of the parent table. 
        /// <para>When this element is omitted, the parent table row shall not be considered a header row.</para>
        /// </summary>
        /// <param name="valValue">String</param>
        public static void ReadHeaderElement
        (
          XmlPartManagerBase partManager
          , out string valValue
        )
        {
            ReadCT_StringElement(partManager, header, out valValue);
        }

        #endregion //ReadHeaderElement

        #region WriteHeaderElement

        /// <summary>
        /// This element specifies whether this particular row enters the header of every formatted instance of the parent table.
        /// <para>When this element is omitted, the parent table row shall not be considered a header row.</para>
        /// </summary>
        /// <param name="valValue">String</param>
        public static void WriteHeaderElement
        (
          XmlPartManagerBase partManager
          , string valValue
        )
        {
            WriteCT_StringElement(partManager, header, valValue);
        }

        #endregion //WriteHeaderElement

        #endregion //ReadTwipsElement

        #region ReadHeadersElement // undocumented

        /// <summary>
        /// Contains a table page and column break property. [undocumented]
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadHeadersElement(XmlPartManagerBase partManager)
        {
            foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = attributeValue.AttributeName;
                string strictName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
                switch (strictName)
                {
                    // no attributes for headers!
                    default:
                        break;
                }
            }
        }

        #endregion // ReadHeadersElement

        #region WriteHeadersElement // undocumented

        /// <summary>
        /// Contains a table page and column break property. [undocumented]
        /// </summary>
        public static void WriteHeadersElement(XmlPartManagerBase partManager)
        {
            partManager.XmlWriteManager.WriteStartElement(headers, "w");


        }

        #endregion // WriteHeadersElement

        #region ReadHiddenElement

        /// <summary>
        /// Specifies whether the contents of this run are hidden from display when the 
        /// document is displayed. 
        /// <para>When this element is omitted, the value shall be determined by the parent style's hidden element (§17.7.5.15). 
        /// If the parent style is omitted, the contents of this run are not hidden.</para>
        /// </summary>
        /// <param name="valValue">ST_OnOff</param>
        public static void ReadHiddenElement
        (
          XmlPartManagerBase partManager
          , out bool valValue // required
        )
        {
            ReadCT_OnOffElement(partManager, hidden, out valValue);
        }

        #endregion //ReadHiddenElement

        #region WriteHiddenElement

        /// <summary>
        /// Specifies whether the contents of this run are hidden from display when the 
        /// document is displayed. 
        /// <para>When this element is omitted, the value shall be determined by the parent style's hidden element (§17.7.5.15). 
        /// If the parent style is omitted, the contents of this run are not hidden.</para>
        /// </summary>
        /// <param name="valValue">ST_OnOff</param>
        public static void WriteHiddenElement
        (
          XmlPartManagerBase partManager
          , bool valValue // required
        )
        {
            WriteCT_OnOffElement(partManager, hidden, valValue);
        }

        #endregion //WriteHiddenElement

        #region ReadHideMarkElement

        /// <summary>
        /// Specifies if the paragraph mark is considered hidden text. 
        /// <para>When this element is omitted, the value shall be considered to be off for the current paragraph.</para>
        /// </summary>
        /// <param name="valValue">ST_OnOff</param>
        public static void ReadHideMarkElement
          (
            XmlPartManagerBase partManager
            , out bool valValue // required
          )
        {
            ReadCT_OnOffElement(partManager, hideMark, out valValue);
        }

        #endregion //ReadHideMarkElement

        #region WriteHideMarkElement

        /// <summary>
        /// Specifies if the paragraph mark is considered hidden text. 
        /// <para>When this element is omitted, the value shall be considered to be off for the current paragraph.</para>
        /// </summary>
        /// <param name="valValue">ST_OnOff</param>
        public static void WriteHideMarkElement(
          XmlPartManagerBase partManager
          , bool valValue // required
        )
        {
            WriteCT_OnOffElement(partManager, hideMark, valValue);
        }

        #endregion //WriteHideMarkElement

        #region ReadHighlightElement

        // Complex Type: CT_Highlight 
        /// <summary>
        /// Specifies that the displayed glyphs shall have an, if no other higher precedence property impacts the highlighting, automatically determined color applied between the extents of
        /// this run in the main document. 
        /// <para>Typically, the automatic color is black text with a bright yellow colored dropper under the glyph region. The color is intentionally undefined as this allows the hosting
        /// application to best manage the selection of the color. </para>
        /// <para>When this element is omitted, the default value is no color applied to the text as highlight. </para>
        /// </summary>
        /// <param name="valValue">ST_HighlightColor</param>
        public static void ReadHighlightElement
        (
          XmlPartManagerBase partManager
          , out ST_HighlightColor valValue // required
        )
        {
            valValue = ST_HighlightColor.none;

            foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = attributeValue.AttributeName;
                string strictName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
                if (strictName == val)
                {
                    valValue = ParseAttributeEnumValue(attributeValue.Value, valValue);
                }
            }
        }

        #endregion //ReadHighlightElement

        #region WriteHighlightElement

        // Complex Type: CT_Highlight 
        /// <summary>
        /// Specifies that the displayed glyphs shall have an, if no other higher precedence property impacts the highlighting, automatically determined color applied between the extents of
        /// this run in the main document. 
        /// <para>Typically, the automatic color is black text with a bright yellow colored dropper under the glyph region. The color is intentionally undefined as this allows the hosting
        /// application to best manage the selection of the color. </para>
        /// <para>When this element is omitted, the default value is no color applied to the text as highlight. </para>
        /// </summary>
        /// <param name="valValue">ST_HighlightColor</param>
        public static void WriteHighlightElement(
          XmlPartManagerBase partManager
          , ST_HighlightColor valValue // required
        )
        {
            partManager.XmlWriteManager.WriteStartElement(highlight, "w");

            string attrValue = GetEnumAttributeString<ST_HighlightColor>(valValue);
            partManager.XmlWriteManager.WriteAttribute(val, attrValue);
        }

        #endregion //WriteHighlightElement

        #region ReadHyperlinkElement

        /// <summary>
        /// 17.16.22 Hyperlink (Hyperlink Object)
        /// <para>This element specifies that the child run content (EG_ContentRunContent) is a hyperlink.</para>
        /// </summary>
        /// <param name="partManager"></param>
        /// <param name="tgtFrameValue">ST_String</param>
        /// <param name="tooltipValue">ST_String</param>
        /// <param name="docLocationValue">ST_String</param>
        /// <param name="historyValue">ST_OnOff</param>
        /// <param name="anchorValue">String</param>
        /// <param name="idValue">String</param>
        public static void ReadHyperlinkElement
          (
            XmlPartManagerBase partManager
            , out string tgtFrameValue
            , out string tooltipValue
            , out string docLocationValue
            , out bool historyValue
            , out string anchorValue
            , out string idValue
          )
        {
            tgtFrameValue = null;
            tooltipValue = null;
            docLocationValue = null;
            historyValue = false;
            anchorValue = null;
            idValue = null;

            foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = attributeValue.AttributeName;
                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case tgtFrame:
                        tgtFrameValue = attributeValue.Value;
                        break;
                    case tooltip:
                        tooltipValue = attributeValue.Value;
                        break;
                    case docLocation:
                        docLocationValue = attributeValue.Value;
                        break;
                    case history:
                        historyValue = ST_OnOff.ParseBool(attributeValue.Value);
                        break;
                    case "http://purl.oclc.org/ooxml/wordprocessingml/main/anchor":
                        anchorValue = attributeValue.Value;
                        break;
                    case "http://purl.oclc.org/ooxml/officeDocument/relationships/id":
                        idValue = attributeValue.Value;
                        break;
                }
            }
        }

        #endregion // ReadHyperlinkElement

        #region WriteHyperlinkElement

        /// <summary>
        /// This element specifies that the child run content (EG_ContentRunContent) is a hyperlink.
        /// </summary>
        /// <param name="partManager"></param>
        /// <param name="tgtFrameValue">ST_String</param>
        /// <param name="tooltipValue">ST_String</param>
        /// <param name="docLocationValue">ST_String</param>
        /// <param name="historyValue">ST_OnOff</param>
        /// <param name="anchorValue">String</param>
        /// <param name="idValue">String</param>
        public static void WriteHyperlinkElement
          (
            XmlPartManagerBase partManager
            , string tgtFrameValue
            , string tooltipValue
            , string docLocationValue
            , bool historyValue
            , string anchorValue
            , string idValue
          )
        {
            partManager.XmlWriteManager.WriteStartElement(hyperlink, "w");

            string attrValue;
            attrValue = tgtFrameValue;
            partManager.XmlWriteManager.WriteAttribute(tgtFrame, attrValue);

            attrValue = tooltipValue;
            partManager.XmlWriteManager.WriteAttribute(tooltip, attrValue);

            attrValue = docLocationValue;
            partManager.XmlWriteManager.WriteAttribute(docLocation, attrValue);

            if (historyValue)
            {
                attrValue = ST_OnOff.ToString(historyValue);
                partManager.XmlWriteManager.WriteAttribute(history, attrValue);
            }
            attrValue = anchorValue;
            partManager.XmlWriteManager.WriteAttribute("http://purl.oclc.org/ooxml/wordprocessingml/main/anchor", attrValue);

            attrValue = idValue;
            partManager.XmlWriteManager.WriteAttribute("http://purl.oclc.org/ooxml/officeDocument/relationships/id", attrValue);
        }

        #endregion // WriteHyperlinkElement

        #region ReadICsElement

        /// <summary>
        /// (Uses Complex Script Characteristics) This element specifies whether the contents of this run are displayed with a complex script formatting treatment and shall ignore the formatting for this run when the run's Unicode contents are classified as complex script.
        /// 
        /// This element specifies that specific formatting properties shall be used when displaying glyphs which have a Unicode complex script characteristic. 
        /// These properties include:
        /// - bold (§17.3.2.2, §17.3.2.3)
        /// - color (§17.3.2.6)
        /// - highlight (§17.3.2.15)
        /// - italics (§17.3.2.16, §17.3.2.17)
        /// - shading (§17.3.2.32)
        /// - underline (§17.3.2.40)
        /// 
        /// Details can be obtained in the Unicode Standard Annex #24: "Unicode Script Property" [Note: The ISO/IEC Unicode has not yet documented complex scripts, and Unicode is used instead. end note].
        /// </summary>
        /// <param name="valValue">ST_OnOff</param>
        public static void ReadICsElement
          (
            XmlPartManagerBase partManager
            , out bool valValue // required
          )
        {
            ReadCT_OnOffElement(partManager, iCs, out valValue);
        }

        #endregion //ReadICsElement

        #region WriteICsElement

        /// <summary>
        /// (Uses Complex Script Characteristics) This element specifies whether the contents of this run are displayed with a complex script formatting treatment and shall ignore the formatting for this run when the run's Unicode contents are classified as complex script.
        /// 
        /// This element specifies that specific formatting properties shall be used when displaying glyphs which have a Unicode complex script characteristic. 
        /// These properties include:
        /// - bold (§17.3.2.2, §17.3.2.3)
        /// - color (§17.3.2.6)
        /// - highlight (§17.3.2.15)
        /// - italics (§17.3.2.16, §17.3.2.17)
        /// - shading (§17.3.2.32)
        /// - underline (§17.3.2.40)
        /// 
        /// Details can be obtained in the Unicode Standard Annex #24: "Unicode Script Property" [Note: The ISO/IEC Unicode has not yet documented complex scripts, and Unicode is used instead. end note].
        /// </summary>
        /// <param name="valValue">ST_OnOff</param>
        public static void WriteICsElement
          (
            XmlPartManagerBase partManager
            , bool valValue // required
          )
        {
            WriteCT_OnOffElement(partManager, iCs, valValue);
        }

        #endregion //WriteICsElement

        #region ReadIElement

        /// <summary>
        /// (Unicode Character Italics) This element specifies whether the current run shall be displayed using a non-cursive typestyle for Unicode characters in this run (ASCII and others).
        /// </summary>
        /// <param name="valValue">ST_OnOff</param>
        public static void ReadIElement(
          XmlPartManagerBase partManager
          , out bool valValue // required
        )
        {
            ReadCT_OnOffElement(partManager, i, out valValue);
        }

        #endregion //ReadIElement

        #region WriteIElement

        /// <summary>
        /// (Unicode Character Italics) This element specifies whether the current run shall be displayed using a non-cursive typestyle for Unicode characters in this run (ASCII and others).
        /// </summary>
        /// <param name="valValue">ST_OnOff</param>
        public static void WriteIElement(
          XmlPartManagerBase partManager
          , bool valValue // required
        )
        {
            WriteCT_OnOffElement(partManager, i, valValue);
        }

        #endregion //WriteIElement

        #region ReadIlvlElement

        /// <summary>
        /// This element specifies which level of the abstract numbering definition identified by the parent numId element shall be used as part of the current list membership.
        /// </summary>
        /// <param name="valValue">ST_DecimalNumber</param>
        public static void ReadIlvlElement(
          XmlPartManagerBase partManager
          , out ST_DecimalNumber valValue // required
        )
        {
            ReadCT_DecimalNumberElement(partManager, ilvl, out valValue);
        }

        #endregion //ReadIlvlElement

        #region WriteIlvlElement

        /// <summary>
        /// This element specifies which level of the abstract numbering definition identified by the parent numId element shall be used as part of the current list membership.
        /// </summary>
        /// <param name="valValue">ST_DecimalNumber</param>
        public static void WriteIlvlElement(
          XmlPartManagerBase partManager
          , ST_DecimalNumber valValue // required
        )
        {
            WriteCT_DecimalNumberElement(partManager, ilvl, valValue);
        }

        #endregion //WriteIlvlElement

        #region ReadImprintElement

        /// <summary>
        /// (Imprinted Text Effect) This element specifies whether the contents of a table cell shall be displayed using an imprinted text effect.
        /// If imprint formatting is enabled for a following run of text through the imprint element, no corresponding engraved text effect shall be drawn.
        /// The engrave element allows for the specification of an engrave property value.
        /// </summary>
        /// <param name="valValue">ST_OnOff</param>
        public static void ReadImprintElement(
          XmlPartManagerBase partManager
          , out bool valValue  // required
        )
        {
            ReadCT_OnOffElement(partManager, imprint, out valValue);
        }

        #endregion //ReadImprintElement

        #region WriteImprintElement

        /// <summary>
        /// (Imprinted Text Effect) This element specifies whether the contents of a table cell shall be displayed using an imprinted text effect.
        /// If imprint formatting is enabled for a following run of text through the imprint element, no corresponding engraved text effect shall be drawn.
        /// The engrave element allows for the specification of an engrave property value.
        /// </summary>
        /// <param name="valValue">ST_OnOff</param>
        public static void WriteImprintElement(
          XmlPartManagerBase partManager
          , bool valValue  // required
        )
        {
            WriteCT_OnOffElement(partManager, imprint, valValue);
        }

        #endregion //WriteImprintElement

        #region ReadIndElement

        /// <summary>
        /// This element specifies the indentation to be used when displaying the contents of this paragraph.
        /// </summary>
        /// <param name="startValue">ST_SignedTwipsMeasure</param>
        /// The left attribute is deprecated in the latest Transitional schema. It is, however, retained for existing consumers.
        /// <param name="startCharsValue">ST_DecimalNumber</param>
        /// <param name="endValue">ST_SignedTwipsMeasure</param>
        /// The right attribute is deprecated in the latest Transitional schema. It is, however, retained for existing consumers.
        /// <param name="endCharsValue">ST_DecimalNumber</param>
        /// <param name="hangingValue">ST_TwipsMeasure</param>
        /// <param name="hangingCharsValue">ST_DecimalNumber</param>
        /// <param name="firstLineValue">ST_TwipsMeasure</param>
        /// <param name="firstLineCharsValue">ST_DecimalNumber</param>
        public static void ReadIndElement
          (
            XmlPartManagerBase partManager
            , out ST_SignedTwipsMeasure? startValue // required, but here we use optional for easier writing
            , out ST_DecimalNumber? startCharsValue// optional
            , out ST_SignedTwipsMeasure? endValue // required, but here we use optional for easier writing
            , out ST_DecimalNumber? endCharsValue// optional
            , out ST_TwipsMeasure? hangingValue// optional
            , out ST_DecimalNumber? hangingCharsValue// optional
            , out ST_TwipsMeasure? firstLineValue// optional
            , out ST_DecimalNumber? firstLineCharsValue// optional
          )
        {
            startValue = null;
            startCharsValue = null;
            endValue = null;
            endCharsValue = null;
            hangingValue = null;
            hangingCharsValue = null;
            firstLineValue = null;
            firstLineCharsValue = null;

            foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = attributeValue.AttributeName;
                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case left:
                    case start:
                        startValue = ST_SignedTwipsMeasure.Parse(attributeValue.Value);
                        break;
                    case leftChars:
                    case startChars:
                        startCharsValue = ST_DecimalNumber.Parse(attributeValue.Value);
                        break;
                    case right:
                    case end:
                        endValue = ST_SignedTwipsMeasure.Parse(attributeValue.Value);
                        break;
                    case rightChars:
                    case endChars:
                        endCharsValue = ST_DecimalNumber.Parse(attributeValue.Value);
                        break;
                    case hanging:
                        hangingValue = ST_TwipsMeasure.Parse(attributeValue.Value);
                        break;
                    case hangingChars:
                        hangingCharsValue = ST_DecimalNumber.Parse(attributeValue.Value);
                        break;
                    case firstLine:
                        firstLineValue = ST_TwipsMeasure.Parse(attributeValue.Value);
                        break;
                    case firstLineChars:
                        firstLineCharsValue = ST_DecimalNumber.Parse(attributeValue.Value);
                        break;
                }
            }
        }

        #endregion //ReadIndElement
#endif
    }

    #endregion // WordprocessingMLMain
}
