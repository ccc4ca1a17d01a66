/*
 * Reads and writes the SpreadsheetML elements from alignment through border, along with the shared
 * color, on/off, border-style, page-break and formula content models those elements use, and the
 * _xHHHH_ escaping of string values. Each Read method first sets its out parameters to defaults.
 * It then walks the attributes of the element the XmlReadManager is currently on and overwrites
 * only the ones it recognises, so it must be called while the reader is positioned on that
 * element. Each Write method opens the element through the XmlWriteManager and writes only the
 * attributes that differ from those read defaults, leaving child content and the end of the
 * element to the caller. Named elements such as b and bgColor forward to the shared CT_ helpers,
 * so a change to a helper affects every element that uses it.
 */
namespace Infragistics.Reveal.Documents.OfficeOpenXml.Excel.NamespaceDefinitions
{
    #region Using Directives
    using System;
    using System.Diagnostics;
    using System.Globalization;
    using System.Text;

    using Infragistics.Reveal.Documents.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
    #endregion //Using Directives

    /// <summary>
    /// An XML namespace definition for the SpreadsheetML Main namespace.
    /// </summary>
    internal sealed partial class SpreadsheetMLMain : XmlNamespaceDefinitionBase
    {
        #region Constructor

        /// <summary>
        /// Private, so only code inside SpreadsheetMLMain can create an instance of this
        /// definition.
        /// </summary>
        private SpreadsheetMLMain()
        { 
        }

        #endregion //Constructor

        #region Base Class Overrides

        /// <summary>
        /// Maps the conformance class to its namespace URI. Transitional and any unlisted value
        /// both resolve to NamespaceTransitional, so only strict selects NamespaceStrict.
        /// </summary>
        public override String GetNamespaceUri(ST_ConformanceClass conformance)
        {
            switch (conformance)
            {
                case ST_ConformanceClass.transitional: return NamespaceTransitional;
                case ST_ConformanceClass.strict: return NamespaceStrict;
                default:
                    return NamespaceTransitional;
            }
        }

        /// <summary>
        /// Returns null, so this definition supplies no prefix of its own for SpreadsheetML Main
        /// names.
        /// </summary>
        public override String NamespacePrefix
        {
            get { return null; }
        }

        #endregion //Base Class Overrides

        #region Content Model Helpers


        #region CT_BooleanProperty

        #region ReadCT_BooleanPropertyElement

