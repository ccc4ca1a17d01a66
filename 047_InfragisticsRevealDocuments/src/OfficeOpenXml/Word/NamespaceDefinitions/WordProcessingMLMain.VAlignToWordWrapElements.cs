/*
 * Reads and writes a group of WordprocessingML elements, from vAlign to wordWrap, for the shared
 * WordProcessingMLMain namespace definition. Each reader sets its out value to a default, walks
 * the current element's attributes, compares each name in its strict qualified form with val, and
 * parses any match, so the last matching attribute wins and an element without val keeps the
 * default. Each writer starts the element with the "w" prefix and writes its val attribute, making
 * no end-element call. On/off and table-width elements go through the shared CT_OnOff and
 * CT_TblWidth helpers, which receive the element's name.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Word.NamespaceDefinitions
{
    sealed partial class WordProcessingMLMain : XmlNamespaceDefinitionBase
    {
        #region Properties

        /// <summary>
        /// Single shared instance; new hides the Instance member inherited from the base
        /// definition.
        /// </summary>
        public new static readonly WordProcessingMLMain Instance = new WordProcessingMLMain();

        #endregion // Properties

        #region Methods

        #region ReadVAlignElement
        /// <summary>
        /// Reads vAlign into an ST_VerticalJc value.
        /// </summary>
        public static void ReadVAlignElement(XmlPartManagerBase partManager, out ST_VerticalJc valValue)
        {
            // center is the result when no val attribute is present.
            valValue = ST_VerticalJc.center;

            foreach (var attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attribute = attributeValue.AttributeName;
                // Names are compared in the strict qualified form obtained through the document
                // manager, rather than as they were read.
                string attattribute = attribute.GetStrictQualifiedName(partManager.DocumentManager);

                if (attattribute == val)
                {
                    // The current value is passed along with the text, and a later val attribute
                    // overwrites an earlier one.
                    valValue = ParseAttributeEnumValue(attributeValue.Value, valValue);
                }
            }
        }
        #endregion // ReadVAlignElement

        #region WriteVAlignElement
        /// <summary>
        /// Writes vAlign with its val attribute; no end-element call is made here, so closing the
        /// element is left to the caller.
        /// </summary>
        public static void WriteVAlignElement(XmlPartManagerBase partManager, ST_VerticalJc valValue)
        {
            partManager.XmlWriteManager.WriteStartElement(vAlign, "w");

            // GetEnumAttributeString turns the enum value into attribute text.
            string valText = GetEnumAttributeString(valValue);

            partManager.XmlWriteManager.WriteAttribute(val, valText);
        }
        #endregion // WriteVAlignElement

        #region ReadVanishElement
        public static void ReadVanishElement(XmlPartManagerBase partManager, out bool valValue)
        {
            // vanish uses the shared on/off reader with the element's name.
            ReadCT_OnOffElement(partManager, vanish, out valValue);
        }
        #endregion // ReadVanishElement

        #region WriteVanishElement
        /// <summary>
        /// Writes vanish through the shared on/off writer.
        /// </summary>
        public static void WriteVanishElement(XmlPartManagerBase partManager, bool valValue)
        {
            WriteCT_OnOffElement(partManager, vanish, valValue);
        }
        #endregion // WriteVanishElement

        #region ReadVertAlignElement
        /// <summary>
        /// Reads vertAlign; baseline is the default when val is absent.
        /// </summary>
        public static void ReadVertAlignElement(XmlPartManagerBase partManager, out ST_VerticalAlignRun valValue)
        {
            valValue = ST_VerticalAlignRun.baseline;

            foreach (var attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attribute = attributeValue.AttributeName;
                string attattribute = attribute.GetStrictQualifiedName(partManager.DocumentManager);

                if (attattribute == val)
                {
                    valValue = ParseAttributeEnumValue(attributeValue.Value, valValue);
                }
            }
        }
        #endregion // ReadVertAlignElement

        #region WriteVertAlignElement
        /// <summary>
        /// Writes vertAlign in the same way as vAlign, leaving the element open.
        /// </summary>
        public static void WriteVertAlignElement(XmlPartManagerBase partManager, ST_VerticalAlignRun valValue)
        {
            partManager.XmlWriteManager.WriteStartElement(vertAlign, "w");

            string valText = GetEnumAttributeString(valValue);

            partManager.XmlWriteManager.WriteAttribute(val, valText);
        }
        #endregion // WriteVertAlignElement

        #region ReadVMergeElement
        public static void ReadVMergeElement(XmlPartManagerBase partManager, out ST_Merge valValue)
        {
            // _continue is the default when val is absent.
            valValue = ST_Merge._continue;

            foreach (var attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attribute = attributeValue.AttributeName;
                string attattribute = attribute.GetStrictQualifiedName(partManager.DocumentManager);

                if (attattribute == val)
                {
                    valValue = ParseAttributeEnumValue(attributeValue.Value, valValue);
                }
            }
        }
        #endregion // ReadVMergeElement

        #region WriteVMergeElement
        /// <summary>
        /// Writes vMerge and leaves the element open.
        /// </summary>
        public static void WriteVMergeElement(XmlPartManagerBase partManager, ST_Merge valValue)
        {
            partManager.XmlWriteManager.WriteStartElement(vMerge, "w");

            string valText = GetEnumAttributeString(valValue);

            partManager.XmlWriteManager.WriteAttribute(val, valText);
        }
        #endregion // WriteVMergeElement

        #region ReadWAfterElement
        /// <summary>
        /// wAfter uses the shared table width reader, which fills both the width and its type; the
        /// final argument is passed as true.
        /// </summary>
        public static void ReadWAfterElement(XmlPartManagerBase partManager, out ST_MeasurementOrPercent wValue, out ST_TblWidth typeValue)
        {
            ReadCT_TblWidthElement(partManager, wAfter, out wValue, out typeValue, true);
        }
        #endregion // ReadWAfterElement

        #region WriteWAfterElement
        public static void WriteWAfterElement(XmlPartManagerBase partManager, ST_MeasurementOrPercent wValue, ST_TblWidth typeValue)
        {
            WriteCT_TblWidthElement(partManager, wAfter, wValue, typeValue);
        }
        #endregion // WriteWAfterElement

        #region ReadWBeforeElement
        /// <summary>
        /// wBefore goes through the same helper and arguments as wAfter and differs only in the
        /// element name.
        /// </summary>
        public static void ReadWBeforeElement(XmlPartManagerBase partManager, out ST_MeasurementOrPercent wValue, out ST_TblWidth typeValue)
        {
            ReadCT_TblWidthElement(partManager, wBefore, out wValue, out typeValue, true);
        }
        #endregion // ReadWBeforeElement

        #region WriteWBeforeElement
        public static void WriteWBeforeElement(XmlPartManagerBase partManager, ST_MeasurementOrPercent wValue, ST_TblWidth typeValue)
        {
            WriteCT_TblWidthElement(partManager, wBefore, wValue, typeValue);
        }
        #endregion // WriteWBeforeElement

        #region ReadWebHiddenElement
        /// <summary>
        /// webHidden, widowControl and wordWrap all go through the shared on/off reader and writer.
        /// </summary>
        public static void ReadWebHiddenElement(XmlPartManagerBase partManager, out bool valValue)
        {
            ReadCT_OnOffElement(partManager, webHidden, out valValue);
        }
        #endregion // ReadWebHiddenElement

        #region WriteWebHiddenElement
        public static void WriteWebHiddenElement(XmlPartManagerBase partManager, bool valValue)
        {
            WriteCT_OnOffElement(partManager, webHidden, valValue);
        }
        #endregion // WriteWebHiddenElement

        #region ReadWElement
        /// <summary>
        /// Reads the val attribute of the w element as an ST_TextScale.
        /// </summary>
        public static void ReadWElement(XmlPartManagerBase partManager, out ST_TextScale valValue)
        {
            // A default-constructed ST_TextScale is returned when val is absent.
            valValue = new ST_TextScale();

            foreach (var attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attribute = attributeValue.AttributeName;
                string attattribute = attribute.GetStrictQualifiedName(partManager.DocumentManager);

                if (attattribute == val)
                {
                    // Parsing takes the document's conformance class, so the accepted text depends
                    // on it.
                    valValue = ST_TextScale.Parse(attributeValue.Value, partManager.DocumentManager.Conformance);
                }
            }
        }
        #endregion // ReadWElement

        #region WriteWElement
        /// <summary>
        /// Writes the w element, formats val for the document's conformance class, and leaves the
        /// element open.
        /// </summary>
        public static void WriteWElement(XmlPartManagerBase partManager, ST_TextScale valValue)
        {
            partManager.XmlWriteManager.WriteStartElement(w, "w");

            string valText = valValue.ToString(partManager.DocumentManager.Conformance);

            partManager.XmlWriteManager.WriteAttribute(val, valText);
        }
        #endregion // WriteWElement

        #region ReadWidowControlElement
        public static void ReadWidowControlElement(XmlPartManagerBase partManager, out bool valValue)
        {
            ReadCT_OnOffElement(partManager, widowControl, out valValue);
        }
        #endregion // ReadWidowControlElement

        #region WriteWidowControlElement
        public static void WriteWidowControlElement(XmlPartManagerBase partManager, bool valValue)
        {
            WriteCT_OnOffElement(partManager, widowControl, valValue);
        }
        #endregion // WriteWidowControlElement

        #region ReadWordWrapElement
        /// <summary>
        /// Same pattern as vanish, with the wordWrap element name.
        /// </summary>
        public static void ReadWordWrapElement(XmlPartManagerBase partManager, out bool valValue)
        {
            ReadCT_OnOffElement(partManager, wordWrap, out valValue);
        }
        #endregion // ReadWordWrapElement

        #region WriteWordWrapElement
        public static void WriteWordWrapElement(XmlPartManagerBase partManager, bool valValue)
        {
            WriteCT_OnOffElement(partManager, wordWrap, valValue);
        }
        #endregion // WriteWordWrapElement

        #endregion // Methods
    }
}
