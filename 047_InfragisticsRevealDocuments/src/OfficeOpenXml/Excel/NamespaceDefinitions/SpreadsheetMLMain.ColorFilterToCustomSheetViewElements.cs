/*
 * Reads and writes the attributes of a run of SpreadsheetML elements, alphabetically from
 * colorFilter through customSheetView. Each Read method starts its out values at defaults, walks
 * the current element's attributes from the part manager's XmlReadManager, resolves each name to a
 * strict qualified name through the DocumentManager, and overwrites the matching value; unmatched
 * attributes are ignored. Each Write method opens its element with WriteStartElement and then
 * writes attributes, often leaving out those equal to the reader's default so that a missing
 * attribute stays missing across a round trip. No Write method here ends the element it starts, so
 * writing children and closing it is left to the caller.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Excel.NamespaceDefinitions
{
    internal sealed partial class SpreadsheetMLMain : XmlNamespaceDefinitionBase
    {
        /// <summary>
        /// Gives the dxfId and cellColor attributes of the current colorFilter element; dxfId stays
        /// null when absent and cellColor stays true when absent. If an attribute appears twice,
        /// the last one read wins, because each case simply overwrites.
        /// </summary>
        public static void ReadColorFilterElement(XmlPartManagerBase partManager, out uint? dxfIdValue, out bool cellColorValue)
        {
            // Defaults must be set before the loop because out parameters have to be assigned on
            // every path, including an element with no attributes.
            dxfIdValue = null;
            cellColorValue = true;

            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attributeName = attribute.AttributeName;

                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case dxfId_Attribute:
                        // UInt32.Parse throws FormatException on non-numeric text and
                        // OverflowException on negative or too-large values, so a malformed dxfId
                        // stops the read instead of falling back to null.
                        dxfIdValue = UInt32.Parse(attribute.Value, System.Globalization.CultureInfo.InvariantCulture);
                        break;

                    case cellColor_Attribute:
                        cellColorValue = ST_OnOff.ParseBool(attribute.Value);
                        break;

                }
            }
        }

        /// <summary>
        /// Starts a colorFilter element and writes its attributes; the parameter defaults match the
        /// defaults ReadColorFilterElement assigns.
        /// </summary>
        public static void WriteColorFilterElement(XmlPartManagerBase partManager, 
            uint? dxfIdValue = null, 
            bool cellColorValue = true)
        {
            partManager.XmlWriteManager.WriteStartElement(colorFilter);

            string attributeString;

            // dxfId is written only when a value was given, so a null read back from an element
            // without dxfId produces no attribute on write.
            if (dxfIdValue != null)
            {
                attributeString = dxfIdValue.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(dxfId_Attribute, attributeString);
            }

            // Unlike dxfId, cellColor is written every time, even when it holds its default of
            // true.
            attributeString = ST_OnOff.ToString(cellColorValue);
            partManager.XmlWriteManager.WriteAttribute(cellColor_Attribute, attributeString);
        }

        /// <summary>
        /// Only opens the colorScale element; it has no attributes to write.
        /// </summary>
        public static void WriteColorScaleElement(XmlPartManagerBase partManager)
        {
            partManager.XmlWriteManager.WriteStartElement(colorScale);
        }


        /// <summary>
        /// Because of Conditional("DEBUG"), the compiler drops every call to this method in builds
        /// without DEBUG defined, which is allowed only because it returns void and has no out
        /// parameters.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadColorsElement(XmlPartManagerBase partManager)
        {
            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attributeName = attribute.AttributeName;

                // The switch has no cases, so every attribute is resolved and then ignored; the
                // only effect is running the name resolution over each attribute.
                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                }
            }
        }

        /// <summary>
        /// Only opens the colors element; there are no attributes.
        /// </summary>
        public static void WriteColorsElement(XmlPartManagerBase partManager)
        {
            partManager.XmlWriteManager.WriteStartElement(colors);
        }


        /// <summary>
        /// Like ReadColorsElement, a DEBUG-only pass over the attributes with no cases, so nothing
        /// is kept.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadColsElement(XmlPartManagerBase partManager)
        {
            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attributeName = attribute.AttributeName;

                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                }
            }
        }

        /// <summary>
        /// Only opens the cols element.
        /// </summary>
        public static void WriteColsElement(XmlPartManagerBase partManager)
        {
            partManager.XmlWriteManager.WriteStartElement(cols);
        }


        /// <summary>
        /// Gives the ref, authorId, guid and shapeId attributes of the current comment element,
        /// each left at its default when the attribute is missing.
        /// </summary>
        public static void ReadCommentElement(XmlPartManagerBase partManager,
            out string refValue,
            out uint authorIdValue,
            out ST_Guid? guidValue,
            out uint? shapeIdValue)
        {
            refValue = null;
            // authorId has no "missing" state here: an element without the attribute yields 0, the
            // same as an explicit authorId of 0.
            authorIdValue = 0;
            guidValue = null;
            shapeIdValue = null;

            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attributeName = attribute.AttributeName;

                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case ref_Attribute:
                        refValue = attribute.Value;
                        break;

                    case authorId_Attribute:
                        authorIdValue = UInt32.Parse(attribute.Value, System.Globalization.CultureInfo.InvariantCulture);
                        break;

                    case guid_Attribute:
                        // ST_Guid.Parse handles the text; any failure on malformed input comes
                        // from that parser.
                        guidValue = ST_Guid.Parse(attribute.Value);
                        break;

                    case shapeId_Attribute:
                        shapeIdValue = UInt32.Parse(attribute.Value, System.Globalization.CultureInfo.InvariantCulture);
                        break;

                }
            }
        }

        /// <summary>
        /// Writes a comment element; ref and authorId are always written, and guid and shapeId only
        /// when they are not null.
        /// </summary>
        public static void WriteCommentElement(XmlPartManagerBase partManager,
            string refValue,
            uint authorIdValue,
            ST_Guid? guidValue = null,
            uint? shapeIdValue = null)
        {
            partManager.XmlWriteManager.WriteStartElement(comment);

            // refValue is passed on as it is, even when null; what happens then is up to
            // WriteAttribute.
            string attributeString = refValue;
            partManager.XmlWriteManager.WriteAttribute(ref_Attribute, attributeString);

            // The invariant culture keeps the number free of culture-specific formatting, so
            // authorId 1234 is always written as "1234".
            attributeString = authorIdValue.ToString(System.Globalization.CultureInfo.InvariantCulture);
            partManager.XmlWriteManager.WriteAttribute(authorId_Attribute, attributeString);

            // Writing guid and shapeId only when present mirrors the reader, which leaves them
            // null when the attributes are absent.
            if (guidValue != null)
            {
                attributeString = guidValue.Value.ToString();
                partManager.XmlWriteManager.WriteAttribute(guid_Attribute, attributeString);
            }

            if (shapeIdValue != null)
            {
                attributeString = shapeIdValue.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(shapeId_Attribute, attributeString);
            }
        }


        /// <summary>
        /// DEBUG-only pass over the commentList attributes with no cases, so nothing is kept.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadCommentListElement(XmlPartManagerBase partManager)
        {
            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attributeName = attribute.AttributeName;

                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                }
            }
        }

        /// <summary>
        /// Only opens the commentList element.
        /// </summary>
        public static void WriteCommentListElement(XmlPartManagerBase partManager)
        {
            partManager.XmlWriteManager.WriteStartElement(commentList);
        }


        /// <summary>
        /// DEBUG-only pass over the comments attributes with no cases, so nothing is kept.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadCommentsElement(XmlPartManagerBase partManager)
        {
            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attributeName = attribute.AttributeName;

                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                }
            }
        }

        /// <summary>
        /// Only opens the comments element.
        /// </summary>
        public static void WriteCommentsElement(XmlPartManagerBase partManager)
        {
            partManager.XmlWriteManager.WriteStartElement(comments);
        }


        /// <summary>
        /// condense carries only a boolean val, so reading it goes through the shared
        /// CT_BooleanProperty reader with the condense element name.
        /// </summary>
        public static void ReadCondenseElement(XmlPartManagerBase partManager,
            out bool valValue)
        {
            ReadCT_BooleanPropertyElement(partManager, condense, out valValue);
        }

        /// <summary>
        /// Writes condense through the shared CT_BooleanProperty writer; val defaults to true.
        /// </summary>
        public static void WriteCondenseElement(XmlPartManagerBase partManager, bool valValue = true)
        {
            WriteCT_BooleanPropertyElement(partManager, condense, valValue);
        }


        /// <summary>
        /// Gives the sqref list and pivot flag of the current conditionalFormatting element; sqref
        /// stays null when absent and pivot stays false.
        /// </summary>
        public static void ReadConditionalFormattingElement(XmlPartManagerBase partManager,
            out List<string> sqrefValue,
            out bool pivotValue)
        {
            sqrefValue = null;
            pivotValue = false;

            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attributeName = attribute.AttributeName;

                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case sqref_Attribute:
                        // ParseList turns the attribute text into a list; the lambda is an
                        // identity projection, so each item is kept as the string it was read as.
                        sqrefValue = ParseList<string>(attribute.Value, a =>
                        {
                            return a;
                        });
                        break;

                    case pivot_Attribute:
                        pivotValue = ST_OnOff.ParseBool(attribute.Value);
                        break;

                }
            }
        }

        /// <summary>
        /// Writes a conditionalFormatting element; sqref is written only when the list is not null,
        /// and pivot only when it is true.
        /// </summary>
        public static void WriteConditionalFormattingElement(XmlPartManagerBase partManager, 
            List<string> sqrefValue, 
            bool pivotValue = false)
        {
            partManager.XmlWriteManager.WriteStartElement(conditionalFormatting);

            string attributeString;

            if (sqrefValue != null)
            {
                // Items are joined with single spaces, so ["A1:B2", "D4"] is written as "A1:B2
                // D4"; an empty list gives an empty string, not a missing attribute.
                attributeString = String.Join(" ", sqrefValue);
                partManager.XmlWriteManager.WriteAttribute(sqref_Attribute, attributeString);
            }

            // pivot is written only when true, matching the reader's false default, so the written
            // value is always the true form from ST_OnOff.ToString.
            if (pivotValue)
            {
                attributeString = ST_OnOff.ToString(pivotValue);
                partManager.XmlWriteManager.WriteAttribute(pivot_Attribute, attributeString);
            }
        }


        /// <summary>
        /// Gives the shapeId, relationship id and name attributes of the current control element;
        /// shapeId is 0 when absent and the two strings are null.
        /// </summary>
        public static void ReadControlElement(XmlPartManagerBase partManager,
            out uint shapeIdValue,
            out string idValue,
            out string nameValue)
        {
            shapeIdValue = 0;
            idValue = null;
            nameValue = null;
 
            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attributeName = attribute.AttributeName;

                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case shapeId_Attribute:
                        shapeIdValue = UInt32.Parse(attribute.Value, System.Globalization.CultureInfo.InvariantCulture);
                        break;

                    // The relationship id is matched by its full namespace-qualified name as a
                    // literal, not by a named constant; since the switch compares strict qualified
                    // names, this literal has to match what GetStrictQualifiedName returns.
                    case "http://purl.oclc.org/ooxml/officeDocument/relationships/id":
                        idValue = attribute.Value;
                        break;

                    case name_Attribute:
                        nameValue = attribute.Value;
                        break;

                }
            }
        }

        /// <summary>
        /// Writes a control element; shapeId and the relationship id are always written, and name
        /// is passed on even when it is null.
        /// </summary>
        public static void WriteControlElement(XmlPartManagerBase partManager,
            uint shapeIdValue,
            string idValue,
            string nameValue = null)
        {
            partManager.XmlWriteManager.WriteStartElement(control);

            string attributeString = shapeIdValue.ToString(System.Globalization.CultureInfo.InvariantCulture);
            partManager.XmlWriteManager.WriteAttribute(shapeId_Attribute, attributeString);

            attributeString = idValue;
            // The relationship id is written under the same full qualified literal that
            // ReadControlElement matches on.
            partManager.XmlWriteManager.WriteAttribute("http://purl.oclc.org/ooxml/officeDocument/relationships/id", attributeString);

            attributeString = nameValue;
            partManager.XmlWriteManager.WriteAttribute(name_Attribute, attributeString);
        }


        /// <summary>
        /// Gives all fifteen attributes of the current controlPr element, each started at the
        /// default that WriteControlPrElement uses to decide what to leave out.
        /// </summary>
        public static void ReadControlPrElement(XmlPartManagerBase partManager,
            out bool lockedValue,
            out bool defaultSizeValue,
            out bool printValue,
            out bool disabledValue,
            out bool recalcAlwaysValue,
            out bool uiObjectValue,
            out bool autoFillValue,
            out bool autoLineValue,
            out bool autoPictValue,
            out string macroValue,
            out string altTextValue,
            out string linkedCellValue,
            out string listFillRangeValue,
            out string cfValue,
            out string idValue)
        {
            // locked, defaultSize, print, autoFill, autoLine and autoPict default to true;
            // disabled, recalcAlways and uiObject default to false. A change here has to be
            // matched in the writer's parameter defaults and omission checks.
            lockedValue = true;
            defaultSizeValue = true;
            printValue = true;
            disabledValue = false;
            recalcAlwaysValue = false;
            uiObjectValue = false;
            autoFillValue = true;
            autoLineValue = true;
            autoPictValue = true;
            macroValue = null;
            altTextValue = null;
            linkedCellValue = null;
            listFillRangeValue = null;
            // cf is the only string with a non-null default; the reader's "pict" matches the
            // writer's parameter default.
            cfValue = "pict";
            idValue = null;

            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attributeName = attribute.AttributeName;

                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case locked_Attribute:
                        lockedValue = ST_OnOff.ParseBool(attribute.Value);
                        break;

                    case defaultSize_Attribute:
                        defaultSizeValue = ST_OnOff.ParseBool(attribute.Value);
                        break;

                    case print_Attribute:
                        printValue = ST_OnOff.ParseBool(attribute.Value);
                        break;

                    case disabled_Attribute:
                        disabledValue = ST_OnOff.ParseBool(attribute.Value);
                        break;

                    case recalcAlways_Attribute:
                        recalcAlwaysValue = ST_OnOff.ParseBool(attribute.Value);
                        break;

                    case uiObject_Attribute:
                        uiObjectValue = ST_OnOff.ParseBool(attribute.Value);
                        break;

                    case autoFill_Attribute:
                        autoFillValue = ST_OnOff.ParseBool(attribute.Value);
                        break;

                    case autoLine_Attribute:
                        autoLineValue = ST_OnOff.ParseBool(attribute.Value);
                        break;

                    case autoPict_Attribute:
                        autoPictValue = ST_OnOff.ParseBool(attribute.Value);
                        break;

                    case macro_Attribute:
                        macroValue = attribute.Value;
                        break;

                    case altText_Attribute:
                        altTextValue = attribute.Value;
                        break;

                    case linkedCell_Attribute:
                        linkedCellValue = attribute.Value;
                        break;

                    case listFillRange_Attribute:
                        listFillRangeValue = attribute.Value;
                        break;

                    case cf_Attribute:
                        cfValue = attribute.Value;
                        break;

                    case "http://purl.oclc.org/ooxml/officeDocument/relationships/id":
                        idValue = attribute.Value;
                        break;

                }
            }
        }

        /// <summary>
        /// Writes a controlPr element; the parameter defaults repeat the reader's defaults, so
        /// calling it with no arguments after the part manager writes an element with no boolean
        /// attributes.
        /// </summary>
        public static void WriteControlPrElement(XmlPartManagerBase partManager,
            bool lockedValue = true,
            bool defaultSizeValue = true,
            bool printValue = true,
            bool disabledValue = false,
            bool recalcAlwaysValue = false,
            bool uiObjectValue = false,
            bool autoFillValue = true,
            bool autoLineValue = true,
            bool autoPictValue = true,
            string macroValue = null,
            string altTextValue = null,
            string linkedCellValue = null,
            string listFillRangeValue = null,
            string cfValue = "pict",
            string idValue = null)
        {
            partManager.XmlWriteManager.WriteStartElement(controlPr);

            string attributeString;

            // Each boolean is written only when it differs from its default: the first three and
            // the last three are written only when false, and disabled, recalcAlways and uiObject
            // only when true.
            if (lockedValue != true)
            {
                attributeString = ST_OnOff.ToString(lockedValue);
                partManager.XmlWriteManager.WriteAttribute(locked_Attribute, attributeString);
            }

            if (defaultSizeValue != true)
            {
                attributeString = ST_OnOff.ToString(defaultSizeValue);
                partManager.XmlWriteManager.WriteAttribute(defaultSize_Attribute, attributeString);
            }

            if (printValue != true)
            {
                attributeString = ST_OnOff.ToString(printValue);
                partManager.XmlWriteManager.WriteAttribute(print_Attribute, attributeString);
            }

            if (disabledValue != false)
            {
                attributeString = ST_OnOff.ToString(disabledValue);
                partManager.XmlWriteManager.WriteAttribute(disabled_Attribute, attributeString);
            }

            if (recalcAlwaysValue != false)
            {
                attributeString = ST_OnOff.ToString(recalcAlwaysValue);
                partManager.XmlWriteManager.WriteAttribute(recalcAlways_Attribute, attributeString);
            }

            if (uiObjectValue != false)
            {
                attributeString = ST_OnOff.ToString(uiObjectValue);
                partManager.XmlWriteManager.WriteAttribute(uiObject_Attribute, attributeString);
            }

            if (autoFillValue != true)
            {
                attributeString = ST_OnOff.ToString(autoFillValue);
                partManager.XmlWriteManager.WriteAttribute(autoFill_Attribute, attributeString);
            }

            if (autoLineValue != true)
            {
                attributeString = ST_OnOff.ToString(autoLineValue);
                partManager.XmlWriteManager.WriteAttribute(autoLine_Attribute, attributeString);
            }

            if (autoPictValue != true)
            {
                attributeString = ST_OnOff.ToString(autoPictValue);
                partManager.XmlWriteManager.WriteAttribute(autoPict_Attribute, attributeString);
            }

            // macro is written through DrawingNamespaceDefinitionBase.WriteMacroAttribute rather
            // than directly, so its name and output rules come from that shared helper.
            attributeString = macroValue;
            DrawingNamespaceDefinitionBase.WriteMacroAttribute(partManager, attributeString);

            // altText, linkedCell, listFillRange, cf and the relationship id are passed to
            // WriteAttribute without a null or default check; cf is passed even when it is the
            // default "pict".
            attributeString = altTextValue;
            partManager.XmlWriteManager.WriteAttribute(altText_Attribute, attributeString);

            attributeString = linkedCellValue;
            partManager.XmlWriteManager.WriteAttribute(linkedCell_Attribute, attributeString);

            attributeString = listFillRangeValue;
            partManager.XmlWriteManager.WriteAttribute(listFillRange_Attribute, attributeString);

            attributeString = cfValue;
            partManager.XmlWriteManager.WriteAttribute(cf_Attribute, attributeString);

            // The relationship id uses the same full qualified literal as ReadControlPrElement.
            attributeString = idValue;
            partManager.XmlWriteManager.WriteAttribute("http://purl.oclc.org/ooxml/officeDocument/relationships/id", attributeString);
        }


        /// <summary>
        /// DEBUG-only pass over the controls attributes with no cases, so nothing is kept.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadControlsElement(XmlPartManagerBase partManager)
        {
            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attributeName = attribute.AttributeName;

                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                }
            }
        }

        /// <summary>
        /// Only opens the controls element.
        /// </summary>
        public static void WriteControlsElement(XmlPartManagerBase partManager)
        {
            partManager.XmlWriteManager.WriteStartElement(controls);
        }


        /// <summary>
        /// Gives the guid, scale, state and zoomToFit attributes of a custom chart sheet view; guid
        /// is default(ST_Guid) when absent, since no null state is available for it.
        /// </summary>
        public static void ReadCustomChartSheetViewElement(XmlPartManagerBase partManager,
            out ST_Guid guidValue,
            out uint scaleValue,
            out ST_SheetState stateValue,
            out bool zoomToFitValue)
        {
            guidValue = default(ST_Guid);
            // scale starts at defaultIterateCountValue, the same constant
            // WriteCustomChartSheetViewElement compares against to decide whether to write scale.
            scaleValue = defaultIterateCountValue;
            stateValue = ST_SheetState.visible;
            zoomToFitValue = false;

            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attributeName = attribute.AttributeName;

                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case guid_Attribute:
                        guidValue = ST_Guid.Parse(attribute.Value);
                        break;

                    case scale_Attribute:
                        scaleValue = UInt32.Parse(attribute.Value, System.Globalization.CultureInfo.InvariantCulture);
                        break;

                    case state_Attribute:
                        // The current value, which is still visible unless state appeared earlier,
                        // is passed to ParseAttributeEnumValue together with the text.
                        stateValue = ParseAttributeEnumValue<ST_SheetState>(attribute.Value, stateValue);
                        break;

                    case zoomToFit_Attribute:
                        zoomToFitValue = ST_OnOff.ParseBool(attribute.Value);
                        break;

                }
            }
        }

        /// <summary>
        /// Writes a custom chart sheet view; guid is always written, and scale, state and zoomToFit
        /// only when they differ from the reader's defaults.
        /// </summary>
        public static void WriteCustomChartSheetViewElement(XmlPartManagerBase partManager,
            ST_Guid guidValue,
            uint scaleValue = 100,
            ST_SheetState stateValue = ST_SheetState.visible,
            bool zoomToFitValue = false)
        {
            // The element written is customSheetView, the same element name used for worksheet
            // custom views; only the attribute set differs.
            partManager.XmlWriteManager.WriteStartElement(customSheetView);

            string attributeString = guidValue.ToString();
            partManager.XmlWriteManager.WriteAttribute(guid_Attribute, attributeString);

            // Omission is decided by comparing with defaultIterateCountValue, not with the
            // parameter default of 100, so scale is left out exactly when it equals what the
            // reader assigns for a missing attribute.
            if (scaleValue != defaultIterateCountValue)
            {
                attributeString = scaleValue.ToString(System.Globalization.CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(scale_Attribute, attributeString);
            }

            if (stateValue != ST_SheetState.visible)
            {
                // GetEnumAttributeString turns the enum value into the attribute text, the
                // counterpart of ParseAttributeEnumValue on the read side.
                attributeString = GetEnumAttributeString<ST_SheetState>(stateValue);
                partManager.XmlWriteManager.WriteAttribute(state_Attribute, attributeString);
            }

            if (zoomToFitValue != false)
            {
                attributeString = ST_OnOff.ToString(zoomToFitValue);
                partManager.XmlWriteManager.WriteAttribute(zoomToFit_Attribute, attributeString);
            }
        }


        /// <summary>
        /// Gives the val and operator of the current customFilter element; operator defaults to
        /// equal and val to null.
        /// </summary>
        public static void ReadCustomFilterElement(XmlPartManagerBase partManager,
            out string valValue,
            out ST_FilterOperator operatorValue)
        {
            operatorValue = ST_FilterOperator.equal;
            valValue = null;

            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attributeName = attribute.AttributeName;

                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case operator_Attribute:
                        // Passing operatorValue supplies equal, or an earlier operator value, to
                        // ParseAttributeEnumValue along with the attribute text.
                        operatorValue = ParseAttributeEnumValue<ST_FilterOperator>(attribute.Value, operatorValue);
                        break;

                    case val_Attribute:
                        valValue = attribute.Value;
                        break;

                }
            }
        }

        /// <summary>
        /// Writes a customFilter element; operator is left out when it is equal, so an equal filter
        /// carries only val.
        /// </summary>
        public static void WriteCustomFilterElement(XmlPartManagerBase partManager,
            string valValue,
            ST_FilterOperator operatorValue = ST_FilterOperator.equal)
        {
            partManager.XmlWriteManager.WriteStartElement(customFilter);

            string attributeString;

            if (operatorValue != ST_FilterOperator.equal)
            {
                attributeString = GetEnumAttributeString<ST_FilterOperator>(operatorValue);
                partManager.XmlWriteManager.WriteAttribute(operator_Attribute, attributeString);
            }

            // val is written on every call, even when null; what happens then is up to
            // WriteAttribute.
            attributeString = valValue;
            partManager.XmlWriteManager.WriteAttribute(val_Attribute, attributeString);
        }


        /// <summary>
        /// Gives the and flag of the current customFilters element, false when absent.
        /// </summary>
        public static void ReadCustomFiltersElement(XmlPartManagerBase partManager,
            out bool andValue)
        {
            andValue = false;

            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attributeName = attribute.AttributeName;

                // With only one attribute to recognize, a single comparison takes the place of the
                // switch used elsewhere; any other attribute is ignored.
                var attributeNameString = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

                if (attributeNameString == and_Attribute)
                {
                    andValue = ST_OnOff.ParseBool(attribute.Value);
                }
            }
        }

        /// <summary>
        /// Writes customFilters and adds and only when true, matching the reader's false default.
        /// </summary>
        public static void WriteCustomFiltersElement(XmlPartManagerBase partManager,
            bool andValue = false)
        {
            partManager.XmlWriteManager.WriteStartElement(customFilters);

            if (andValue != false)
            {
                var attributeString = ST_OnOff.ToString(andValue);
                partManager.XmlWriteManager.WriteAttribute(and_Attribute, attributeString);
            }
        }


        /// <summary>
        /// Gives all twenty attributes of the current customSheetView element, each started at a
        /// default and overwritten only by an attribute that is present.
        /// </summary>
        public static void ReadCustomSheetViewElement(XmlPartManagerBase partManager,
            out ST_Guid guidValue,
            out uint scaleValue,
            out uint colorIdValue,
            out bool showPageBreaksValue,
            out bool showFormulasValue,
            out bool showGridLinesValue,
            out bool showRowColValue,
            out bool outlineSymbolsValue,
            out bool zeroValuesValue,
            out bool fitToPageValue,
            out bool printAreaValue,
            out bool filterValue,
            out bool showAutoFilterValue,
            out bool hiddenRowsValue,
            out bool hiddenColumnsValue,
            out ST_SheetState stateValue,
            out bool filterUniqueValue,
            out ST_SheetViewType viewValue,
            out bool showRulerValue,
            out string topLeftCellValue)
        {
            // guid has no null state and becomes default(ST_Guid) when the attribute is missing;
            // callers cannot tell that apart from an explicit value equal to the default.
            guidValue = default(ST_Guid);
            scaleValue = defaultIterateCountValue;
            // colorId starts at 64 when the attribute is absent; as with scale, any explicit value
            // replaces it through UInt32.Parse, which throws on text that is not a valid unsigned
            // 32-bit number.
            colorIdValue = 64;
            showPageBreaksValue = false;
            showFormulasValue = false;
            // showGridLines, showRowCol, outlineSymbols, zeroValues and showRuler default to true;
            // the other flags default to false.
            showGridLinesValue = true;
            showRowColValue = true;
            outlineSymbolsValue = true;
            zeroValuesValue = true;
            fitToPageValue = false;
            printAreaValue = false;
            filterValue = false;
            showAutoFilterValue = false;
            hiddenRowsValue = false;
            hiddenColumnsValue = false;
            stateValue = ST_SheetState.visible;
            filterUniqueValue = false;
            viewValue = ST_SheetViewType.normal;
            showRulerValue = true;
            topLeftCellValue = null;

            // Attribute order does not matter because each case assigns one out value; a repeated
            // attribute leaves the last value read.
            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attributeName = attribute.AttributeName;

                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case guid_Attribute:
                        guidValue = ST_Guid.Parse(attribute.Value);
                        break;

                    case scale_Attribute:
                        scaleValue = UInt32.Parse(attribute.Value, System.Globalization.CultureInfo.InvariantCulture);
                        break;

                    case colorId_Attribute:
                        colorIdValue = UInt32.Parse(attribute.Value, System.Globalization.CultureInfo.InvariantCulture);
                        break;

                    case showPageBreaks_Attribute:
                        showPageBreaksValue = ST_OnOff.ParseBool(attribute.Value);
                        break;

                    case showFormulas_Attribute:
                        showFormulasValue = ST_OnOff.ParseBool(attribute.Value);
                        break;

                    case showGridLines_Attribute:
                        showGridLinesValue = ST_OnOff.ParseBool(attribute.Value);
                        break;

                    case showRowCol_Attribute:
                        showRowColValue = ST_OnOff.ParseBool(attribute.Value);
                        break;

                    case outlineSymbols_Attribute:
                        outlineSymbolsValue = ST_OnOff.ParseBool(attribute.Value);
                        break;

                    case zeroValues_Attribute:
                        zeroValuesValue = ST_OnOff.ParseBool(attribute.Value);
                        break;

                    case fitToPage_Attribute:
                        fitToPageValue = ST_OnOff.ParseBool(attribute.Value);
                        break;

                    case printArea_Attribute:
                        printAreaValue = ST_OnOff.ParseBool(attribute.Value);
                        break;

                    case filter_Attribute:
                        filterValue = ST_OnOff.ParseBool(attribute.Value);
                        break;

                    case showAutoFilter_Attribute:
                        showAutoFilterValue = ST_OnOff.ParseBool(attribute.Value);
                        break;

                    case hiddenRows_Attribute:
                        hiddenRowsValue = ST_OnOff.ParseBool(attribute.Value);
                        break;

                    case hiddenColumns_Attribute:
                        hiddenColumnsValue = ST_OnOff.ParseBool(attribute.Value);
                        break;

                    case state_Attribute:
                        // For state and view the current default is passed to
                        // ParseAttributeEnumValue together with the text: visible for state and
                        // normal for view.
                        stateValue = ParseAttributeEnumValue<ST_SheetState>(attribute.Value, stateValue);
                        break;

                    case filterUnique_Attribute:
                        filterUniqueValue = ST_OnOff.ParseBool(attribute.Value);
                        break;

                    case view_Attribute:
                        viewValue = ParseAttributeEnumValue<ST_SheetViewType>(attribute.Value, viewValue);
                        break;

                    case showRuler_Attribute:
                        showRulerValue = ST_OnOff.ParseBool(attribute.Value);
                        break;

                    case topLeftCell_Attribute:
                        // topLeftCell is kept as raw text with no parsing, so no check of the cell
                        // reference is made here.
                        topLeftCellValue = attribute.Value;
                        break;

                }
            }
        }
    }
}
