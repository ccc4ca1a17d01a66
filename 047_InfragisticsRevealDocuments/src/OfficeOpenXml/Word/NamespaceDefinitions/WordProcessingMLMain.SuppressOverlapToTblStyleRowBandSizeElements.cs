using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System.Diagnostics;
using System.Linq;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Word.NamespaceDefinitions
{
    /// <summary>
    /// Describes the WordprocessingML main namespace.
    /// </summary>
    /// <remarks>
    /// <para>&#160;</para>
    /// <para style="font-family: Arial; font-size: 10pt; color: black; background: white;">
    /// The WordprocessingML Document Schema is a fairly complete schema that can represent the rich formatting that WordprocessingML supports. Some of its notable characteristics include:
    /// </para>
    /// <ol type="1">
    /// <li style="font-family: Arial; font-size: 10pt; color: black; background: white;">It supports a rich set of formatting properties. In fact, any property that can be represented via the user interface can be represented using XML elements and attributes.</li>
    /// <li style="font-family: Arial; font-size: 10pt; color: black; background: white;">It follows the philosophy of the Default Editing Experience. When only WordprocessingML elements are used, element order greatly affects formatting. </li>
    /// <li style="font-family: Arial; font-size: 10pt; color: black; background: white;">It sets forth a markup language that is easily comprehendable by human beings. To that end, CamelCase capitalization is used and all elements clearly and fully express their meaning.</li>
    /// <li style="font-family: Arial; font-size: 10pt; color: black; background: white;">By using an open XML file format, documents can be written to disk without losing formatting. This provides robustness during a document crash - as when the system inadvertently shuts off. While data loss cannot be eliminated, the greater the amount of data that is persisted to disk, the easier it is to recover. By enabling everything to be written to disk, the end result is a much more robust recovery.</li>
    /// </ol>
    /// </remarks>
    internal sealed partial class WordProcessingMLMain : XmlNamespaceDefinitionBase
    {
        #region Methods

        #region ReadSuppressOverlapElement Method

        /// <summary>
        /// Attempts to read the 'suppressOverlap' element from the current content part.
        /// </summary>
        /// <param name="partManager">The part manager that manages the read operation.</param>
        /// <param name="valValue">A <b>bool</b>. Receives the value indicating whether the application should suppress this frame overlapping text frames when it subsequently moves this frame.</param>
        public static void ReadSuppressOverlapElement(
           XmlPartManagerBase partManager,
           out bool valValue)
        {
            ReadCT_OnOffElement(partManager, suppressOverlap, out valValue);
        }

        #endregion // ReadSuppressOverlapElement Method

        #region WriteSuppressOverlapElement Method

        /// <summary>
        /// Writes the 'suppressOverlap' element into a document part.
        /// </summary>
        /// <param name="partManager">The part manager that manages the write operation.</param>
        /// <param name="valValue">A <b>bool</b>. The value indicating whether the application should suppress this frame overlapping text frames when it subsequently moves this frame.</param>
        public static void WriteSuppressOverlapElement(
           XmlPartManagerBase partManager,
           bool valValue)
        {
            WriteCT_OnOffElement(partManager, suppressOverlap, valValue);
        }

        #endregion // WriteSuppressOverlapElement Method

        #region ReadSzCsElement Method

        /// <summary>
        /// Attempts to read the 'szCs' element from the current content part.
        /// </summary>
        /// <param name="partManager">The part manager that manages the read operation.</param>
        /// <param name="valValue">A <see cref="ST_HpsMeasure"/>. Receives the value indicating the font size to use to display the data in a run of text in a complex script.</param>
        public static void ReadSzCsElement(
           XmlPartManagerBase partManager,
           out ST_HpsMeasure valValue)
        {
            ReadCT_HpsMeasureElement(partManager, szCs, out valValue);
        }

        #endregion // ReadSzCsElement Method

        #region WriteSzCsElement Method

        /// <summary>
        /// Writes the 'szCs' element into a document part.
        /// </summary>
        /// <param name="partManager">The part manager that manages the write operation.</param>
        /// <param name="valValue">A <see cref="ST_HpsMeasure"/>. The value indicating the font size to use to display the data in a run of text in a complex script.</param>
        public static void WriteSzCsElement(
            XmlPartManagerBase partManager,
            ST_HpsMeasure valValue)
        {
            WriteCT_HpsMeasureElement(partManager, szCs, valValue);
        }

        #endregion // WriteSzCsElement Method

        #region ReadSzElement Method

        /// <summary>
        /// Attempts to read the 'sz' element from the current content part.
        /// </summary>
        /// <param name="partManager">The part manager that manages the read operation.</param>
        /// <param name="valValue">A <see cref="ST_HpsMeasure"/>. Receives the value indicating the font size to be used when displaying the data in a complex script which is not also marked as a w:rStyle element.</param>
        public static void ReadSzElement(
           XmlPartManagerBase partManager,
           out ST_HpsMeasure valValue)
        {
            ReadCT_HpsMeasureElement(partManager, sz, out valValue);
        }

        #endregion // ReadSzElement Method

        #region WriteSzElement Method

        /// <summary>
        /// Writes the 'sz' element into a document part.
        /// </summary>
        /// <param name="partManager">The part manager that manages the write operation.</param>
        /// <param name="valValue">A <see cref="ST_HpsMeasure"/>. The value indicating the font size to be used when displaying the data in a complex script which is not also marked as a w:rStyle element.</param>
        public static void WriteSzElement(
            XmlPartManagerBase partManager,
            ST_HpsMeasure valValue)
        {
            WriteCT_HpsMeasureElement(partManager, sz, valValue);
        }

        #endregion // WriteSzElement Method

        #region ReadTabElement Method

        /// <summary>
        /// Attempts to read the 'tab' element from the current content part.
        /// </summary>
        /// <param name="partManager">The part manager that manages the read operation.</param>
        [Conditional("DEBUG")]
        public static void ReadTabElement(
           XmlPartManagerBase partManager)
        {
#if DEBUG
#pragma warning disable 168
            // We don't expect any attributes for this element.
            foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
                string attrFullName = attr.AttributeName.GetStrictQualifiedName(partManager.DocumentManager);
            }
#pragma warning restore 168
#endif
        }

        #endregion // ReadTabElement Method

        #region WriteTabElement Method

        /// <summary>
        /// Writes the 'tab' element into a document part.
        /// </summary>
        /// <param name="partManager">The part manager that manages the write operation.</param>
        public static void WriteTabElement(
            XmlPartManagerBase partManager)
        {
            WriteCT_EmptyElement(partManager, tab);
        }

        #endregion // WriteTabElement Method

        #region ReadTabElement Overload 3 Method

        /// <summary>
        /// Attempts to read the 'tab' element from the current content part.
        /// </summary>
        /// <param name="partManager">The part manager that manages the read operation.</param>
        /// <param name="valValue">A <see cref="ST_TabJc"/>. Receives the value representing the type which is being defined at this tab stop.</param>
        /// <param name="leaderValue">A nullable <see cref="ST_TabTlc"/>. Receives the value representing the visual leading character for this tab stop.</param>
        /// <param name="posValue">A <see cref="ST_SignedTwipsMeasure"/>. Receives the value representing the position at which this tab stop is to be defined.</param>
        public static void ReadTabElement(
           XmlPartManagerBase partManager,
           out ST_TabJc valValue,
           out ST_TabTlc? leaderValue,
           out ST_SignedTwipsMeasure posValue)
        {
            valValue = ST_TabJc.bar; // Initialize the out parameters so the compiler is satisfied.
            leaderValue = null;
            posValue = default(ST_SignedTwipsMeasure);

            // Attempt to read the element's attributes.
            foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attrNameInfo = attr.AttributeName;

                string attrFullName = attrNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attrFullName)
                {
                    case val:
                        valValue = ParseST_TabJcText(attr.Value, valValue, partManager); // We're going to squelch any conversion errors and use the current value as the default value.
                        break;

                    case leader:
                        leaderValue = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_TabTlc>(attr.Value, ST_TabTlc.none);
                        break;

                    case pos:
                        posValue = ST_SignedTwipsMeasure.Parse(attr.Value);
                        break;
                }
            }
        }

        #endregion // ReadTabElement Overload 3 Method

        #region WriteTabElement Overload 2 Method

        /// <summary>
        /// Writes the 'tab' element into a document part.
        /// </summary>
        /// <param name="partManager">The part manager that manages the write operation.</param>
        /// <param name="valValue">A <see cref="ST_TabJc"/>. The value representing the type which is being defined at this tab stop.</param>
        /// <param name="leaderValue">A nullable <see cref="ST_TabTlc"/>. The value representing the visual leading character for this tab stop.</param>
        /// <param name="posValue">A <see cref="ST_SignedTwipsMeasure"/>. The value representing the position at which this tab stop is to be defined.</param>
        public static void WriteTabElement(
            XmlPartManagerBase partManager,
            ST_TabJc valValue,
            ST_TabTlc? leaderValue,
            ST_SignedTwipsMeasure posValue)
        {
            partManager.XmlWriteManager.WriteStartElement(tab, "w");

            string attrValue = GetST_TabJcText(partManager, valValue);
            partManager.XmlWriteManager.WriteAttribute(val, attrValue);

            if (leaderValue != null)
            {
                attrValue = XmlNamespaceDefinitionBase.GetEnumAttributeString(leaderValue.Value);
                partManager.XmlWriteManager.WriteAttribute(leader, attrValue);
            }

            attrValue = posValue.ToString();
            partManager.XmlWriteManager.WriteAttribute(pos, attrValue);
        }

        #endregion // WriteTabElement Overload 2 Method

        #region ReadTabsElement Method

        /// <summary>
        /// Attempts to read the 'tabs' element from the current content part.
        /// </summary>
        /// <param name="partManager">The part manager that manages the read operation.</param>
        [Conditional("DEBUG")]
        public static void ReadTabsElement(
           XmlPartManagerBase partManager)
        {
            // We don't expect any attributes for this element.
            foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
#pragma warning disable 168
                string attrFullName = attr.AttributeName.GetStrictQualifiedName(partManager.DocumentManager);
#pragma warning restore 168
            }
        }

        #endregion // ReadTabsElement Method

        #region WriteTabsElement Method

        /// <summary>
        /// Writes the 'tabs' element into a document part.
        /// </summary>
        /// <param name="partManager">The part manager that manages the write operation.</param>
        public static void WriteTabsElement(
            XmlPartManagerBase partManager)
        {
            partManager.XmlWriteManager.WriteStartElement(tabs, "w");
        }

        #endregion // WriteTabsElement Method

        #region ReadTblBordersElement Method

        /// <summary>
        /// Attempts to read the 'tblBorders' element from the current content part.
        /// </summary>
        /// <param name="partManager">The part manager that manages the read operation.</param>
        [Conditional("DEBUG")]
        public static void ReadTblBordersElement(
           XmlPartManagerBase partManager)
        {
            // We don't expect any attributes for this element.
            foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
#pragma warning disable 168
                string attrFullName = attr.AttributeName.GetStrictQualifiedName(partManager.DocumentManager);
#pragma warning restore 168
            }
        }

        #endregion // ReadTblBordersElement Method

        #region WriteTblBordersElement Method

        /// <summary>
        /// Writes the 'tblBorders' element into a document part.
        /// </summary>
        /// <param name="partManager">The part manager that manages the write operation.</param>
        public static void WriteTblBordersElement(
            XmlPartManagerBase partManager)
        {
            partManager.XmlWriteManager.WriteStartElement(tblBorders, "w");
        }

        #endregion // WriteTblBordersElement Method

        #region ReadTblCellMarElement Method

        /// <summary>
        /// Attempts to read the 'tblCellMar' element from the current content part.
        /// </summary>
        /// <param name="partManager">The part manager that manages the read operation.</param>
        [Conditional("DEBUG")]
        public static void ReadTblCellMarElement(
           XmlPartManagerBase partManager)
        {
            // We don't expect any attributes for this element.
            foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
#pragma warning disable 168
                string attrFullName = attr.AttributeName.GetStrictQualifiedName(partManager.DocumentManager);
#pragma warning restore 168
            }
        }

        #endregion // ReadTblCellMarElement Method

        #region WriteTblCellMarElement Method

        /// <summary>
        /// Writes the 'tblCellMar' element into a document part.
        /// </summary>
        /// <param name="partManager">The part manager that manages the write operation.</param>
        public static void WriteTblCellMarElement(
            XmlPartManagerBase partManager)
        {
            partManager.XmlWriteManager.WriteStartElement(tblCellMar, "w");
        }

        #endregion // WriteTblCellMarElement Method

        #region ReadTblCellSpacingElement Method

        /// <summary>
        /// Attempts to read the 'tblCellSpacing' element from the current content part.
        /// </summary>
        /// <param name="partManager">The part manager that manages the read operation.</param>
        /// <param name="wValue">A <see cref="ST_MeasurementOrPercent"/>. Receives the value represents the amount of space to be put between each cell in the current table row.</param>
        /// <param name="typeValue">A <see cref="ST_TblWidth"/>. Receives the value indicating the units being specified by the w attribute for this element that represents the amount of space to appear between each cell in a row in a table regardless of whether the cells have borders or not.</param>
        public static void ReadTblCellSpacingElement(
           XmlPartManagerBase partManager,
           out ST_MeasurementOrPercent wValue,
           out ST_TblWidth typeValue)
        {
            ReadCT_TblWidthElement(partManager, tblCellSpacing, out wValue, out typeValue, true);
        }

        #endregion // ReadTblCellSpacingElement Method

        #region WriteTblCellSpacingElement Method

        /// <summary>
        /// Writes the 'tblCellSpacing' element into a document part.
        /// </summary>
        /// <param name="partManager">The part manager that manages the write operation.</param>
        /// <param name="wValue">A <see cref="ST_MeasurementOrPercent"/>. The value represents the amount of space to be put between each cell in the current table row.</param>
        /// <param name="typeValue">A <see cref="ST_TblWidth"/>. The value indicating the units being specified by the w attribute for this element that represents the amount of space to appear between each cell in a row in a table regardless of whether the cells have borders or not.</param>
        public static void WriteTblCellSpacingElement(
            XmlPartManagerBase partManager,
            ST_MeasurementOrPercent wValue,
            ST_TblWidth typeValue)
        {
            WriteCT_TblWidthElement(partManager, tblCellSpacing, wValue, typeValue);
        }

        #endregion // WriteTblCellSpacingElement Method

        #region ReadTblElement Method

        /// <summary>
        /// Attempts to read the 'tbl' element from the current content part.
        /// </summary>
        /// <param name="partManager">The part manager that manages the read operation.</param>
        [Conditional("DEBUG")]
        public static void ReadTblElement(
           XmlPartManagerBase partManager)
        {
            // We don't expect any attributes for this element.
            foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
#pragma warning disable 168
                string attrFullName = attr.AttributeName.GetStrictQualifiedName(partManager.DocumentManager);
#pragma warning restore 168
            }
        }

        #endregion // ReadTblElement Method

        #region WriteTblElement Method

        /// <summary>
        /// Writes the 'tbl' element into a document part.
        /// </summary>
        /// <param name="partManager">The part manager that manages the write operation.</param>
        public static void WriteTblElement(
            XmlPartManagerBase partManager)
        {
            partManager.XmlWriteManager.WriteStartElement(tbl, "w");
        }

        #endregion // WriteTblElement Method

        #region ReadTblGridElement Method

        /// <summary>
        /// Attempts to read the 'tblGrid' element from the current content part.
        /// </summary>
        /// <param name="partManager">The part manager that manages the read operation.</param>
        [Conditional("DEBUG")]
        public static void ReadTblGridElement(
           XmlPartManagerBase partManager)
        {
            // We don't expect any attributes for this element.
            foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
#pragma warning disable 168
                string attrFullName = attr.AttributeName.GetStrictQualifiedName(partManager.DocumentManager);
#pragma warning restore 168
            }
        }

        #endregion // ReadTblGridElement Method

        #region WriteTblGridElement Method

        /// <summary>
        /// Writes the 'tblGrid' element into a document part.
        /// </summary>
        /// <param name="partManager">The part manager that manages the write operation.</param>
        public static void WriteTblGridElement(
            XmlPartManagerBase partManager)
        {
            partManager.XmlWriteManager.WriteStartElement(tblGrid, "w");
        }

        #endregion // WriteTblGridElement Method

        #region ReadTblIndElement Method

        /// <summary>
        /// Attempts to read the 'tblInd' element from the current content part.
        /// </summary>
        /// <param name="partManager">The part manager that manages the read operation.</param>
        /// <param name="wValue">A <see cref="ST_MeasurementOrPercent"/>. Receives the value representing the amount of indentation added to the leading edge of the table.</param>
        /// <param name="typeValue">A <see cref="ST_TblWidth"/>. Receives the value indicating the units being specified by the w:w attribute value for this tblInd - e.g., indentation can be specified in percentages, twentieths of a point, or automatically defined.</param>
        public static void ReadTblIndElement(
           XmlPartManagerBase partManager,
           out ST_MeasurementOrPercent wValue,
           out ST_TblWidth typeValue)
        {
            ReadCT_TblWidthElement(partManager, tblInd, out wValue, out typeValue, true);
        }

        #endregion // ReadTblIndElement Method

        #region WriteTblIndElement Method

        /// <summary>
        /// Writes the 'tblInd' element into a document part.
        /// </summary>
        /// <param name="partManager">The part manager that manages the write operation.</param>
        /// <param name="wValue">A <see cref="ST_MeasurementOrPercent"/>. The value representing the amount of indentation added to the leading edge of the table.</param>
        /// <param name="typeValue">A <see cref="ST_TblWidth"/>. The value indicating the units being specified by the w:w attribute value for this tblInd - e.g., indentation can be specified in percentages, twentieths of a point, or automatically defined.</param>
        public static void WriteTblIndElement(
            XmlPartManagerBase partManager,
            ST_MeasurementOrPercent wValue,
            ST_TblWidth typeValue)
        {
            WriteCT_TblWidthElement(partManager, tblInd, wValue, typeValue);
        }

        #endregion // WriteTblIndElement Method

        #region ReadTblLayoutElement Method

        /// <summary>
        /// Attempts to read the 'tblLayout' element from the current content part.
        /// </summary>
        /// <param name="partManager">The part manager that manages the read operation.</param>
        public static void ReadTblLayoutElement(
           XmlPartManagerBase partManager,
           out ST_TblLayoutType typeValue)
        {
            typeValue = ST_TblLayoutType.autofit; // Initialize the out parameter so the compiler is satisfied.

            // Attempt to read the element's attributes.
            foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attrNameInfo = attr.AttributeName;

                string attrFullName = attrNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attrFullName)
                {
                    case type:
                        typeValue = XmlNamespaceDefinitionBase.ParseAttributeEnumValue(attr.Value, typeValue);
                        break;
                }
            }
        }

        #endregion // ReadTblLayoutElement Method

        #region WriteTblLayoutElement Method

        /// <summary>
        /// Writes the 'tblLayout' element into a document part.
        /// </summary>
        /// <param name="partManager">The part manager that manages the write operation.</param>
        /// <param name="typeValue">A <see cref="ST_TblLayoutType"/>. The value indicating the type of layout to use when rendering this table.</param>
        public static void WriteTblLayoutElement(
            XmlPartManagerBase partManager,
            ST_TblLayoutType typeValue)
        {
            partManager.XmlWriteManager.WriteStartElement(tblLayout, "w");

            string attrValue = XmlNamespaceDefinitionBase.GetEnumAttributeString(typeValue);
            partManager.XmlWriteManager.WriteAttribute(type, attrValue);
        }

        #endregion // WriteTblLayoutElement Method

        #region ReadTblLookElement Method

        /// <summary>
        /// Attempts to read the 'tblLook' element from the current content part.
        /// </summary>
        /// <param name="partManager">The part manager that manages the read operation.</param>
        /// <param name="firstRowValue">A nullable <b>bool</b>. Receives the value indicating whether the row conditional formatting shall be applied to the first row in the table.</param>
        /// <param name="lastRowValue">A nullable <b>bool</b>. Receives the value indicating whether the row conditional formatting shall be applied to the last row in the table.</param>
        /// <param name="firstColumnValue">A nullable <b>bool</b>. Receives the value indicating whether the column conditional formatting shall be applied to the first column in the table.</param>
        /// <param name="lastColumnValue">A nullable <b>bool</b>. Receives the value indicating whether the column conditional formatting shall be applied to the last column in the table.</param>
        /// <param name="noHBandValue">A nullable <b>bool</b>. Receives the value indicating whether the row banding conditional formatting shall be applied to the displayed table rows.</param>
        /// <param name="noVBandValue">A nullable <b>bool</b>. Receives the value indicating whether the column banding conditional formatting shall be applied to the displayed table columns.</param>
        /// <param name="valValue">A <b>string</b>. Receives the value specified, provides a bit mask that specifies the enabled and disabled conditional table formatting for the parent table row.</param>
        public static void ReadTblLookElement(
           XmlPartManagerBase partManager,
           out bool? firstRowValue,
           out bool? lastRowValue,
           out bool? firstColumnValue,
           out bool? lastColumnValue,
           out bool? noHBandValue,
           out bool? noVBandValue,
           out string valValue)
        {
            // Initialize the values so the compiler is satisfied.
            firstRowValue = null;
            lastRowValue = null;
            firstColumnValue = null;
            lastColumnValue = null;
            noHBandValue = null;
            noVBandValue = null;
            valValue = null;

            // Attempt to read the attributes of the element.
            foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attrNameInfo = attr.AttributeName;

                string attrFullName = attrNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attrFullName)
                {
                    case firstRow:
                        firstRowValue = ST_OnOff.ParseBool(attr.Value);
                        break;

                    case lastRow:
                        lastRowValue = ST_OnOff.ParseBool(attr.Value);
                        break;

                    case firstColumn:
                        firstColumnValue = ST_OnOff.ParseBool(attr.Value);
                        break;

                    case lastColumn:
                        lastColumnValue = ST_OnOff.ParseBool(attr.Value);
                        break;

                    case noHBand:
                        noHBandValue = ST_OnOff.ParseBool(attr.Value);
                        break;

                    case noVBand:
                        noVBandValue = ST_OnOff.ParseBool(attr.Value);
                        break;

                    case val:
                        valValue = attr.Value;
                        break;
                }
            }
        }

        #endregion // ReadTblLookElement Method

        #region WriteTblLookElement Method

        /// <summary>
        /// Writes the 'tblLook' element into a document part.
        /// </summary>
        /// <param name="partManager">The part manager that manages the write operation.</param>
        /// <param name="firstRowValue">A nullable <b>bool</b>. The value indicating whether the row conditional formatting shall be applied to the first row in the table.</param>
        /// <param name="lastRowValue">A nullable <b>bool</b>. The value indicating whether the row conditional formatting shall be applied to the last row in the table.</param>
        /// <param name="firstColumnValue">A nullable <b>bool</b>. The value indicating whether the column conditional formatting shall be applied to the first column in the table.</param>
        /// <param name="lastColumnValue">A nullable <b>bool</b>. The value indicating whether the column conditional formatting shall be applied to the last column in the table.</param>
        /// <param name="noHBandValue">A nullable <b>bool</b>. The value indicating whether the row banding conditional formatting shall be applied to the displayed table rows.</param>
        /// <param name="noVBandValue">A nullable <b>bool</b>. The value indicating whether the column banding conditional formatting shall be applied to the displayed table columns.</param>
        public static void WriteTblLookElement(
            XmlPartManagerBase partManager,
            bool? firstRowValue,
            bool? lastRowValue,
            bool? firstColumnValue,
            bool? lastColumnValue,
            bool? noHBandValue,
            bool? noVBandValue)
        {
            partManager.XmlWriteManager.WriteStartElement(tblLook, "w");

            string attrValue;

            if (firstRowValue != null)
            {
                attrValue = ST_OnOff.ToString(firstRowValue.Value);
                partManager.XmlWriteManager.WriteAttribute(firstRow, attrValue);
            }

            if (lastRowValue != null)
            {
                attrValue = ST_OnOff.ToString(lastRowValue.Value);
                partManager.XmlWriteManager.WriteAttribute(lastRow, attrValue);
            }

            if (firstColumnValue != null)
            {
                attrValue = ST_OnOff.ToString(firstColumnValue.Value);
                partManager.XmlWriteManager.WriteAttribute(firstColumn, attrValue);
            }

            if (lastColumnValue != null)
            {
                attrValue = ST_OnOff.ToString(lastColumnValue.Value);
                partManager.XmlWriteManager.WriteAttribute(lastColumn, attrValue);
            }

            if (noHBandValue != null)
            {
                attrValue = ST_OnOff.ToString(noHBandValue.Value);
                partManager.XmlWriteManager.WriteAttribute(noHBand, attrValue);
            }

            if (noVBandValue != null)
            {
                attrValue = ST_OnOff.ToString(noVBandValue.Value);
                partManager.XmlWriteManager.WriteAttribute(noVBand, attrValue);
            }
        }

        #endregion // WriteTblLookElement Method

        #region ReadTblOverlapElement Method

        /// <summary>
        /// Attempts to read the 'tblOverlap' element from the current content part.
        /// </summary>
        /// <param name="partManager">The part manager that manages the read operation.</param>
        /// <param name="valValue">A <see cref="ST_TblOverlap"/>. Receives the value indicating whether the Word application should allow the table to overlap (visually) any table located behind it; either never or always.</param>
        public static void ReadTblOverlapElement(
           XmlPartManagerBase partManager,
           out ST_TblOverlap valValue)
        {
            valValue = ST_TblOverlap.overlap; // Initialize the out parameter so the compiler is satisfied.

            // Attempt to read the element's attributes.
            foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attrNameInfo = attr.AttributeName;

                string attrFullName = attrNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attrFullName)
                {
                    case val:
                        valValue = XmlNamespaceDefinitionBase.ParseAttributeEnumValue(attr.Value, valValue);
                        break;
                }
            }
        }

        #endregion // ReadTblOverlapElement Method

        #region WriteTblOverlapElement Method

        /// <summary>
        /// Writes the 'tblOverlap' element into a document part.
        /// </summary>
        /// <param name="partManager">The part manager that manages the write operation.</param>
        /// <param name="valValue">A <see cref="ST_TblOverlap"/>. The value indicating whether the Word application should allow the table to overlap (visually) any table located behind it; either never or always.</param>
        public static void WriteTblOverlapElement(
            XmlPartManagerBase partManager,
            ST_TblOverlap valValue)
        {
            partManager.XmlWriteManager.WriteStartElement(tblOverlap, "w");

            string attrValue = XmlNamespaceDefinitionBase.GetEnumAttributeString(valValue);
            partManager.XmlWriteManager.WriteAttribute(val, attrValue);
        }

        #endregion // WriteTblOverlapElement Method

        #region ReadTblPPrElement Method

        /// <summary>
        /// Attempts to read the 'tblpPr' element from the current content part.
        /// </summary>
        /// <param name="partManager">The part manager that manages the read operation.</param>
        /// <param name="leftFromTextValue">A nullable <see cref="ST_TwipsMeasure"/>. Receives the value representing the amount of space to set between the left edge of the table and any floating text that might be adjacent to it.</param>
        /// <param name="rightFromTextValue">A nullable <see cref="ST_TwipsMeasure"/>. Receives the value representing the amount of space to set between the right edge of the table and any floating text that might be adjacent to it.</param>
        /// <param name="topFromTextValue">A nullable <see cref="ST_TwipsMeasure"/>. Receives the value representing the amount of space to set between the top edge of the table and any floating text that might be adjacent to it.</param>
        /// <param name="bottomFromTextValue">A nullable <see cref="ST_TwipsMeasure"/>. Receives the value representing the amount of space to set between the bottom edge of the table and any floating text that might be adjacent to it.</param>
        /// <param name="vertAnchorValue">A nullable <see cref="ST_VAnchor"/>. Receives the value representing the parent object to position this table against vertically.</param>
        /// <param name="horzAnchorValue">A nullable <see cref="ST_HAnchor"/>. Receives the value representing the parent object to position this table against horizontally.</param>
        /// <param name="tblpXSpecValue">A nullable <see cref="ST_XAlign"/>. Receives the value representing the horizontal alignment of the table.</param>
        /// <param name="tblpXValue">A nullable <see cref="ST_SignedTwipsMeasure"/>. Receives the value representing the horizontal distance from the horizontal positioning anchor (specified by the w:horzAnchor attribute) to the reference edge (specified by the w:tblpXSpec attribute).</param>
        /// <param name="tblpYSpecValue">A nullable <see cref="ST_YAlign"/>. Receives the value representing the vertical alignment of the table.</param>
        /// <param name="tblpYValue">A nullable <see cref="ST_SignedTwipsMeasure"/>. Receives the value representing the vertical distance from the vertical positioning anchor (specified by the w:vertAnchor attribute) to the reference edge (specified by the w:tblpYSpec attribute).</param>
        public static void ReadTblPPrElement(
           XmlPartManagerBase partManager,
           out ST_TwipsMeasure? leftFromTextValue,
           out ST_TwipsMeasure? rightFromTextValue,
           out ST_TwipsMeasure? topFromTextValue,
           out ST_TwipsMeasure? bottomFromTextValue,
           out ST_VAnchor? vertAnchorValue,
           out ST_HAnchor? horzAnchorValue,
           out ST_XAlign? tblpXSpecValue,
           out ST_SignedTwipsMeasure? tblpXValue,
           out ST_YAlign? tblpYSpecValue,
           out ST_SignedTwipsMeasure? tblpYValue)
        {
            // Initialize the values so the compiler is satisfied.
            leftFromTextValue = null;
            rightFromTextValue = null;
            topFromTextValue = null;
            bottomFromTextValue = null;
            vertAnchorValue = null;
            horzAnchorValue = null;
            tblpXSpecValue = null;
            tblpXValue = null;
            tblpYSpecValue = null;
            tblpYValue = null;

            // Attempt to read the attributes of the element.
            foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attrNameInfo = attr.AttributeName;

                string attrFullName = attrNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attrFullName)
                {
                    case leftFromText:
                        leftFromTextValue = ST_TwipsMeasure.Parse(attr.Value);
                        break;

                    case rightFromText:
                        rightFromTextValue = ST_TwipsMeasure.Parse(attr.Value);
                        break;

                    case topFromText:
                        topFromTextValue = ST_TwipsMeasure.Parse(attr.Value);
                        break;

                    case bottomFromText:
                        bottomFromTextValue = ST_TwipsMeasure.Parse(attr.Value);
                        break;

                    case vertAnchor:
                        vertAnchorValue = XmlNamespaceDefinitionBase.ParseAttributeEnumValue(attr.Value, ST_VAnchor.page);
                        break;

                    case horzAnchor:
                        horzAnchorValue = XmlNamespaceDefinitionBase.ParseAttributeEnumValue(attr.Value, ST_HAnchor.page);
                        break;

                    case tblpXSpec:
                        tblpXSpecValue = XmlNamespaceDefinitionBase.ParseAttributeEnumValue(attr.Value, ST_XAlign.center);
                        break;

                    case tblpX:
                        tblpXValue = ST_SignedTwipsMeasure.Parse(attr.Value);
                        break;

                    case tblpYSpec:
                        tblpYSpecValue = XmlNamespaceDefinitionBase.ParseAttributeEnumValue(attr.Value, ST_YAlign.bottom);
                        break;

                    case tblpY:
                        tblpYValue = ST_SignedTwipsMeasure.Parse(attr.Value);
                        break;
                }
            }
        }

        #endregion // ReadTblPPrElement Method

        #region WriteTblPPrElement Method

        /// <summary>
        /// Writes the 'tblpPr' element into a document part.
        /// </summary>
        /// <param name="partManager">The part manager that manages the write operation.</param>
        /// <param name="leftFromTextValue">A nullable <see cref="ST_TwipsMeasure"/>. The value representing the amount of space to set between the left edge of the table and any floating text that might be adjacent to it.</param>
        /// <param name="rightFromTextValue">A nullable <see cref="ST_TwipsMeasure"/>. The value representing the amount of space to set between the right edge of the table and any floating text that might be adjacent to it.</param>
        /// <param name="topFromTextValue">A nullable <see cref="ST_TwipsMeasure"/>. The value representing the amount of space to set between the top edge of the table and any floating text that might be adjacent to it.</param>
        /// <param name="bottomFromTextValue">A nullable <see cref="ST_TwipsMeasure"/>. The value representing the amount of space to set between the bottom edge of the table and any floating text that might be adjacent to it.</param>
        /// <param name="vertAnchorValue">A nullable <see cref="ST_VAnchor"/>. The value representing the parent object to position this table against vertically.</param>
        /// <param name="horzAnchorValue">A nullable <see cref="ST_HAnchor"/>. The value representing the parent object to position this table against horizontally.</param>
        /// <param name="tblpXSpecValue">A nullable <see cref="ST_XAlign"/>. The value representing the horizontal alignment of the table.</param>
        /// <param name="tblpXValue">A nullable <see cref="ST_SignedTwipsMeasure"/>. The value representing the horizontal distance from the horizontal positioning anchor (specified by the w:horzAnchor attribute) to the reference edge (specified by the w:tblpXSpec attribute).</param>
        /// <param name="tblpYSpecValue">A nullable <see cref="ST_YAlign"/>. The value representing the vertical alignment of the table.</param>
        /// <param name="tblpYValue">A nullable <see cref="ST_SignedTwipsMeasure"/>. The value representing the vertical distance from the vertical positioning anchor (specified by the w:vertAnchor attribute) to the reference edge (specified by the w:tblpYSpec attribute).</param>
        public static void WriteTblPPrElement(
            XmlPartManagerBase partManager,
            ST_TwipsMeasure? leftFromTextValue,
            ST_TwipsMeasure? rightFromTextValue,
            ST_TwipsMeasure? topFromTextValue,
            ST_TwipsMeasure? bottomFromTextValue,
            ST_VAnchor? vertAnchorValue,
            ST_HAnchor? horzAnchorValue,
            ST_XAlign? tblpXSpecValue,
            ST_SignedTwipsMeasure? tblpXValue,
            ST_YAlign? tblpYSpecValue,
            ST_SignedTwipsMeasure? tblpYValue)
        {
            partManager.XmlWriteManager.WriteStartElement(tblpPr, "w");

            string attrValue;

            if (leftFromTextValue != null)
            {
                attrValue = leftFromTextValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(leftFromText, attrValue);
            }

            if (rightFromTextValue != null)
            {
                attrValue = rightFromTextValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(rightFromText, attrValue);
            }

            if (topFromTextValue != null)
            {
                attrValue = topFromTextValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(topFromText, attrValue);
            }

            if (bottomFromTextValue != null)
            {
                attrValue = bottomFromTextValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(bottomFromText, attrValue);
            }

            if (vertAnchorValue != null)
            {
                attrValue = XmlNamespaceDefinitionBase.GetEnumAttributeString(vertAnchorValue.Value);
                partManager.XmlWriteManager.WriteAttribute(vertAnchor, attrValue);
            }

            if (horzAnchorValue != null)
            {
                attrValue = XmlNamespaceDefinitionBase.GetEnumAttributeString(horzAnchorValue.Value);
                partManager.XmlWriteManager.WriteAttribute(horzAnchor, attrValue);
            }

            if (tblpXSpecValue != null)
            {
                attrValue = XmlNamespaceDefinitionBase.GetEnumAttributeString(tblpXSpecValue.Value);
                partManager.XmlWriteManager.WriteAttribute(tblpXSpec, attrValue);
            }

            if (tblpXValue != null)
            {
                attrValue = tblpXValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(tblpX, attrValue);
            }

            if (tblpYSpecValue != null)
            {
                attrValue = XmlNamespaceDefinitionBase.GetEnumAttributeString(tblpYSpecValue.Value);
                partManager.XmlWriteManager.WriteAttribute(tblpYSpec, attrValue);
            }

            if (tblpYValue != null)
            {
                attrValue = tblpYValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(tblpY, attrValue);
            }
        }

        #endregion // WriteTblPPrElement Method

        #region ReadTblPrElement Method

        /// <summary>
        /// Attempts to read the 'tblPr' element from the current content part.
        /// </summary>
        /// <param name="partManager">The part manager that manages the read operation.</param>
        [Conditional("DEBUG")]
        public static void ReadTblPrElement(
           XmlPartManagerBase partManager)
        {
            // We don't expect any attributes for this element.
            foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
#pragma warning disable 168
                string attrFullName = attr.AttributeName.GetStrictQualifiedName(partManager.DocumentManager);
#pragma warning restore 168
            }
        }

        #endregion // ReadTblPrElement Method

        #region WriteTblPrElement Method

        /// <summary>
        /// Writes the 'tblPr' element into a document part.
        /// </summary>
        /// <param name="partManager">The part manager that manages the write operation.</param>
        public static void WriteTblPrElement(
            XmlPartManagerBase partManager)
        {
            partManager.XmlWriteManager.WriteStartElement(tblPr, "w");
        }

        #endregion // WriteTblPrElement Method

        #region ReadTblPrExElement Method

        /// <summary>
        /// Attempts to read the 'tblPrEx' element from the current content part.
        /// </summary>
        /// <param name="partManager">The part manager that manages the read operation.</param>
        [Conditional("DEBUG")]
        public static void ReadTblPrExElement(
           XmlPartManagerBase partManager)
        {
            // We don't expect any attributes for this element.
            foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
#pragma warning disable 168
                string attrFullName = attr.AttributeName.GetStrictQualifiedName(partManager.DocumentManager);
#pragma warning restore 168
            }
        }

        #endregion // ReadTblPrExElement Method

        #region WriteTblPrExElement Method

        /// <summary>
        /// Writes the 'tblPrEx' element into a document part.
        /// </summary>
        /// <param name="partManager">The part manager that manages the write operation.</param>
        public static void WriteTblPrExElement(
            XmlPartManagerBase partManager)
        {
            partManager.XmlWriteManager.WriteStartElement(tblPrEx, "w");
        }

        #endregion // WriteTblPrExElement Method

        #region ReadTblStyleColBandSizeElement Method

        /// <summary>
        /// Attempts to read the 'tblStyleColBandSize' element from the current content part.
        /// </summary>
        /// <param name="partManager">The part manager that manages the read operation.</param>
        /// <param name="valValue">A <see cref="ST_DecimalNumber"/>. Receives the value representing the number of columns to include in each banded column.</param>
        public static void ReadTblStyleColBandSizeElement(
           XmlPartManagerBase partManager,
           out ST_DecimalNumber valValue)
        {
            ReadCT_DecimalNumberElement(partManager, tblStyleColBandSize, out valValue);
        }

        #endregion // ReadTblStyleColBandSizeElement Method

        #region WriteTblStyleColBandSizeElement Method

        /// <summary>
        /// Writes the 'tblStyleColBandSize' element into a document part.
        /// </summary>
        /// <param name="partManager">The part manager that manages the write operation.</param>
        /// <param name="valValue">A <see cref="ST_DecimalNumber"/>. The value representing the number of columns to include in each banded column.</param>
        public static void WriteTblStyleColBandSizeElement(
            XmlPartManagerBase partManager,
            ST_DecimalNumber valValue)
        {
            WriteCT_DecimalNumberElement(partManager, tblStyleColBandSize, valValue);
        }

        #endregion // WriteTblStyleColBandSizeElement Method

        #region ReadTblStyleElement Method

        /// <summary>
        /// Attempts to read the 'tblStyle' element from the current content part.
        /// </summary>
        /// <param name="partManager">The part manager that manages the read operation.</param>
        /// <param name="valValue">A <b>string</b>. Receives the value representing the style that is to be applied to a table.</param>
        public static void ReadTblStyleElement(
           XmlPartManagerBase partManager,
           out string valValue)
        {
            ReadCT_StringElement(partManager, tblStyle, out valValue);
        }
        #endregion // ReadTblStyleElement Method

        #region WriteTblStyleElement Method

        /// <summary>
        /// Writes the 'tblStyle' element into a document part.
        /// </summary>
        /// <param name="partManager">The part manager that manages the write operation.</param>
        /// <param name="valValue">A <b>string</b>. The value representing the style that is to be applied to a table.</param>
        public static void WriteTblStyleElement(
            XmlPartManagerBase partManager,
            string valValue)
        {
            WriteCT_StringElement(partManager, tblStyle, valValue);
        }

        #endregion // WriteTblStyleElement Method

        #region ReadTblStylePrElement Method

        /// <summary>
        /// Attempts to read the 'tblStylePr' element from the current content part.
        /// </summary>
        /// <param name="partManager">The part manager that manages the read operation.</param>
        /// <param name="typeValue">A <see cref="ST_TblStyleOverrideType"/>. Receives the value indicating the type of override to be applied to a table style.</param>
        public static void ReadTblStylePrElement(
           XmlPartManagerBase partManager,
           out ST_TblStyleOverrideType typeValue)
        {
            typeValue = ST_TblStyleOverrideType.wholeTable; // Initialize the out parameter so the compiler is satisfied.

            // Attempt to read the element's attributes.
            foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attrNameInfo = attr.AttributeName;

                string attrFullName = attrNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attrFullName)
                {
                    case type:
                        typeValue = XmlNamespaceDefinitionBase.ParseAttributeEnumValue(attr.Value, typeValue);
                        break;
                }
            }
        }

        #endregion // ReadTblStylePrElement Method

        #region WriteTblStylePrElement Method

        /// <summary>
        /// Writes the 'tblStylePr' element into a document part.
        /// </summary>
        /// <param name="partManager">The part manager that manages the write operation.</param>
        /// <param name="typeValue">A <see cref="ST_TblStyleOverrideType"/>. The value indicating the type of override to be applied to a table style.</param>
        public static void WriteTblStylePrElement(
            XmlPartManagerBase partManager,
            ST_TblStyleOverrideType typeValue)
        {
            partManager.XmlWriteManager.WriteStartElement(tblStylePr, "w");

            string attrValue = XmlNamespaceDefinitionBase.GetEnumAttributeString(typeValue);
            partManager.XmlWriteManager.WriteAttribute(type, attrValue);
        }

        #endregion // WriteTblStylePrElement Method

        #region ReadTblStyleRowBandSizeElement Method

        /// <summary>
        /// Attempts to read the 'tblStyleRowBandSize' element from the current content part.
        /// </summary>
        /// <param name="partManager">The part manager that manages the read operation.</param>
        /// <param name="valValue">A <see cref="ST_DecimalNumber"/>. Receives the value representing the number of rows to include in each banded row.</param>
        public static void ReadTblStyleRowBandSizeElement(
           XmlPartManagerBase partManager,
           out ST_DecimalNumber valValue)
        {
            ReadCT_DecimalNumberElement(partManager, tblStyleRowBandSize, out valValue);
        }

        #endregion // ReadTblStyleRowBandSizeElement Method

        #region WriteTblStyleRowBandSizeElement Method

        /// <summary>
        /// Writes the 'tblStyleRowBandSize' element into a document part.
        /// </summary>
        /// <param name="partManager">The part manager that manages the write operation.</param>
        /// <param name="valValue">A <see cref="ST_DecimalNumber"/>. The value representing the number of rows to include in each banded row.</param>
        public static void WriteTblStyleRowBandSizeElement(
            XmlPartManagerBase partManager,
            ST_DecimalNumber valValue)
        {
            WriteCT_DecimalNumberElement(partManager, tblStyleRowBandSize, valValue);
        }

        #endregion // WriteTblStyleRowBandSizeElement Method

        #endregion // Methods
    }
}