		/// <summary>
		/// Reads the val attribute of an on/off property element. A missing val means on, so a bare
		/// element yields true and only a val that ST_OnOff.ParseBool reads as false turns it off.
		/// Other attributes are skipped silently.
		/// </summary>
		private static void ReadCT_BooleanPropertyElement(XmlPartManagerBase partManager, String elementName, out Boolean valValue)
        {
            // Set the default values
            valValue = true;	// unsignedByte restricted to 0 or 1

            // Read the attributes
            foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = attributeValue.AttributeName;
                // Attribute names are compared in the qualified form GetStrictQualifiedName gives
                // for this document, which is the form the _Attribute constants in the switch are
                // matched against; the other readers below follow the same pattern.
                String attributeQualifiedName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeQualifiedName)
                {
                    case val_Attribute:
                        valValue = ST_OnOff.ParseBool(attributeValue.Value);
                        break;

                    default:
                        break;
                }
            }
		}

        #endregion //ReadCT_BooleanPropertyElement

        #region WriteCT_BooleanPropertyElement

        /// <summary>
        /// Opens an on/off property element and leaves it open for the caller to end. A missing val
        /// reads back as true in ReadCT_BooleanPropertyElement, so val is written only for false:
        /// true produces an element with no attributes, and false produces one with val set to
        /// ST_OnOff's text for false.
        /// </summary>
        private static void WriteCT_BooleanPropertyElement(XmlPartManagerBase partManager, String elementName, Boolean valValue = true)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, null);

            // Write any attributes
            if (!valValue)
            {
                String valValueStr = ST_OnOff.ToString(valValue);
                partManager.XmlWriteManager.WriteAttribute(val_Attribute, valValueStr);
            }
        }

        #endregion //WriteCT_BooleanPropertyElement

        #endregion //CT_BooleanProperty

        #region CT_BorderPr

        #region ReadCT_BorderPrElement

		/// <summary>
		/// Reads the style attribute of a border edge element. styleValue starts at none, and its
		/// current value is passed as the fallback to ParseAttributeEnumValue; other attributes are
		/// ignored.
		/// </summary>
		public static void ReadCT_BorderPrElement(XmlPartManagerBase partManager, String elementName, out ST_BorderStyle styleValue)
        {
            // Set the default values
            styleValue = ST_BorderStyle.none;

            // Read the attributes
            foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = attributeValue.AttributeName;
                String attributeQualifiedName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeQualifiedName)
                {
                    case style_Attribute:
                        styleValue = ParseAttributeEnumValue<ST_BorderStyle>(attributeValue.Value, styleValue);
                        break;

                    default:
                        break;
                }
            }
		}

        #endregion //ReadCT_BorderPrElement

        #region WriteCT_BorderPrElement

        /// <summary>
        /// Opens a border edge element and writes style only when it is not none, the reader's
        /// default, so an edge with no border becomes an element with no attributes.
        /// </summary>
        public static void WriteCT_BorderPrElement(XmlPartManagerBase partManager, String elementName, ST_BorderStyle styleValue = ST_BorderStyle.none)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, null);

            // Write any attributes
            if (styleValue != ST_BorderStyle.none)
            {
                String styleValueStr = GetEnumAttributeString(styleValue);
                partManager.XmlWriteManager.WriteAttribute(style_Attribute, styleValueStr);
            }
        }

        #endregion //WriteCT_BorderPrElement

        #endregion //CT_BorderPr

        #region CT_Color

        #region ReadCT_ColorElement

        /// <summary>
        /// Reads a color element. The four ways of naming a color (auto, indexed, rgb, theme) stay
        /// null when absent, so callers can tell which ones the file used; tint has no null state
        /// and defaults to 0.0. Numbers are parsed with the invariant culture, and UInt32.Parse or
        /// Double.Parse throw on text that is not a valid number instead of skipping it.
        /// </summary>
        internal static void ReadCT_ColorElement(XmlPartManagerBase partManager, string elementName, out Boolean? autoValue, out UInt32? indexedValue, out ST_UnsignedIntHex? rgbValue, out UInt32? themeValue, out double tintValue)
        {
            // Set the default values
            autoValue = null;
            indexedValue = null;
            rgbValue = null;
            themeValue = null;
            tintValue = 0.0;

            // Read the attributes
            foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = attributeValue.AttributeName;
                String attributeQualifiedName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeQualifiedName)
                {
                    case auto_Attribute:
                        autoValue = ST_OnOff.ParseBool(attributeValue.Value);
                        break;
                    case indexed_Attribute:
                        indexedValue = UInt32.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
                        break;
                    case rgb_Attribute:
                        // A six-digit value carries no alpha byte, so 0xFF000000 is ORed in to
                        // make the color opaque. If "FF8000" parses to 0x00FF8000, the stored
                        // value is 0xFFFF8000; values of any other length keep the alpha they were
                        // parsed with.
                        ST_UnsignedIntHex argbValue = ST_UnsignedIntHex.Parse(attributeValue.Value);
                        // If the the rgb is 6 digits (so no alpha), then set the alpha to FF (255), else Excel will have a problem reading it
                        if (attributeValue.Value != null && attributeValue.Value.Length == 6)
                            argbValue = new ST_UnsignedIntHex((uint)argbValue | 0xFF000000);
                        rgbValue = argbValue;
                        break;
                    case theme_Attribute:
                        themeValue = UInt32.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
                        break;
                    case tint_Attribute:
                        tintValue = Double.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
                        break;

                    default:
                        break;
                }
            }
        }

        #endregion //ReadCT_ColorElement

        #region WriteCT_ColorElement

        /// <summary>
        /// Opens a color element and writes auto, indexed, rgb and theme each only when it has a
        /// value, and tint only when it is non-zero. These are the same defaults
        /// ReadCT_ColorElement uses, so attributes absent on read are absent again on write.
        /// </summary>
        internal static void WriteCT_ColorElement(XmlPartManagerBase partManager, String elementName, Boolean? autoValue = default(Boolean?), UInt32? indexedValue = default(UInt32?), ST_UnsignedIntHex? rgbValue = default(ST_UnsignedIntHex?), UInt32? themeValue = default(UInt32?), double tintValue = 0.0)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, null);

            String valueString;

            // Write any attributes
            if (autoValue != null)
            {
                valueString = ST_OnOff.ToString(autoValue.Value);
                partManager.XmlWriteManager.WriteAttribute(auto_Attribute, valueString);
            }
            if (indexedValue != null)
            {
                valueString = indexedValue.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(indexed_Attribute, valueString);
            }
            if (rgbValue != null)
            {
                valueString = rgbValue.Value.ToString();
                partManager.XmlWriteManager.WriteAttribute(rgb_Attribute, valueString);
            }
            if (themeValue != null)
            {
                valueString = themeValue.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(theme_Attribute, valueString);
            }
            if (tintValue != 0.0)
            {
                // The R format produces text that parses back to the same double, so a tint read
                // with Double.Parse and written here keeps its exact value.
                valueString = tintValue.ToString("R", CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(tint_Attribute, valueString);
            }
        }

        #endregion //WriteCT_ColorElement

        #endregion //CT_Color

        #region ST_Xstring mimic

        #region ReadCT_FormulaElement

        /// <summary>
        /// Reads formula text as a plain string element through the base helper, with no
        /// preserve-space handling.
        /// </summary>
        private static void ReadCT_FormulaElement(XmlPartManagerBase partManager, String elementName, out String value)
        {
            ReadXmlStringElement(partManager, elementName, out value, PreserveSpaceMode.None);
        }

        #endregion //ReadCT_FormulaElement

        #region WriteCT_FormulaElement

        /// <summary>
        /// Counterpart of ReadCT_FormulaElement: writes the formula text through the base helper
        /// with PreserveSpaceMode.None.
        /// </summary>
        private static void WriteCT_FormulaElement(XmlPartManagerBase partManager, String elementName, String value)
        {
            WriteXmlStringElement(partManager, elementName, null, value, null, PreserveSpaceMode.None);
        }

        #endregion //WriteCT_FormulaElement

        #endregion //ST_Xstring mimic

        #region CT_PageBreak

        #region ReadCT_PageBreakElement

		/// <summary>
		/// Reads the count and manualBreakCount attributes of a page-break container. Each stays 0
		/// when absent, and UInt32.Parse throws on a negative or non-numeric value.
		/// </summary>
		private static void ReadCT_PageBreakElement(XmlPartManagerBase partManager, String elementName, out UInt32 countValue, out UInt32 manualBreakCountValue)
        {
            // Set the default values
            countValue = 0;             // unsignedInt
            manualBreakCountValue = 0;  // unsignedInt

            // Read the attributes
            foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = attributeValue.AttributeName;
                String attributeQualifiedName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeQualifiedName)
                {
                    case count_Attribute:
                        countValue = UInt32.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
                        break;
                    case manualBreakCount_Attribute:
                        manualBreakCountValue = UInt32.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
                        break;

                    default:
                        break;
                }
            }
		}

        #endregion //ReadCT_PageBreakElement

        #region WriteCT_PageBreakElement

        /// <summary>
        /// Opens a page-break container and writes each count only when it is non-zero, since 0 is
        /// what the reader assumes for a missing attribute.
        /// </summary>
        private static void WriteCT_PageBreakElement(XmlPartManagerBase partManager, String elementName, UInt32 countValue = 0, UInt32 manualBreakCountValue = 0)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, null);

            // Write any attributes
            if (countValue != 0)
            {
                String countValueStr = countValue.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(count_Attribute, countValueStr);
            }
            if (manualBreakCountValue != 0)
            {
                String manualBreakCountValueStr = manualBreakCountValue.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(manualBreakCount_Attribute, manualBreakCountValueStr);
            }
        }

        #endregion //WriteCT_PageBreakElement

        #endregion //CT_PageBreak

        #region CT_TableFormula

        #region ReadCT_TableFormulaElement

		/// <summary>
		/// Reads a table formula: the array flag comes from the attributes and defaults to false,
		/// and the formula text comes from CurrentElementValue after the attribute loop. Attributes
		/// other than array are skipped without an assert.
		/// </summary>
		private static void ReadCT_TableFormulaElement(XmlPartManagerBase partManager, String elementName, out String value, out Boolean arrayValue)
        {
            // Set the default values
            arrayValue = false;	// unsignedByte restricted to 0 or 1

            // Read the attributes
            foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = attributeValue.AttributeName;
                String attributeQualifiedName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeQualifiedName)
                {
                    case array_Attribute:
                        arrayValue = ST_OnOff.ParseBool(attributeValue.Value);
                        break;

                    default:
                        break;
                }
            }

            value = partManager.XmlReadManager.CurrentElementValue;
        }

        #endregion //ReadCT_TableFormulaElement

        #region WriteCT_TableFormulaElement

        /// <summary>
        /// Opens a table formula element, adds array only when it is true, then writes the formula
        /// text. Attributes have to be written before the element's value, so the WriteValue call
        /// must stay after the attribute.
        /// </summary>
        private static void WriteCT_TableFormulaElement(XmlPartManagerBase partManager, String elementName, String value, Boolean arrayValue = false)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, null);

            // Write any attributes
            if (arrayValue)
            {
                String arrayValueStr = ST_OnOff.ToString(arrayValue);
                partManager.XmlWriteManager.WriteAttribute(array_Attribute, arrayValueStr);
            }

            partManager.XmlWriteManager.WriteValue(value);
        }

        #endregion //WriteCT_TableFormulaElement

        #endregion //CT_TableFormula



        #endregion //Content Model Helpers

        #region Read Methods

        #region ReadAlignmentElement

        /// <summary>
        /// Reads an 'alignment' element.
        /// </summary>
        public static void ReadAlignmentElement(XmlPartManagerBase partManager, out ST_HorizontalAlignment? horizontalValue,
            out ST_VerticalAlignment? verticalValue, out UInt32? textRotationValue, out Boolean wrapTextValue, out UInt32? indentValue,
            out Int32? relativeIndentValue, out Boolean justifyLastLineValue, out Boolean shrinkToFitValue, out UInt32? readingOrderValue)
        {
            // Set the default values
            horizontalValue = null;
            // Properties with no fixed default are nullable and stay null when absent, which lets
            // WriteAlignmentElement leave them out; the three flags default to false and are
            // written back only when true.
            verticalValue = null;
            textRotationValue = null;
            wrapTextValue = false;
            indentValue = null;
            relativeIndentValue = null;
            justifyLastLineValue = false;
            shrinkToFitValue = false;
            readingOrderValue = null;

            // Read the attributes
            foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = attributeValue.AttributeName;
                String attributeQualifiedName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

                // Any attribute not listed trips Debug.Assert in debug builds and is otherwise
                // ignored. ReadBorderElement, by contrast, skips unknown attributes without
                // asserting.
                switch (attributeQualifiedName)
                {
                    case horizontal_Attribute:
                        // general and top are the fallback values handed to
                        // ParseAttributeEnumValue for horizontal and vertical respectively.
                        horizontalValue = ParseAttributeEnumValue<ST_HorizontalAlignment>(attributeValue.Value, ST_HorizontalAlignment.general);
                        break;
                    case vertical_Attribute:
                        verticalValue = ParseAttributeEnumValue<ST_VerticalAlignment>(attributeValue.Value, ST_VerticalAlignment.top);
                        break;
                    case textRotation_Attribute:
                        // textRotation, indent and readingOrder are parsed as unsigned, so a
                        // negative value throws here; relativeIndent is the only signed property
                        // and may be negative.
                        textRotationValue = UInt32.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
                        break;
                    case wrapText_Attribute:
                        wrapTextValue = ST_OnOff.ParseBool(attributeValue.Value);
                        break;
                    case indent_Attribute:
                        indentValue = UInt32.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
                        break;
                    case relativeIndent_Attribute:
                        relativeIndentValue = Int32.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
                        break;
                    case justifyLastLine_Attribute:
                        justifyLastLineValue = ST_OnOff.ParseBool(attributeValue.Value);
                        break;
                    case shrinkToFit_Attribute:
                        shrinkToFitValue = ST_OnOff.ParseBool(attributeValue.Value);
                        break;
                    case readingOrder_Attribute:
                        readingOrderValue = UInt32.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
                        break;

                    default:
                        Debug.Assert(false, "Unknown Alignment property: " + attributeQualifiedName);
                        break;
                }
            }
        }

        #endregion //ReadAlignmentElement

        #region ReadAnchorElement

        /// <summary>
        /// Reads an 'anchor' element.
        /// </summary>
        public static void ReadAnchorElement(XmlPartManagerBase partManager, out Boolean moveWithCellsValue, out Boolean sizeWithCellsValue)
        {
            // Set the default values
            moveWithCellsValue = false;
            sizeWithCellsValue = false;

            // Read the attributes
            foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = attributeValue.AttributeName;
                String attributeQualifiedName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

                // Both flags default to false, and WriteAnchorElement writes them only when true;
                // any other attribute asserts in debug builds.
                switch (attributeQualifiedName)
                {
                    case moveWithCells_Attribute:
                        moveWithCellsValue = ST_OnOff.ParseBool(attributeValue.Value);
                        break;
                    case sizeWithCells_Attribute:
                        sizeWithCellsValue = ST_OnOff.ParseBool(attributeValue.Value);
                        break;

                    default:
                        Debug.Assert(false, "Unknown Comment property: " + attributeQualifiedName);
                        break;
                }
            }
        }

        #endregion //ReadAnchorElement

        #region ReadAuthorElement

        /// <summary>
        /// Reads an 'author' element.
        /// </summary>
        public static void ReadAuthorElement(XmlPartManagerBase partManager, out String value)
        {
            // Delegates to the base string-element reader under the author element name, with no
            // preserve-space handling.
            XmlNamespaceDefinitionBase.ReadXmlStringElement(partManager, author, out value, PreserveSpaceMode.None);
        }

        #endregion //ReadAuthorElement

        #region ReadAuthorsElement

        /// <summary>
        /// Reads an 'authors' element.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadAuthorsElement(XmlPartManagerBase partManager)
        {
            // Read the attributes
            foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // The authors element is expected to carry no attributes, so every attribute found
                // asserts. The method is marked Conditional("DEBUG"), so calls to it are removed
                // entirely from builds without that symbol.
                QualifiedNameInfo attributeName = attributeValue.AttributeName;
                String attributeQualifiedName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
                Debug.Assert(false, "Unknown Authors property: " + attributeQualifiedName);
            }
        }

        #endregion //ReadAuthorsElement

        #region ReadAutoFilterElement

        /// <summary>
        /// Reads an 'autoFilter' element.
        /// </summary>
        public static void ReadAutoFilterElement(XmlPartManagerBase partManager, out string refValue)
        {
            // Set the default values
            refValue = null;

            // Read the attributes
            foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = attributeValue.AttributeName;
                String attributeQualifiedName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

                // ref is kept as raw text with no parsing; refValue stays null when the element
                // has no ref attribute.
                switch (attributeQualifiedName)
                {
                    case SpreadsheetMLMain.ref_Attribute:
                        refValue = attributeValue.Value;
                        break;

                    default:
                        Debug.Assert(false, "Unknown AutoFilter property: " + attributeQualifiedName);
                        break;
                }
            }
        }

        #endregion //ReadAutoFilterElement

        #region ReadBElement

        /// <summary>
        /// Reads an 'b' element.
        /// </summary>
        public static void ReadBElement(XmlPartManagerBase partManager, out Boolean valValue)
        {
            // b is an on/off property, so it shares the CT_BooleanProperty reader, and an element
            // with no val reads as true.
            ReadCT_BooleanPropertyElement(partManager, SpreadsheetMLMain.b, out valValue);
        }

        #endregion //ReadBElement

        #region ReadBgColorElement	

        /// <summary>
        /// Reads an 'bgColor' element.
        /// </summary>
        public static void ReadBgColorElement(XmlPartManagerBase partManager, out Boolean? autoValue, out UInt32? indexedValue, out ST_UnsignedIntHex? rgbValue, out UInt32? themeValue, out double tintValue)
        {
            // Call the 'CT_Color' read method, since the content model is the same
            ReadCT_ColorElement(partManager, SpreadsheetMLMain.bgColor, out autoValue, out indexedValue, out rgbValue, out themeValue, out tintValue);
        }

        #endregion //ReadBgColorElement

        #region ReadBookViewsElement

        /// <summary>
        /// Reads an 'bookViews' element.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadBookViewsElement(XmlPartManagerBase partManager)
        {
            // Read the attributes
            foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Like ReadAuthorsElement, this only asserts on unexpected attributes and its
                // calls exist only in DEBUG builds.
                QualifiedNameInfo attributeName = attributeValue.AttributeName;
                String attributeQualifiedName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
                Debug.Assert(false, "Unknown BookViews property: " + attributeQualifiedName);
            }
        }

        #endregion //ReadBookViewsElement

        #region ReadBorderElement

        /// <summary>
        /// Reads an 'border' element.
        /// </summary>
        public static void ReadBorderElement(XmlPartManagerBase partManager,
            out Boolean diagonalUpValue, out Boolean diagonalDownValue, out Boolean outlineValue)
        {
            // Set the default values
            diagonalUpValue = false;
            // outline defaults to true while both diagonal flags default to false;
            // WriteBorderElement uses the same defaults to decide which attributes to omit.
            diagonalDownValue = false;
            outlineValue = true;

            // Read the attributes
            foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = attributeValue.AttributeName;
                String attributeQualifiedName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeQualifiedName)
                {
                    case diagonalUp_Attribute:
                        diagonalUpValue = ST_OnOff.ParseBool(attributeValue.Value);
                        break;
                    case diagonalDown_Attribute:
                        diagonalDownValue = ST_OnOff.ParseBool(attributeValue.Value);
                        break;
                    case outline_Attribute:
                        outlineValue = ST_OnOff.ParseBool(attributeValue.Value);
                        break;

                    default:
                        // Ignore unknown attributes
                        break;
                }
            }
        }

        #endregion //ReadBorderElement


        #endregion //Read Methods

        #region Write Methods

        #region WriteAlignmentElement

        /// <summary>
        /// Writes an 'alignment' element.
        /// </summary>
        public static void WriteAlignmentElement(XmlPartManagerBase partManager, ST_HorizontalAlignment? horizontalValue = default(ST_HorizontalAlignment?),
            ST_VerticalAlignment? verticalValue = default(ST_VerticalAlignment?), UInt32? textRotationValue = default(UInt32?), Boolean wrapTextValue = false, UInt32? indentValue = default(UInt32?),
            Int32? relativeIndentValue = default(Int32?), Boolean justifyLastLineValue = false, Boolean shrinkToFitValue = false, UInt32? readingOrderValue = default(UInt32?))
        {
            // Opens the alignment element. The attributes then follow in a fixed order, each
            // written only when it is non-null or, for the flags, true; the caller ends the
            // element.
            partManager.XmlWriteManager.WriteStartElement(SpreadsheetMLMain.alignment, null);

            String valueString;

            // Write any attributes
            if (horizontalValue != null)
            {
                valueString = GetEnumAttributeString(horizontalValue.Value);
                partManager.XmlWriteManager.WriteAttribute(horizontal_Attribute, valueString);
            }
            if (verticalValue != null)
            {
                valueString = GetEnumAttributeString(verticalValue.Value);
                partManager.XmlWriteManager.WriteAttribute(vertical_Attribute, valueString);
            }
            if (textRotationValue != null)
            {
                valueString = textRotationValue.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(textRotation_Attribute, valueString);
            }
            // Flags are written only when true because a missing flag reads back as false in
            // ReadAlignmentElement.
            if (wrapTextValue)
            {
                valueString = ST_OnOff.ToString(wrapTextValue);
                partManager.XmlWriteManager.WriteAttribute(wrapText_Attribute, valueString);
            }
            if (indentValue != null)
            {
                valueString = indentValue.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(indent_Attribute, valueString);
            }
            if (relativeIndentValue != null)
            {
                valueString = relativeIndentValue.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(relativeIndent_Attribute, valueString);
            }
            if (justifyLastLineValue)
            {
                valueString = ST_OnOff.ToString(justifyLastLineValue);
                partManager.XmlWriteManager.WriteAttribute(justifyLastLine_Attribute, valueString);
            }
            if (shrinkToFitValue)
            {
                valueString = ST_OnOff.ToString(shrinkToFitValue);
                partManager.XmlWriteManager.WriteAttribute(shrinkToFit_Attribute, valueString);
            }
            if (readingOrderValue != null)
            {
                valueString = readingOrderValue.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(readingOrder_Attribute, valueString);
            }
        }

        #endregion //WriteAlignmentElement

        #region WriteAnchorElement

        /// <summary>
        /// Writes an 'anchor' element.
        /// </summary>
        public static void WriteAnchorElement(XmlPartManagerBase partManager, Boolean moveWithCellsValue = false, Boolean sizeWithCellsValue = false)
        {
            // Opens an anchor element and writes each flag only when true, matching the false
            // defaults in ReadAnchorElement.
            partManager.XmlWriteManager.WriteStartElement(SpreadsheetMLMain.anchor, null);

            // Write any attributes
            if (moveWithCellsValue)
            {
                String moveWithCellsValueStr = ST_OnOff.ToString(moveWithCellsValue);
                partManager.XmlWriteManager.WriteAttribute(moveWithCells_Attribute, moveWithCellsValueStr);
            }
            if (sizeWithCellsValue)
            {
                String sizeWithCellsValueStr = ST_OnOff.ToString(sizeWithCellsValue);
                partManager.XmlWriteManager.WriteAttribute(sizeWithCells_Attribute, sizeWithCellsValueStr);
            }
        }

        #endregion //WriteAnchorElement

        #region WriteAuthorElement

        /// <summary>
        /// Writes an 'author' element.
        /// </summary>
        public static void WriteAuthorElement(XmlPartManagerBase partManager, String value)
        {
            // Counterpart of ReadAuthorElement: writes the author name as a string element without
            // preserve-space handling.
            XmlNamespaceDefinitionBase.WriteXmlStringElement(partManager, author, null, value, null, PreserveSpaceMode.None);
        }

        #endregion //WriteAuthorElement

        #region WriteAuthorsElement

        /// <summary>
        /// Writes an 'authors' element.
        /// </summary>
        public static void WriteAuthorsElement(XmlPartManagerBase partManager)
        {
            // Writes only the start of authors; the caller writes the author children and ends the
            // element.
            partManager.XmlWriteManager.WriteStartElement(SpreadsheetMLMain.authors, null);
        }

        #endregion //WriteAuthorsElement

        #region WriteAutoFilterElement

        /// <summary>
        /// Writes an 'autoFilter' element.
        /// </summary>
        public static void WriteAutoFilterElement(XmlPartManagerBase partManager, string refValue)
        {
            // Unlike the other writers, ref has no default to omit, so it is written for whatever
            // value is passed.
            partManager.XmlWriteManager.WriteStartElement(SpreadsheetMLMain.autoFilter, null);

            // Write any attributes
            {
                string strValue = refValue;
                partManager.XmlWriteManager.WriteAttribute(SpreadsheetMLMain.ref_Attribute, strValue);
            }
        }

        #endregion //WriteAutoFilterElement

        #region WriteBElement

        /// <summary>
        /// Writes an 'b' element.
        /// </summary>
        public static void WriteBElement(XmlPartManagerBase partManager, Boolean valValue = true)
        {
            // Passing false is the only way to get a val attribute; the default true produces a b
            // element with no attributes.
            WriteCT_BooleanPropertyElement(partManager, SpreadsheetMLMain.b, valValue);
        }

        #endregion //WriteBElement

        #region WriteBgColorElement

        /// <summary>
        /// Writes an 'bgColor' element.
        /// </summary>
        public static void WriteBgColorElement(XmlPartManagerBase partManager, Boolean? autoValue = default(Boolean?), UInt32? indexedValue = default(UInt32?), ST_UnsignedIntHex? rgbValue = default(ST_UnsignedIntHex?), UInt32? themeValue = default(UInt32?), double tintValue = 0)
        {
            // Call the 'CT_Color' write method, since the content model is the same
            WriteCT_ColorElement(partManager, SpreadsheetMLMain.bgColor, autoValue, indexedValue, rgbValue, themeValue, tintValue);
        }

        #endregion //WriteBgColorElement

        #region WriteBookViewsElement

        /// <summary>
        /// Writes an 'bookViews' element.
        /// </summary>
        public static void WriteBookViewsElement(XmlPartManagerBase partManager)
        {
            // Writes only the start of bookViews; the child views and the end of the element are
            // written by the caller.
            partManager.XmlWriteManager.WriteStartElement(bookViews, null);
        }

        #endregion //WriteBookViewsElement

        #region WriteBorderElement

        /// <summary>
        /// Writes an 'border' element.
        /// </summary>
        public static void WriteBorderElement(XmlPartManagerBase partManager,
            Boolean diagonalUpValue = false, Boolean diagonalDownValue = false, Boolean outlineValue = true)
        {
            // Opens a border element. The diagonal flags are written only when true, while outline
            // is written only when false, because its default is true.
            partManager.XmlWriteManager.WriteStartElement(SpreadsheetMLMain.border, null);

            // Write any attributes
            if (diagonalUpValue)
            {
                String diagonalUpValueStr = ST_OnOff.ToString(diagonalUpValue);
                partManager.XmlWriteManager.WriteAttribute(diagonalUp_Attribute, diagonalUpValueStr);
            }
            if (diagonalDownValue)
            {
                String diagonalDownValueStr = ST_OnOff.ToString(diagonalDownValue);
                partManager.XmlWriteManager.WriteAttribute(diagonalDown_Attribute, diagonalDownValueStr);
            }
            if (!outlineValue)
            {
                String outlineValueStr = ST_OnOff.ToString(outlineValue);
                partManager.XmlWriteManager.WriteAttribute(outline_Attribute, outlineValueStr);
            }
        }

        #endregion //WriteBorderElement


        #endregion //Write Methods

        #region Other

        #region Text Escape/Unescape

        /// <summary>
        /// Appends the block of text, which has not been appended yet at the moment of calling the method,
        /// to the result string.
        /// </summary>
        /// <param name="result">The string that the text is appended to.</param>
        /// <param name="value">The original string to take the text from.</param>
        /// <param name="currentCharIndex">The char index where the current range of same chars ends.</param>
        /// <param name="firstCharIndexToAppend">The char index from which the range starts.</param>
        private static void AppendPreviousCharBlock(ref StringBuilder result, string value, int currentCharIndex, ref int firstCharIndexToAppend)
        {
            // The builder is created on first use and sized to the input length, so a string that
            // needs no change never allocates one.
            if (result == null)
                result = new StringBuilder(value.Length);

            // Copies the unchanged run from firstCharIndexToAppend up to, but not including,
            // currentCharIndex.
            result.Append(value, firstCharIndexToAppend, currentCharIndex - firstCharIndexToAppend);
            // Moves the start past the current character, so it is dropped and the caller can
            // append its replacement. For "ab" followed by U+0001 and "c", with start 0 and
            // current 2, this appends "ab" and sets the start to 3.
            firstCharIndexToAppend = (currentCharIndex + 1);
        }

        /// <summary>
        /// Escapes a string for a SpreadsheetML value and builds a new string only when something
        /// changes. An underscore that starts a _xHHHH_ pattern is written as _x005F_, so "_x0041_"
        /// becomes "_x005F_x0041_", which UnescapeVString turns back into "_x0041_". Characters the
        /// condition below selects become _x followed by four upper-case hex digits and an
        /// underscore, so U+0001 becomes "_x0001_". Null input returns null.
        /// </summary>
        private static string EscapeVString(string value)
        {
            if (value == null)
                return null;

            StringBuilder result = null;
            int firstCharIndexToAppend = 0;

            for (int charIndex = 0; charIndex < value.Length; charIndex++)
            {
                char thisChar = value[charIndex];

                if (thisChar == '_')
                {
                    // There can't be 6 consequent characters after this index...
                    if (value.Length > charIndex + 6 &&
                        // These are for the escaped character _x005F_
                        value[charIndex + 1] == 'x' && value[charIndex + 6] == '_' &&
                        Utilities.IsHexDigit(value[charIndex + 2]) &&
                        Utilities.IsHexDigit(value[charIndex + 3]) &&
                        Utilities.IsHexDigit(value[charIndex + 4]) &&
                        Utilities.IsHexDigit(value[charIndex + 5]))
                    {
                        // AppendPreviousCharBlock drops the underscore itself, and _x005F_ takes
                        // its place; the rest of the pattern is copied later as ordinary text.
                        AppendPreviousCharBlock(ref result, value, charIndex, ref firstCharIndexToAppend);
                        result.Append("_x005F_");
                    }
                }
                // Excel supports only these characters directly in XML values (besides 0x9 = TAB, 0xA = LF, 0xD = CR
                // and the DEL control character which is represented by 0x7F (some ANSI or extended ASCII codes)
                // Unicode maps are defned for all characters greater than 0x7F

                // See http://www.unicode.org/charts/PDF/Unicode-5.1/U51-0000.pdf
                // for the codes of the control characters

                // The XML forbids the control characters in the range of 0x0000 - 0x001F
                // but supports characters in the range of 0x0020 - 0xD7FF, and 0xE000 - 0xFFFD; 0x10000-0x10FFFF 
                // The ranges defined in XML are from http://www.w3.org/TR/xml/#charsets
                else if (thisChar != (char)0x9 && thisChar != (char)0xA && thisChar != (char)0xD &&
                    (0x20 > thisChar || thisChar > 0XD7FF) &&
                    (0XE000 > thisChar || thisChar > 0xFFFD) && (0xFFFF > thisChar))
                {
                    // Tab, LF and CR pass through unchanged. Other characters below 0x20, and the
                    // others the range test selects, are replaced by their _xHHHH_ form.
                    AppendPreviousCharBlock(ref result, value, charIndex, ref firstCharIndexToAppend);
                    // Escape character with out of the range
                    result.AppendFormat("_x{0:X4}_", (int)thisChar);
                }
            }

            // firstCharIndexToAppend moves only inside AppendPreviousCharBlock, which always sets
            // it to at least 1. A value of 0 here therefore means nothing was escaped, and the
            // original instance can be returned.
            if (firstCharIndexToAppend == 0)
                // No characters had to be escaped.
                return value;

            // Passing value.Length as the current index copies the tail that follows the last
            // escape.
            AppendPreviousCharBlock(ref result, value, value.Length, ref firstCharIndexToAppend);
            return result.ToString();
        }

        /// <summary>
        /// Reverses _xHHHH_ escapes. A run of underscore, x, four characters and underscore whose
        /// middle four parse as hex becomes that UTF-16 character, so "a_x0041_b" becomes "aAb";
        /// runs whose middle does not parse stay as written. With removeNewLines set, LF and CR are
        /// dropped, and a CR followed by LF drops both. Null returns null, and input that needs no
        /// change is returned as is.
        /// </summary>
        private static string UnescapeVString(string value, bool removeNewLines = false)
        {
            if (value == null)
                return null;
            
            StringBuilder result = null;
            int firstCharIndexToAppend = 0;

            for (int charIndex = 0; charIndex < value.Length; charIndex++)
            {
                char thisChar = value[charIndex];

                // According to http://www.ecma-international.org/news/TC45_current_work/OpenXML%20White%20Paper.pdf:
                // Within a character group, the '_' (underscore) character shall be encoded as '_x005F_'.
                // This avoids the potential for double escapes by encoding combinations of '_' (underscore) and 'x'
                // with the escape sequence.
                if (thisChar == '_')
                {
                    // Need 7 more chars to be able to read the whole escaped sequence
                    if (value.Length > charIndex + 6 &&
                        value[charIndex + 1] == 'x' && value[charIndex + 6] == '_')
                    {
                        // The length check above guarantees that all seven characters of the
                        // sequence exist, so this four-character substring is in range.
                        string unicodeHexStr = value.Substring(charIndex + 2, 4);
                        int unicodeHex = 0;
                        if (Int32.TryParse(unicodeHexStr, NumberStyles.HexNumber, CultureInfo.InvariantCulture, out unicodeHex))
                        {
                            AppendPreviousCharBlock(ref result, value, charIndex, ref firstCharIndexToAppend);

                            result.Append((char)unicodeHex);

                            // After the block copy, firstCharIndexToAppend is charIndex + 1.
                            // Adding 6 to both values moves past the closing underscore, and the
                            // loop's increment then steps to the next unread character. For
                            // "_x005F_x0041_", the leading sequence decodes to an underscore and
                            // "x0041_" stays literal, giving "_x0041_".
                            charIndex += 6;
                            firstCharIndexToAppend += 6;
                        }
                    }
                }
                else if (removeNewLines)
                {
                    // This is for the notes
                    if (thisChar == '\n')
                        AppendPreviousCharBlock(ref result, value, charIndex, ref firstCharIndexToAppend);
                    else if (thisChar == '\r')
                    {
                        // The CR is dropped. If an LF follows, it is skipped as well, so a CR LF
                        // pair leaves no character and "a\r\nb" becomes "ab".
                        AppendPreviousCharBlock(ref result, value, charIndex, ref firstCharIndexToAppend);

                        // Excel replaces new lines with _x000D_ (so escaped CR with LF), so we need to remove it
                        if (charIndex + 1 < value.Length && value[charIndex + 1] == '\n')
                        {
                            charIndex++;
                            firstCharIndexToAppend++;
                        }
                    }
                }
            }

            // Same test as in EscapeVString: a non-zero start index means at least one change was
            // made.
            if (firstCharIndexToAppend == 0)
                // No changes had to be made
                return value;

            // Copies whatever follows the last change into the builder before the result is
            // returned.
            AppendPreviousCharBlock(ref result, value, value.Length, ref firstCharIndexToAppend);
            return result.ToString();
        }

        #endregion //Text Escape/Unescape

        #endregion //Other
    }
}
