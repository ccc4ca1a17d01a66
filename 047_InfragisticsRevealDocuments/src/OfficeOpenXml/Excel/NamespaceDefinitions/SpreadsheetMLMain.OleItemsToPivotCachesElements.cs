/*
 * Reads and writes the attributes of a run of SpreadsheetML elements, from oleItems through
 * pivotCaches, using the part manager's XML reader and writer. Most Read methods first set every
 * out parameter to a default, then walk the reader's CurrentElementAttributes, resolve each name
 * through GetStrictQualifiedName with the DocumentManager, and overwrite only the outputs whose
 * names match. Any attribute they do not recognise is skipped. Each Write method opens its element
 * with WriteStartElement and then emits attributes, mostly leaving out values equal to the
 * defaults the matching Read method starts from, so an omitted attribute reads back as that same
 * default. Read methods need the reader already positioned on the element, and no Write method
 * here writes an end element.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System;
using System.Diagnostics;
using System.Diagnostics.CodeAnalysis;
using System.Globalization;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Excel.NamespaceDefinitions
{
    internal sealed partial class SpreadsheetMLMain : XmlNamespaceDefinitionBase
    {

        #region Generated code - SpreadsheetMLMainUtility


        #region oleItems element

        /// <summary>
        /// Emits only the start of the oleItems element, with no attributes; child oleLink or item
        /// content and the closing of the element are not handled here.
        /// </summary>
        public static void WriteOleItemsElement(XmlPartManagerBase partManager)
        {
            // oleItems should not have any attributes
            partManager.XmlWriteManager.WriteStartElement(oleItems);
        }

        #endregion // oleItems element

        #region oleLink element

        /// <summary>
        /// Collects the relationship id and progId of the current oleLink element; either output
        /// stays null when its attribute is absent, so callers can tell a missing value from an
        /// empty one.
        /// </summary>
        public static void ReadOleLinkElement(XmlPartManagerBase partManager, out string idValue, out string progIdValue)
        {
            // Both outputs begin as null because the switch below assigns them only when a
            // matching attribute is found.
            idValue = null;
            progIdValue = null;
            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var qualifiedNameInfo = attribute.AttributeName;

                // The switch matches the name returned by GetStrictQualifiedName, so every case
                // label must be in that same form; attributes that match no case are ignored, and
                // a repeated name simply overwrites the earlier value.
                switch (qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    // The relationship id is matched by the full strict-namespace URI string
                    // rather than by a local-name constant, so it is recognised by namespace and
                    // not by its prefix.
                    case "http://purl.oclc.org/ooxml/officeDocument/relationships/id":
                        {
                            // NOTE: This is the relationship id used to reference the id specified in the corresponding Relationships part
                            idValue = attribute.Value;
                            break;
                        }
                    // progId is stored as the raw attribute text with no parsing or checking.
                    case progId_Attribute:
                        {
                            progIdValue = attribute.Value;
                            break;
                        }
                }
            }
        }

        /// <summary>
        /// This element specifies an OLE link entity in the file. This entity shall be represented by any entry in the 
        /// oleItems element within the workbook (§5.1.2.1.23). This element can be used to link to an OLE library. 
        /// 
        /// [Example: This could be used to deserialize a Word _Table object. Consider the case where a COM binary 
        /// application needs to store a reference to a Word _Table object inside a spreadsheet. The binary 
        /// application could serialize the reference into a PersistStorage() save, and then convert the 
        /// otherwise-opaque storage into ML:
        /// 
        ///     <oleLink r:id="rId3" progId="Word.Table.8">
        ///       <oleItem name="Table1" advise="1" preferPic="0" />
        ///       <oleItem name="Table2" advise="0" preferPic="1" />
        ///     </oleLink>
        ///     
        /// end example]
        /// </summary>
        public static void WriteOleLinkElement(XmlPartManagerBase partManager, string idValue = null, string progIdValue = null)
        {
            // Writes id before progId, and both values are handed to WriteAttribute with no null
            // check, unlike the optional attributes in the other Write methods here.
            partManager.XmlWriteManager.WriteStartElement(oleLink);
            var strValue = idValue;
            partManager.XmlWriteManager.WriteAttribute("http://purl.oclc.org/ooxml/officeDocument/relationships/id", strValue);
            strValue = progIdValue;
            partManager.XmlWriteManager.WriteAttribute(progId_Attribute, strValue);
        }

        #endregion // oleLink element

        #region outline element

        /// <summary>
        /// Delegates to the shared CT_BooleanProperty reader, passing the outline element name, so
        /// the val attribute parsing and its default are decided there rather than in this method.
        /// </summary>
        public static void ReadOutlineElement(XmlPartManagerBase partManager, out bool valValue)
        {
            ReadCT_BooleanPropertyElement(partManager, outline, out valValue);
        }

        /// <summary>
        /// Uses the shared boolean-property writer with the outline name; the default of true for
        /// valValue means a caller that passes nothing writes outline with a true value.
        /// </summary>
        public static void WriteOutlineElement(XmlPartManagerBase partManager, bool valValue = true)
        {
            WriteCT_BooleanPropertyElement(partManager, outline, valValue);
        }

        #endregion // outline element

        #region outlinePr element

        /// <summary>
        /// Reads the four outlinePr flags; the starting values must stay equal to the defaults that
        /// WriteOutlinePrElement compares against, or a written-then-read element would not
        /// round-trip.
        /// </summary>
        public static void ReadOutlinePrElement(XmlPartManagerBase partManager, out bool applyStylesValue, out bool summaryBelowValue, out bool summaryRightValue, out bool showOutlineSymbolsValue)
        {
            // Only applyStyles starts false; the other three start true, matching the comparisons
            // in the writer below.
            applyStylesValue = false;
            summaryBelowValue = true;
            summaryRightValue = true;
            showOutlineSymbolsValue = true;
            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var qualifiedNameInfo = attribute.AttributeName;

                // Each matched flag is parsed with ST_OnOff.ParseBool, and an attribute not listed
                // leaves its flag at the default set above.
                switch (qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case applyStyles_Attribute:
                        {
                            applyStylesValue = ST_OnOff.ParseBool(attribute.Value);
                            break;
                        }
                    case summaryBelow_Attribute:
                        {
                            summaryBelowValue = ST_OnOff.ParseBool(attribute.Value);
                            break;
                        }
                    case summaryRight_Attribute:
                        {
                            summaryRightValue = ST_OnOff.ParseBool(attribute.Value);
                            break;
                        }
                    case showOutlineSymbols_Attribute:
                        {
                            showOutlineSymbolsValue = ST_OnOff.ParseBool(attribute.Value);
                            break;
                        }
                }
            }
        }

        /// <summary>
        /// This element defines the outline and autoformat properties that are to be used when the
        /// worksheet contains outline symbols and rows or columns have been grouped by the user.
        /// </summary>
        public static void WriteOutlinePrElement(XmlPartManagerBase partManager, bool applyStylesValue = false, bool summaryBelowValue = true, bool summaryRightValue = true, bool showOutlineSymbolsValue = true)
        {
            // The element is opened first so that the conditional WriteAttribute calls below
            // attach to it.
            partManager.XmlWriteManager.WriteStartElement(outlinePr);
            string strValue;
            // An attribute is written only when its value differs from the default, so calling
            // this with all defaults produces a bare outlinePr element.
            if (false != applyStylesValue)
            {
                strValue = ST_OnOff.ToString(applyStylesValue);
                partManager.XmlWriteManager.WriteAttribute(applyStyles_Attribute, strValue);
            }
            // For example, summaryBelowValue false writes summaryBelow with
            // ST_OnOff.ToString(false); reading it back replaces the default true with the parsed
            // value, while true is omitted and reads back as the default.
            if (true != summaryBelowValue)
            {
                strValue = ST_OnOff.ToString(summaryBelowValue);
                partManager.XmlWriteManager.WriteAttribute(summaryBelow_Attribute, strValue);
            }
            if (true != summaryRightValue)
            {
                strValue = ST_OnOff.ToString(summaryRightValue);
                partManager.XmlWriteManager.WriteAttribute(summaryRight_Attribute, strValue);
            }
            // showOutlineSymbols follows the same rule: written only when false, because true is
            // the reader's starting value.
            if (true != showOutlineSymbolsValue)
            {
                strValue = ST_OnOff.ToString(showOutlineSymbolsValue);
                partManager.XmlWriteManager.WriteAttribute(showOutlineSymbols_Attribute, strValue);
            }
        }

        #endregion // outlinePr element

        #region pageMargins element

        /// <summary>
        /// Reads the six page margins as doubles; an absent attribute leaves its output at 0.0,
        /// because no check here enforces the required attributes.
        /// </summary>
        public static void ReadPageMarginsElement(XmlPartManagerBase partManager, out double leftValue, out double rightValue, out double topValue, out double bottomValue, out double headerValue, out double footerValue)
        {
            // All margins start at 0.0 so that each out parameter is assigned even when the
            // element carries fewer than six attributes.
            leftValue = 0.0;
            rightValue = 0.0;
            topValue = 0.0;
            bottomValue = 0.0;
            headerValue = 0.0;
            footerValue = 0.0;
            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var qualifiedNameInfo = attribute.AttributeName;

                // Matching is by strict qualified name, and each recognised attribute is parsed
                // independently, so their order in the XML does not matter.
                switch (qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case left_Attribute:
                        {
                            // required
                            leftValue = Double.Parse(attribute.Value, CultureInfo.InvariantCulture);
                            break;
                        }
                    case right_Attribute:
                        {
                            // required
                            rightValue = Double.Parse(attribute.Value, CultureInfo.InvariantCulture);
                            break;
                        }
                    case top_Attribute:
                        {
                            // required
                            topValue = Double.Parse(attribute.Value, CultureInfo.InvariantCulture);
                            break;
                        }
                    case bottom_Attribute:
                        {
                            // required
                            bottomValue = Double.Parse(attribute.Value, CultureInfo.InvariantCulture);
                            break;
                        }
                    case header_Attribute:
                        {
                            // required
                            headerValue = Double.Parse(attribute.Value, CultureInfo.InvariantCulture);
                            break;
                        }
                    case footer_Attribute:
                        {
                            // required
                            footerValue = Double.Parse(attribute.Value, CultureInfo.InvariantCulture);
                            break;
                        }
                }
            }
        }

        /// <summary>
        /// This element specifies the page margins for page left, page right, page top, page bottom,
        /// header, and footer.
        /// </summary>
        public static void WritePageMarginsElement(XmlPartManagerBase partManager, double leftValue, double rightValue, double topValue, double bottomValue, double headerValue, double footerValue)
        {
            // Unlike the optional-attribute writers, all six margins are written unconditionally,
            // so a margin of 0.0 still appears in the output.
            partManager.XmlWriteManager.WriteStartElement(pageMargins);
            string strValue;
            // Note: required attribute, so always write, even if the value is the default.
            strValue = (leftValue).ToString("R", CultureInfo.InvariantCulture);
            partManager.XmlWriteManager.WriteAttribute(left_Attribute, strValue);
            // Note: required attribute, so always write, even if the value is the default.
            strValue = (rightValue).ToString("R", CultureInfo.InvariantCulture);
            partManager.XmlWriteManager.WriteAttribute(right_Attribute, strValue);
            // Note: required attribute, so always write, even if the value is the default.
            strValue = (topValue).ToString("R", CultureInfo.InvariantCulture);
            partManager.XmlWriteManager.WriteAttribute(top_Attribute, strValue);
            // Note: required attribute, so always write, even if the value is the default.
            strValue = (bottomValue).ToString("R", CultureInfo.InvariantCulture);
            partManager.XmlWriteManager.WriteAttribute(bottom_Attribute, strValue);
            // Note: required attribute, so always write, even if the value is the default.
            strValue = (headerValue).ToString("R", CultureInfo.InvariantCulture);
            partManager.XmlWriteManager.WriteAttribute(header_Attribute, strValue);
            // Note: required attribute, so always write, even if the value is the default.
            strValue = (footerValue).ToString("R", CultureInfo.InvariantCulture);
            partManager.XmlWriteManager.WriteAttribute(footer_Attribute, strValue);
        }

        #endregion // pageMargins element

        #region pageSetup element

        /// <summary>
        /// Reads the pageSetup attributes into nineteen outputs; each starts at the default that
        /// WritePageSetupElement uses as its default and comparison value, so an omitted attribute
        /// and a written default give the same result.
        /// </summary>
        public static void ReadPageSetupElement(XmlPartManagerBase partManager, out uint paperSizeValue, out string paperHeightValue, out string paperWidthValue, out uint scaleValue, out uint firstPageNumberValue, out uint fitToWidthValue, out uint fitToHeightValue, out ST_PageOrder pageOrderValue, out ST_Orientation orientationValue, out bool usePrinterDefaultsValue, out bool blackAndWhiteValue, out bool draftValue, out ST_CellComments cellCommentsValue, out bool useFirstPageNumberValue, out ST_PrintError errorsValue, out uint horizontalDpiValue, out uint verticalDpiValue, out uint copiesValue, out string idValue)
        {
            // Defaults: paper size 1, scale 100, first page number 1, fit-to width and height 1,
            // 600 dpi each way and 1 copy, with the strings and relationship id left null.
            paperSizeValue = 1;
            paperHeightValue = null;
            paperWidthValue = null;
            scaleValue = 100;
            firstPageNumberValue = 1;
            fitToWidthValue = 1;
            fitToHeightValue = 1;
            pageOrderValue = ST_PageOrder.downThenOver;
            orientationValue = ST_Orientation._default;
            usePrinterDefaultsValue = true;
            blackAndWhiteValue = false;
            draftValue = false;
            cellCommentsValue = ST_CellComments.none;
            useFirstPageNumberValue = false;
            errorsValue = ST_PrintError.displayed;
            horizontalDpiValue = 600;
            verticalDpiValue = 600;
            copiesValue = 1;
            idValue = null;
            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var qualifiedNameInfo = attribute.AttributeName;

                // Attributes not covered by a case are skipped, and a name that appears twice
                // leaves the later value in its output.
                switch (qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case paperSize_Attribute:
                        {
                            // UInt32.Parse with the invariant culture throws a FormatException on
                            // non-numeric text and an OverflowException on negative or too-large
                            // values such as "-1" or "4294967296".
                            paperSizeValue = UInt32.Parse(attribute.Value, CultureInfo.InvariantCulture);
                            break;
                        }
                    case paperHeight_Attribute:
                        {
                            // paperHeight and paperWidth are kept as raw attribute text, not
                            // parsed into numbers, and the writer emits them back unchanged.
                            paperHeightValue = attribute.Value;
                            break;
                        }
                    case paperWidth_Attribute:
                        {
                            paperWidthValue = attribute.Value;
                            break;
                        }
                    case scale_Attribute:
                        {
                            scaleValue = UInt32.Parse(attribute.Value, CultureInfo.InvariantCulture);
                            break;
                        }
                    case firstPageNumber_Attribute:
                        {
                            firstPageNumberValue = UInt32.Parse(attribute.Value, CultureInfo.InvariantCulture);
                            break;
                        }
                    case fitToWidth_Attribute:
                        {
                            fitToWidthValue = UInt32.Parse(attribute.Value, CultureInfo.InvariantCulture);
                            break;
                        }
                    case fitToHeight_Attribute:
                        {
                            fitToHeightValue = UInt32.Parse(attribute.Value, CultureInfo.InvariantCulture);
                            break;
                        }
                    case pageOrder_Attribute:
                        {
                            // The enum attributes go through ParseAttributeEnumValue, which is
                            // given the default already stored in the output as its second
                            // argument.
                            pageOrderValue = ParseAttributeEnumValue<ST_PageOrder>(attribute.Value, pageOrderValue);
                            break;
                        }
                    case orientation_Attribute:
                        {
                            orientationValue = ParseAttributeEnumValue<ST_Orientation>(attribute.Value, orientationValue);
                            break;
                        }
                    case usePrinterDefaults_Attribute:
                        {
                            // The boolean options are parsed with ST_OnOff.ParseBool, the same
                            // helper the other readers in this file use.
                            usePrinterDefaultsValue = ST_OnOff.ParseBool(attribute.Value);
                            break;
                        }
                    case blackAndWhite_Attribute:
                        {
                            blackAndWhiteValue = ST_OnOff.ParseBool(attribute.Value);
                            break;
                        }
                    case draft_Attribute:
                        {
                            draftValue = ST_OnOff.ParseBool(attribute.Value);
                            break;
                        }
                    case cellComments_Attribute:
                        {
                            cellCommentsValue = ParseAttributeEnumValue<ST_CellComments>(attribute.Value, cellCommentsValue);
                            break;
                        }
                    case useFirstPageNumber_Attribute:
                        {
                            useFirstPageNumberValue = ST_OnOff.ParseBool(attribute.Value);
                            break;
                        }
                    case errors_Attribute:
                        {
                            errorsValue = ParseAttributeEnumValue<ST_PrintError>(attribute.Value, errorsValue);
                            break;
                        }
                    case horizontalDpi_Attribute:
                        {
                            horizontalDpiValue = UInt32.Parse(attribute.Value, CultureInfo.InvariantCulture);
                            break;
                        }
                    case verticalDpi_Attribute:
                        {
                            verticalDpiValue = UInt32.Parse(attribute.Value, CultureInfo.InvariantCulture);
                            break;
                        }
                    case copies_Attribute:
                        {
                            copiesValue = UInt32.Parse(attribute.Value, CultureInfo.InvariantCulture);
                            break;
                        }
                    // The relationship id is matched by its full strict-namespace URI and stored
                    // as raw text.
                    case "http://purl.oclc.org/ooxml/officeDocument/relationships/id":
                        {
                            idValue = attribute.Value;
                            break;
                        }
                }
            }
        }

        /// <summary>
        /// This element defines the print setup properties the user can set.
        /// </summary>
        public static void WritePageSetupElement(XmlPartManagerBase partManager, uint paperSizeValue = 1, string paperHeightValue = null, string paperWidthValue = null, uint scaleValue = 100, uint firstPageNumberValue = 1, uint fitToWidthValue = 1, uint fitToHeightValue = 1, ST_PageOrder pageOrderValue = ST_PageOrder.downThenOver, ST_Orientation orientationValue = ST_Orientation._default, bool usePrinterDefaultsValue = true, bool blackAndWhiteValue = false, bool draftValue = false, ST_CellComments cellCommentsValue = ST_CellComments.none, bool useFirstPageNumberValue = false, ST_PrintError errorsValue = ST_PrintError.displayed, uint horizontalDpiValue = 600, uint verticalDpiValue = 600, uint copiesValue = 1, string idValue = null)
        {
            // Each attribute below is written only when it differs from the default, so a call
            // with no optional arguments produces a pageSetup element with no attributes.
            partManager.XmlWriteManager.WriteStartElement(pageSetup);
            string strValue;
            // For example, paperSizeValue 9 writes paperSize="9", while 1 is left out and reads
            // back as 1.
            if (1 != paperSizeValue)
            {
                strValue = (paperSizeValue).ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(paperSize_Attribute, strValue);
            }
            // The string attributes use null as their default, so an empty string is still written
            // and only null is left out.
            if (null != paperHeightValue)
            {
                strValue = paperHeightValue;
                partManager.XmlWriteManager.WriteAttribute(paperHeight_Attribute, strValue);
            }
            if (null != paperWidthValue)
            {
                strValue = paperWidthValue;
                partManager.XmlWriteManager.WriteAttribute(paperWidth_Attribute, strValue);
            }
            // A scale of 75 writes scale="75"; 100 is omitted because ReadPageSetupElement starts
            // from 100.
            if (100 != scaleValue)
            {
                strValue = (scaleValue).ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(scale_Attribute, strValue);
            }
            if (1 != firstPageNumberValue)
            {
                strValue = (firstPageNumberValue).ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(firstPageNumber_Attribute, strValue);
            }
            if (1 != fitToWidthValue)
            {
                strValue = (fitToWidthValue).ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(fitToWidth_Attribute, strValue);
            }
            if (1 != fitToHeightValue)
            {
                strValue = (fitToHeightValue).ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(fitToHeight_Attribute, strValue);
            }
            // Enum values are turned into attribute text by GetEnumAttributeString and written
            // only when they differ from the enum default named in the parameter list.
            if (ST_PageOrder.downThenOver != pageOrderValue)
            {
                strValue = GetEnumAttributeString(pageOrderValue);
                partManager.XmlWriteManager.WriteAttribute(pageOrder_Attribute, strValue);
            }
            if (ST_Orientation._default != orientationValue)
            {
                strValue = GetEnumAttributeString(orientationValue);
                partManager.XmlWriteManager.WriteAttribute(orientation_Attribute, strValue);
            }
            // usePrinterDefaults defaults to true, so it is written only when false, whereas
            // blackAndWhite, draft and useFirstPageNumber below default to false and are written
            // only when true.
            if (true != usePrinterDefaultsValue)
            {
                strValue = ST_OnOff.ToString(usePrinterDefaultsValue);
                partManager.XmlWriteManager.WriteAttribute(usePrinterDefaults_Attribute, strValue);
            }
            if (false != blackAndWhiteValue)
            {
                strValue = ST_OnOff.ToString(blackAndWhiteValue);
                partManager.XmlWriteManager.WriteAttribute(blackAndWhite_Attribute, strValue);
            }
            if (false != draftValue)
            {
                strValue = ST_OnOff.ToString(draftValue);
                partManager.XmlWriteManager.WriteAttribute(draft_Attribute, strValue);
            }
            if (ST_CellComments.none != cellCommentsValue)
            {
                strValue = GetEnumAttributeString(cellCommentsValue);
                partManager.XmlWriteManager.WriteAttribute(cellComments_Attribute, strValue);
            }
            if (false != useFirstPageNumberValue)
            {
                strValue = ST_OnOff.ToString(useFirstPageNumberValue);
                partManager.XmlWriteManager.WriteAttribute(useFirstPageNumber_Attribute, strValue);
            }
            if (ST_PrintError.displayed != errorsValue)
            {
                strValue = GetEnumAttributeString(errorsValue);
                partManager.XmlWriteManager.WriteAttribute(errors_Attribute, strValue);
            }
            // The dpi values are compared against 600 separately, so a 300 by 600 setup writes
            // horizontalDpi only.
            if (600 != horizontalDpiValue)
            {
                strValue = (horizontalDpiValue).ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(horizontalDpi_Attribute, strValue);
            }
            if (600 != verticalDpiValue)
            {
                strValue = (verticalDpiValue).ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(verticalDpi_Attribute, strValue);
            }
            if (1 != copiesValue)
            {
                strValue = (copiesValue).ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(copies_Attribute, strValue);
            }
            // The relationship id is written last and only when not null, using the same strict
            // URI the reader matches.
            if (null != idValue)
            {
                strValue = idValue;
                partManager.XmlWriteManager.WriteAttribute("http://purl.oclc.org/ooxml/officeDocument/relationships/id", strValue);
            }
        }

        #endregion // pageSetup element

        #region pageSetUpPr element

        /// <summary>
        /// Reads the two pageSetUpPr flags; autoPageBreaks starts true and fitToPage starts false,
        /// matching the defaults and comparisons in WritePageSetUpPrElement.
        /// </summary>
        public static void ReadPageSetUpPrElement(XmlPartManagerBase partManager, out bool autoPageBreaksValue, out bool fitToPageValue)
        {
            autoPageBreaksValue = true;
            fitToPageValue = false;
            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var qualifiedNameInfo = attribute.AttributeName;

                // Only these two attribute names are matched; any other attribute is ignored.
                switch (qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case autoPageBreaks_Attribute:
                        {
                            autoPageBreaksValue = ST_OnOff.ParseBool(attribute.Value);
                            break;
                        }
                    case fitToPage_Attribute:
                        {
                            fitToPageValue = ST_OnOff.ParseBool(attribute.Value);
                            break;
                        }
                }
            }
        }

        /// <summary>
        /// This element specifies sheet-level page setup properties. 
        /// </summary>
        public static void WritePageSetUpPrElement(XmlPartManagerBase partManager, bool autoPageBreaksValue = true, bool fitToPageValue = false)
        {
            // With both arguments at their defaults the element is written with no attributes.
            partManager.XmlWriteManager.WriteStartElement(pageSetUpPr);
            string strValue;
            // autoPageBreaks is written only when false and fitToPage only when true, the opposite
            // of their defaults.
            if (true != autoPageBreaksValue)
            {
                strValue = ST_OnOff.ToString(autoPageBreaksValue);
                partManager.XmlWriteManager.WriteAttribute(autoPageBreaks_Attribute, strValue);
            }
            if (false != fitToPageValue)
            {
                strValue = ST_OnOff.ToString(fitToPageValue);
                partManager.XmlWriteManager.WriteAttribute(fitToPage_Attribute, strValue);
            }
        }

        #endregion // pageSetUpPr element

        #region pane element

        /// <summary>
        /// Reads the pane attributes; the split offsets are doubles, topLeftCell is kept as raw
        /// text, and the pane and state are enums, all starting from the defaults the writer uses.
        /// </summary>
        public static void ReadPaneElement(XmlPartManagerBase partManager, out double xSplitValue, out double ySplitValue, out string topLeftCellValue, out ST_Pane activePaneValue, out ST_PaneState stateValue)
        {
            // Zero split offsets and the topLeft and split enum values are the starting points, so
            // a pane element with no attributes yields exactly these.
            xSplitValue = 0.0;
            ySplitValue = 0.0;
            topLeftCellValue = null;
            activePaneValue = ST_Pane.topLeft;
            stateValue = ST_PaneState.split;
            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var qualifiedNameInfo = attribute.AttributeName;

                switch (qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case xSplit_Attribute:
                        {
                            // xSplit and ySplit are parsed with the invariant culture, so they are
                            // read as plain numbers with a '.' separator, and bad text throws.
                            xSplitValue = Double.Parse(attribute.Value, CultureInfo.InvariantCulture);
                            break;
                        }
                    case ySplit_Attribute:
                        {
                            ySplitValue = Double.Parse(attribute.Value, CultureInfo.InvariantCulture);
                            break;
                        }
                    case topLeftCell_Attribute:
                        {
                            // topLeftCell is not parsed here; its text is passed through as given.
                            topLeftCellValue = attribute.Value;
                            break;
                        }
                    case activePane_Attribute:
                        {
                            // activePane and state go through ParseAttributeEnumValue with their
                            // current defaults passed as the second argument.
                            activePaneValue = ParseAttributeEnumValue<ST_Pane>(attribute.Value, activePaneValue);
                            break;
                        }
                    case state_Attribute:
                        {
                            stateValue = ParseAttributeEnumValue<ST_PaneState>(attribute.Value, stateValue);
                            break;
                        }
                }
            }
        }

        /// <summary>
        /// This element defines the split or frozen pane properties of a sheet view.
        /// </summary>
        public static void WritePaneElement(XmlPartManagerBase partManager, double xSplitValue = 0.0, double ySplitValue = 0.0, string topLeftCellValue = null, ST_Pane activePaneValue = ST_Pane.topLeft, ST_PaneState stateValue = ST_PaneState.split)
        {
            // The split offsets and enums are written only when they differ from their defaults,
            // using "R" formatting for the doubles.
            partManager.XmlWriteManager.WriteStartElement(pane);
            string strValue;
            // The test is an exact floating-point comparison: 0.0 and -0.0 are both left out,
            // while any nonzero value, even a very small one, is written.
            if (0.0 != xSplitValue)
            {
                strValue = (xSplitValue).ToString("R", CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(xSplit_Attribute, strValue);
            }
            if (0.0 != ySplitValue)
            {
                strValue = (ySplitValue).ToString("R", CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(ySplit_Attribute, strValue);
            }
            // topLeftCell is passed to WriteAttribute with no default check, unlike the other pane
            // attributes around it.
            strValue = topLeftCellValue;
            partManager.XmlWriteManager.WriteAttribute(topLeftCell_Attribute, strValue);
            if (ST_Pane.topLeft != activePaneValue)
            {
                strValue = GetEnumAttributeString(activePaneValue);
                partManager.XmlWriteManager.WriteAttribute(activePane_Attribute, strValue);
            }
            if (ST_PaneState.split != stateValue)
            {
                strValue = GetEnumAttributeString(stateValue);
                partManager.XmlWriteManager.WriteAttribute(state_Attribute, strValue);
            }
        }

        #endregion // pane element

        #region patternFill element

        /// <summary>
        /// Reads patternType into a nullable value, so an absent attribute stays null and can be
        /// told apart from an explicit pattern type.
        /// </summary>
        public static void ReadPatternFillElement(XmlPartManagerBase partManager, out ST_PatternType? patternTypeValue)
        {
            patternTypeValue = null;
            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var qualifiedNameInfo = attribute.AttributeName;

                var strictQualifiedName = qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
                // Only one attribute is of interest, so an if comparison on the strict name takes
                // the place of the switch used elsewhere.
                if (strictQualifiedName == patternType_Attribute)
                {
                    // ST_PatternType.none is given as the second argument to
                    // ParseAttributeEnumValue, while the output starts as null when the attribute
                    // is absent.
                    patternTypeValue = ParseAttributeEnumValue(attribute.Value, ST_PatternType.none);
                }
            }
        }

        /// <summary>
        /// This element specifies a pattern to dithered two colors to create intermediate color. If any solid 
        /// colors are specified for the dither then no dither operation is required.
        /// </summary>
        public static void WritePatternFillElement(XmlPartManagerBase partManager, ST_PatternType? patternTypeValue = null)
        {
            // The element is opened before the optional attribute so that the attribute belongs to
            // it.
            partManager.XmlWriteManager.WriteStartElement(patternFill);
            // patternType is written only when a value is supplied; null gives a patternFill
            // element with no attributes, which ReadPatternFillElement reads back as null.
            if (patternTypeValue.HasValue)
            {
                var strValue = GetEnumAttributeString(patternTypeValue.Value);
                partManager.XmlWriteManager.WriteAttribute(patternType_Attribute, strValue);
            }
        }

        #endregion // patternFill element

        #region picture element

        /// <summary>
        /// Reads the background picture's relationship id; it stays null when no attribute matches
        /// the strict relationships URI.
        /// </summary>
        public static void ReadPictureElement(XmlPartManagerBase partManager, out string idValue)
        {
            idValue = null;
            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var qualifiedNameInfo = attribute.AttributeName;

                var strictQualifiedName = qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
                if (strictQualifiedName == "http://purl.oclc.org/ooxml/officeDocument/relationships/id")
                {
                    idValue = attribute.Value;
                }
            }
        }

        /// <summary>
        /// This element specifies a worksheet background picture. 
        /// 
        /// [Example:   <picture r:id="rId04"/>
        /// 
        /// The following relationship would be defined in the Relationships part that corresponds to the WorksheetPart that defined the above picture element.
        /// 
        /// <Relationship Id="rId04" Type="http://purl.oclc.org/ooxml/officeDocument/relationships/image" Target="media/image1.jpeg"/> end example]
        /// </summary>
        public static void WritePictureElement(XmlPartManagerBase partManager, string idValue)
        {
            // The relationship id is passed to WriteAttribute without a null check, so callers are
            // expected to supply it; the parameter has no default value.
            partManager.XmlWriteManager.WriteStartElement(picture);
            var strValue = idValue;
            partManager.XmlWriteManager.WriteAttribute("http://purl.oclc.org/ooxml/officeDocument/relationships/id", strValue);
        }

        #endregion // picture element

        #region pivotCache element

        /// <summary>
        /// Reads the cache id and relationship id of a pivotCache entry; both are marked as
        /// required, but a missing one leaves 0 or null since nothing here checks for presence.
        /// </summary>
        public static void ReadPivotCacheElement(XmlPartManagerBase partManager, out uint cacheIdValue, out string idValue)
        {
            // cacheId starts at 0 and the relationship id at null, so each out parameter is
            // assigned even if the element has no attributes.
            cacheIdValue = 0;
            idValue = null;
            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var qualifiedNameInfo = attribute.AttributeName;

                switch (qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case cacheId_Attribute:
                        {
                            // required
                            cacheIdValue = UInt32.Parse(attribute.Value, CultureInfo.InvariantCulture);
                            break;
                        }
                    case "http://purl.oclc.org/ooxml/officeDocument/relationships/id":
                        {
                            // required
                            // NOTE: This is the relationship id used to reference the pivotCacheDefinition part
                            idValue = attribute.Value;
                            break;
                        }
                }
            }
        }

        /// <summary>
        /// This element links a pivot table cache to the pivot cache definition part and specifies a unique id.
        /// </summary>
        public static void WritePivotCacheElement(XmlPartManagerBase partManager, uint cacheIdValue, string idValue)
        {
            // Both attributes are written every time, with no default comparison, because they are
            // required.
            partManager.XmlWriteManager.WriteStartElement(pivotCache);
            string strValue;
            // Note: required attribute, so always write, even if the value is the default.
            strValue = (cacheIdValue).ToString(CultureInfo.InvariantCulture);
            partManager.XmlWriteManager.WriteAttribute(cacheId_Attribute, strValue);
            // Note: required attribute, so always write, even if the value is the default.
            strValue = idValue;
            partManager.XmlWriteManager.WriteAttribute("http://purl.oclc.org/ooxml/officeDocument/relationships/id", strValue);
        }

        #endregion // pivotCache element

        #region pivotCaches element

        /// <summary>
        /// Because of the Conditional attribute, calls to this method take effect only in builds
        /// that define the DEBUG symbol; pivotCaches has no attributes to return, so there are no
        /// outputs.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadPivotCachesElement(XmlPartManagerBase partManager)
        {
            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var qualifiedNameInfo = attribute.AttributeName;

                qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
            }
        }

        /// <summary>
        /// This element defines the collection of references to pivot tables which share the same cache.
        /// </summary>
        public static void WritePivotCachesElement(XmlPartManagerBase partManager)
        {
            // Only the start of pivotCaches is written; its pivotCache children come from separate
            // WritePivotCacheElement calls.
            partManager.XmlWriteManager.WriteStartElement(pivotCaches);
        }

        #endregion // pivotCaches element

        #endregion
    }
}
