using System.Globalization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Excel.NamespaceDefinitions
{
    /// <summary>
    /// Provides read and write capability for the elements defined for the 
    /// http://schemas.openxmlformats.org/spreadsheetml/2006/main namespace.
    /// </summary>
    internal sealed partial class SpreadsheetMLMain : XmlNamespaceDefinitionBase
    {
        #region Methods

        #region sheetProtection

        /// <summary>
        /// Reads the &lt;sheetProtection&gt; element.
        /// </summary>
        /// <param name="partManager">The part manager that is reading the element.</param>
        /// <param name="algorithmNameValue">A string value that indicates the preferred hashing algorithm.</param>
        /// <param name="hashValueValue">A string value that represents the verifier created during the password encoding process.</param>
        /// <param name="saltValueValue">A string value that contains the salt.</param>
        /// <param name="spinCountValue">An unsigned integer value that indicates the iterative hashing count. This attribute allows programs to define the number of times to re-hash the initial salt and password hash binary blob to regenerate the verifier.</param>
        /// <param name="sheetValue">A boolean flag which, when enabled, prohibits the ability to edit the state, visibility, and the name of the worksheet within the user interface.</param>
        /// <param name="objectsValue">A boolean flag which, when enabled, prohibits the ability to edit the objects contained within the worksheet.</param>
        /// <param name="scenariosValue">A boolean flag which, when enabled, prohibits the ability to edit the scenarios contained within the worksheet.</param>
        /// <param name="formatCellsValue">A boolean flag which, when disabled, prohibits the ability to format cells within the worksheet.</param>
        /// <param name="formatColumnsValue">A boolean flag which, when disabled, prohibits the ability to format the columns within the worksheet.</param>
        /// <param name="formatRowsValue">A boolean flag which, when disabled, prohibits the ability to format the rows within the worksheet.</param>
        /// <param name="insertColumnsValue">A boolean flag which, when disabled, prohibits the ability to insert columns within the worksheet.</param>
        /// <param name="insertRowsValue">A boolean flag which, when disabled, prohibits the ability to insert rows within the worksheet.</param>
        /// <param name="insertHyperlinksValue">A boolean flag which, when disabled, prohibits the ability to insert hyperlinks within the worksheet.</param>
        /// <param name="deleteColumnsValue">A boolean flag which, when disabled, prohibits the ability to delete columns within the worksheet.</param>
        /// <param name="deleteRowsValue">A boolean flag which, when disabled, prohibits the ability to delete rows within the worksheet.</param>
        /// <param name="selectLockedCellsValue">A boolean flag which, when disabled, prohibits the ability to select locked cells within the worksheet.</param>
        /// <param name="sortValue">A boolean flag which, when disabled, prohibits the ability to sort ranges within the worksheet.</param>
        /// <param name="autoFilterValue">A boolean flag which, when disabled, prohibits the ability to use auto filter within the worksheet.</param>
        /// <param name="pivotTablesValue">A boolean flag which, when disabled, prohibits the ability to edit PivotTables within the worksheet.</param>
        /// <param name="selectUnlockedCellsValue">A boolean flag which, when disabled, prohibits the ability to select unlocked cells within the worksheet.</param>
        public static void ReadSheetProtectionElement(XmlPartManagerBase partManager, out string algorithmNameValue, out string hashValueValue, out string saltValueValue, out uint? spinCountValue, out bool sheetValue, out bool objectsValue, out bool scenariosValue, out bool formatCellsValue, out bool formatColumnsValue, out bool formatRowsValue, out bool insertColumnsValue, out bool insertRowsValue, out bool insertHyperlinksValue, out bool deleteColumnsValue, out bool deleteRowsValue, out bool selectLockedCellsValue, out bool sortValue, out bool autoFilterValue, out bool pivotTablesValue, out bool selectUnlockedCellsValue)
        {
            // These defaults mirror the defaults of WriteSheetProtectionElement. The writer omits
            // attributes equal to them, so both lists must change together for a written element
            // to read back the same.
            algorithmNameValue = null;
            hashValueValue = null;
            saltValueValue = null;
            spinCountValue = null;
            sheetValue = false;
            objectsValue = false;
            scenariosValue = false;
            // Most flags here default to true, where false marks the action as blocked; sheet,
            // objects, scenarios and the two select flags default to false instead.
            formatCellsValue = true;
            formatColumnsValue = true;
            formatRowsValue = true;
            insertColumnsValue = true;
            insertRowsValue = true;
            insertHyperlinksValue = true;
            deleteColumnsValue = true;
            deleteRowsValue = true;
            selectLockedCellsValue = false;
            sortValue = true;
            autoFilterValue = true;
            pivotTablesValue = true;
            selectUnlockedCellsValue = false;

            // Attributes are matched by strict qualified name, so the same attribute under a
            // transitional namespace resolves to the same case. Unrecognised attributes are
            // ignored and keep their defaults.
            foreach (var attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attributeName = attributeValue.AttributeName;
                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#algorithmName
                    case algorithmName_Attribute:
                        algorithmNameValue = attributeValue.Value;
                        break;

                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#hashValue
                    case hashValue_Attribute:
                        hashValueValue = attributeValue.Value;
                        break;

                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#saltValue
                    case saltValue_Attribute:
                        saltValueValue = attributeValue.Value;
                        break;

                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#spinCount
                    case spinCount_Attribute:
                        // uint.Parse throws on a negative, non-numeric or out-of-range spin count,
                        // for example "-1" or "4294967296". An absent attribute leaves the value
                        // null.
                        spinCountValue = uint.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
                        break;

                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#sheet
                    case sheet_Attribute:
                        sheetValue = ST_OnOff.ParseBool(attributeValue.Value);
                        break;

                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#objects
                    case objects_Attribute:
                        objectsValue = ST_OnOff.ParseBool(attributeValue.Value);
                        break;

                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#scenarios
                    case scenarios_Attribute:
                        scenariosValue = ST_OnOff.ParseBool(attributeValue.Value);
                        break;

                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#formatCells
                    case formatCells_Attribute:
                        formatCellsValue = ST_OnOff.ParseBool(attributeValue.Value);
                        break;

                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#formatColumns
                    case formatColumns_Attribute:
                        formatColumnsValue = ST_OnOff.ParseBool(attributeValue.Value);
                        break;

                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#formatRows
                    case formatRows_Attribute:
                        formatRowsValue = ST_OnOff.ParseBool(attributeValue.Value);
                        break;

                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#insertColumns
                    case insertColumns_Attribute:
                        insertColumnsValue = ST_OnOff.ParseBool(attributeValue.Value);
                        break;

                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#insertRows
                    case insertRows_Attribute:
                        insertRowsValue = ST_OnOff.ParseBool(attributeValue.Value);
                        break;

                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#insertHyperlinks
                    case insertHyperlinks_Attribute:
                        insertHyperlinksValue = ST_OnOff.ParseBool(attributeValue.Value);
                        break;

                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#deleteColumns
                    case deleteColumns_Attribute:
                        deleteColumnsValue = ST_OnOff.ParseBool(attributeValue.Value);
                        break;

                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#deleteRows
                    case deleteRows_Attribute:
                        deleteRowsValue = ST_OnOff.ParseBool(attributeValue.Value);
                        break;

                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#selectLockedCells
                    case selectLockedCells_Attribute:
                        selectLockedCellsValue = ST_OnOff.ParseBool(attributeValue.Value);
                        break;

                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#sort
                    case sort_Attribute:
                        sortValue = ST_OnOff.ParseBool(attributeValue.Value);
                        break;

                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#autoFilter
                    case autoFilter_Attribute:
                        autoFilterValue = ST_OnOff.ParseBool(attributeValue.Value);
                        break;

                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#pivotTables
                    case pivotTables_Attribute:
                        pivotTablesValue = ST_OnOff.ParseBool(attributeValue.Value);
                        break;

                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#selectUnlockedCells
                    case selectUnlockedCells_Attribute:
                        selectUnlockedCellsValue = ST_OnOff.ParseBool(attributeValue.Value);
                        break;
                }
            }
        }

        /// <summary>
        /// Writes the &lt;sheetProtection&gt; start element.
        /// </summary>
        /// <param name="partManager">The part manager that is writing the element.</param>
        public static void WriteSheetProtectionElement(XmlPartManagerBase partManager, string algorithmNameValue = null, string hashValueValue = null, string saltValueValue = null, uint? spinCountValue = null, bool sheetValue = false, bool objectsValue = false, bool scenariosValue = false, bool formatCellsValue = true, bool formatColumnsValue = true, bool formatRowsValue = true, bool insertColumnsValue = true, bool insertRowsValue = true, bool insertHyperlinksValue = true, bool deleteColumnsValue = true, bool deleteRowsValue = true, bool selectLockedCellsValue = false, bool sortValue = true, bool autoFilterValue = true, bool pivotTablesValue = true, bool selectUnlockedCellsValue = false)
        {
            // Only the start element is written; the caller adds any children and closes it.
            partManager.XmlWriteManager.WriteStartElement(sheetProtection);

            string attributeValue;

            // Write algorithmName attribute.
            attributeValue = algorithmNameValue;

            partManager.XmlWriteManager.WriteAttribute(algorithmName_Attribute, attributeValue);

            // Write hashValue attribute.
            attributeValue = hashValueValue;

            partManager.XmlWriteManager.WriteAttribute(hashValue_Attribute, attributeValue);

            // Write saltValue attribute.
            attributeValue = saltValueValue;

            partManager.XmlWriteManager.WriteAttribute(saltValue_Attribute, attributeValue);

            // Write spinCount attribute.
            if (spinCountValue != null)
            {
                attributeValue = spinCountValue.Value.ToString(CultureInfo.InvariantCulture);

                partManager.XmlWriteManager.WriteAttribute(spinCount_Attribute, attributeValue);
            }

            // Write sheet attribute.
            if (sheetValue == true)
            {
                attributeValue = ST_OnOff.ToString(sheetValue);

                partManager.XmlWriteManager.WriteAttribute(sheet_Attribute, attributeValue);
            }

            // Write objects attribute.
            if (objectsValue == true)
            {
                attributeValue = ST_OnOff.ToString(objectsValue);

                partManager.XmlWriteManager.WriteAttribute(objects_Attribute, attributeValue);
            }

            // Write scenarios attribute.
            if (scenariosValue == true)
            {
                attributeValue = ST_OnOff.ToString(scenariosValue);

                partManager.XmlWriteManager.WriteAttribute(scenarios_Attribute, attributeValue);
            }

            // Write formatCells attribute.
            if (formatCellsValue == false)
            {
                attributeValue = ST_OnOff.ToString(formatCellsValue);

                partManager.XmlWriteManager.WriteAttribute(formatCells_Attribute, attributeValue);
            }

            // Write formatColumns attribute.
            if (formatColumnsValue == false)
            {
                attributeValue = ST_OnOff.ToString(formatColumnsValue);

                partManager.XmlWriteManager.WriteAttribute(formatColumns_Attribute, attributeValue);
            }

            // Write formatRows attribute.
            if (formatRowsValue == false)
            {
                attributeValue = ST_OnOff.ToString(formatRowsValue);

                partManager.XmlWriteManager.WriteAttribute(formatRows_Attribute, attributeValue);
            }

            // Write insertColumns attribute.
            if (insertColumnsValue == false)
            {
                attributeValue = ST_OnOff.ToString(insertColumnsValue);

                partManager.XmlWriteManager.WriteAttribute(insertColumns_Attribute, attributeValue);
            }

            // Write insertRows attribute.
            if (insertRowsValue == false)
            {
                attributeValue = ST_OnOff.ToString(insertRowsValue);

                partManager.XmlWriteManager.WriteAttribute(insertRows_Attribute, attributeValue);
            }

            // Write insertHyperlinks attribute.
            if (insertHyperlinksValue == false)
            {
                attributeValue = ST_OnOff.ToString(insertHyperlinksValue);

                partManager.XmlWriteManager.WriteAttribute(insertHyperlinks_Attribute, attributeValue);
            }

            // Write deleteColumns attribute.
            if (deleteColumnsValue == false)
            {
                attributeValue = ST_OnOff.ToString(deleteColumnsValue);

                partManager.XmlWriteManager.WriteAttribute(deleteColumns_Attribute, attributeValue);
            }

            // Write deleteRows attribute.
            if (deleteRowsValue == false)
            {
                attributeValue = ST_OnOff.ToString(deleteRowsValue);

                partManager.XmlWriteManager.WriteAttribute(deleteRows_Attribute, attributeValue);
            }

            // Write selectLockedCells attribute.
            if (selectLockedCellsValue == true)
            {
                attributeValue = ST_OnOff.ToString(selectLockedCellsValue);

                partManager.XmlWriteManager.WriteAttribute(selectLockedCells_Attribute, attributeValue);
            }

            // Write sort attribute.
            if (sortValue == false)
            {
                attributeValue = ST_OnOff.ToString(sortValue);

                partManager.XmlWriteManager.WriteAttribute(sort_Attribute, attributeValue);
            }

            // Write autoFilter attribute.
            if (autoFilterValue == false)
            {
                attributeValue = ST_OnOff.ToString(autoFilterValue);

                partManager.XmlWriteManager.WriteAttribute(autoFilter_Attribute, attributeValue);
            }

            // Write pivotTables attribute.
            if (pivotTablesValue == false)
            {
                attributeValue = ST_OnOff.ToString(pivotTablesValue);

                partManager.XmlWriteManager.WriteAttribute(pivotTables_Attribute, attributeValue);
            }

            // Write selectUnlockedCells attribute.
            if (selectUnlockedCellsValue == true)
            {
                attributeValue = ST_OnOff.ToString(selectUnlockedCellsValue);

                partManager.XmlWriteManager.WriteAttribute(selectUnlockedCells_Attribute, attributeValue);
            }
        }
        #endregion //sheetProtection

        #region sheets

        /// <summary>
        /// Reads the &lt;sheets&gt; element.
        /// </summary>
        /// <param name="partManager">The part manager that is reading the element.</param>
        [System.Diagnostics.Conditional("DEBUG")]
        public static void ReadSheetsElement(XmlPartManagerBase partManager)
        {
            // Calls to this method are removed from non-DEBUG builds by the Conditional attribute.
            // The empty switch only walks the attributes and records nothing; sheets has none to
            // read.
            foreach (var attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attributeName = attributeValue.AttributeName;
                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                }
            }
        }

        /// <summary>
        /// Writes the &lt;sheets&gt; start element.
        /// </summary>
        /// <param name="partManager">The part manager that is writing the element.</param>
        public static void WriteSheetsElement(XmlPartManagerBase partManager)
        {
            // Start element only; the sheet entries and the end element are written by the caller.
            partManager.XmlWriteManager.WriteStartElement(sheets);
        }
        #endregion //sheets

        #region sheetView
		
        /// <summary>
        /// Reads the &lt;sheetView&gt; element.
        /// </summary>
        /// <param name="partManager">The part manager that is reading the element.</param>
        /// <param name="workbookViewIdValue">An unsigned integer value representing a 0 based index which specifies the location of the workbook view object which ties this set of visual worksheet properties to a set of visual workbook properties.</param>
        /// <param name="windowProtectionValue">A boolean value indicating whether panes in the view are to have their selection locked without using worksheet protection.</param>
        /// <param name="showFormulasValue">A boolean value indicating whether to show the formulas in cells in the sheet view rather than the resultant values in the cell.</param>
        /// <param name="showGridLinesValue">A boolean value indicating whether gridlines are to be printed in the associated sheet. Cell borders are not affected by this setting.</param>
        /// <param name="showRowColHeadersValue">A boolean value indicating whether row and column headings are to be shown.</param>
        /// <param name="showZerosValue">A boolean value indicating whether cell values of 0 are to be shown or hidden.</param>
        /// <param name="rightToLeftValue">A boolean value indicating whether the sheet is to be right to left in its column display. This option defaults to false if not present and is the equivalent of left to right.</param>
        /// <param name="tabSelectedValue">A boolean value indicating whether the specified sheet is currently the selected sheet and is the same sheet as WorkbookProtection.workbookActiveTab.</param>
        /// <param name="showRulerValue">A boolean value indicating whether the print preview shall display the ruler, if the current view supports horizontal pagebreaks.</param>
        /// <param name="showOutlineSymbolsValue">A boolean value indicating whether to show or hide the outline symbols, such as those drawn next to the rows and columns with outline applied through the groupings of a collapsed outline.</param>
        /// <param name="defaultGridColorValue">A boolean value indicating whether the I-th System Color Color shall be used or the color shall be specified by the colorId attribute.</param>
        /// <param name="showWhiteSpaceValue">A boolean value indicating whether to show or hide the white space between the pages in a sheet, normally on the top and left sides of the sheet.</param>
        /// <param name="viewValue">A value of type ST_SheetViewType representing the type of view that shall be applied to the sheet.</param>
        /// <param name="topLeftCellValue">A string value that defines the location of the top left most visible cell in the bottom right pane (if applicable) when display these worksheet views generically.</param>
        /// <param name="colorIdValue">An unsigned integer value that represents the index of the RGB/ARGB value defining the grid line color for this view when the defaultGridColor attribute is true.</param>
        /// <param name="zoomScaleValue">An unsigned integer value that defines the zoom scale that shall be used for the sheetView.</param>
        /// <param name="zoomScaleNormalValue">An unsigned integer value that defines the zoom to apply when these views are displayed in Normal mode.</param>
        /// <param name="zoomScaleSheetLayoutViewValue">An unsigned integer value that defines the zoom to apply when these views are displayed in page break mode.</param>
        /// <param name="zoomScalePageLayoutViewValue">An unsigned integer value that defines the zoom to apply when these views are displayed in page layout mode.</param>
        public static void ReadSheetViewElement(XmlPartManagerBase partManager, out uint workbookViewIdValue, out bool windowProtectionValue, out bool showFormulasValue, out bool showGridLinesValue, out bool showRowColHeadersValue, out bool showZerosValue, out bool rightToLeftValue, out bool tabSelectedValue, out bool showRulerValue, out bool showOutlineSymbolsValue, out bool defaultGridColorValue, out bool showWhiteSpaceValue, out ST_SheetViewType viewValue, out string topLeftCellValue, out uint colorIdValue, out uint zoomScaleValue, out uint zoomScaleNormalValue, out uint zoomScaleSheetLayoutViewValue, out uint zoomScalePageLayoutViewValue)
        {
            // These defaults must match the write defaults in WriteSheetViewElement, because the
            // writer omits any attribute equal to them.
            windowProtectionValue = false;
            showFormulasValue = false;
            showGridLinesValue = true;
            showRowColHeadersValue = true;
            showZerosValue = true;
            rightToLeftValue = false;
            tabSelectedValue = false;
            showRulerValue = true;
            showOutlineSymbolsValue = true;
            defaultGridColorValue = true;
            showWhiteSpaceValue = true;
            viewValue = ST_SheetViewType.normal;
            topLeftCellValue = null;
            // colorId defaults to 64 and zoomScale to 100. The three view-specific zooms default
            // to 0, so an absent attribute reads as 0.
            colorIdValue = 64u;
            zoomScaleValue = 100u;
            zoomScaleNormalValue = 0u;
            zoomScaleSheetLayoutViewValue = 0u;
            zoomScalePageLayoutViewValue = 0u;
            // workbookViewId has no schema default on write and is always written. Here 0 only
            // covers an element that lacks it.
            workbookViewIdValue = 0u;

            foreach (var attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attributeName = attributeValue.AttributeName;
                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#windowProtection
                    case windowProtection_Attribute:
                        windowProtectionValue = ST_OnOff.ParseBool(attributeValue.Value);
                        break;

                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#showFormulas
                    case showFormulas_Attribute:
                        showFormulasValue = ST_OnOff.ParseBool(attributeValue.Value);
                        break;

                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#showGridLines
                    case showGridLines_Attribute:
                        showGridLinesValue = ST_OnOff.ParseBool(attributeValue.Value);
                        break;

                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#showRowColHeaders
                    case showRowColHeaders_Attribute:
                        showRowColHeadersValue = ST_OnOff.ParseBool(attributeValue.Value);
                        break;

                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#showZeros
                    case showZeros_Attribute:
                        showZerosValue = ST_OnOff.ParseBool(attributeValue.Value);
                        break;

                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#rightToLeft
                    case rightToLeft_Attribute:
                        rightToLeftValue = ST_OnOff.ParseBool(attributeValue.Value);
                        break;

                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#tabSelected
                    case tabSelected_Attribute:
                        tabSelectedValue = ST_OnOff.ParseBool(attributeValue.Value);
                        break;

                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#showRuler
                    case showRuler_Attribute:
                        showRulerValue = ST_OnOff.ParseBool(attributeValue.Value);
                        break;

                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#showOutlineSymbols
                    case showOutlineSymbols_Attribute:
                        showOutlineSymbolsValue = ST_OnOff.ParseBool(attributeValue.Value);
                        break;

                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#defaultGridColor
                    case defaultGridColor_Attribute:
                        defaultGridColorValue = ST_OnOff.ParseBool(attributeValue.Value);
                        break;

                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#showWhiteSpace
                    case showWhiteSpace_Attribute:
                        showWhiteSpaceValue = ST_OnOff.ParseBool(attributeValue.Value);
                        break;

                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#view
                    case view_Attribute:
                        // The current default, normal, is passed with the text so there is a value
                        // to fall back on.
                        viewValue = ParseAttributeEnumValue<ST_SheetViewType>(attributeValue.Value, viewValue);
                        break;

                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#topLeftCell
                    case topLeftCell_Attribute:
                        topLeftCellValue = attributeValue.Value;
                        break;

                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#colorId
                    case colorId_Attribute:
                        // Each numeric attribute goes through uint.Parse with the invariant
                        // culture, which throws on negative, fractional or out-of-range text such
                        // as "-5" or "150.5".
                        colorIdValue = uint.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
                        break;

                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#zoomScale
                    case zoomScale_Attribute:
                        zoomScaleValue = uint.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
                        break;

                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#zoomScaleNormal
                    case zoomScaleNormal_Attribute:
                        zoomScaleNormalValue = uint.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
                        break;

                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#zoomScaleSheetLayoutView
                    case zoomScaleSheetLayoutView_Attribute:
                        zoomScaleSheetLayoutViewValue = uint.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
                        break;

                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#zoomScalePageLayoutView
                    case zoomScalePageLayoutView_Attribute:
                        zoomScalePageLayoutViewValue = uint.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
                        break;

                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#workbookViewId
                    case workbookViewId_Attribute:
                        workbookViewIdValue = uint.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
                        break;
                }
            }
        }

        /// <summary>
        /// Writes the &lt;sheetView&gt; start element.
        /// </summary>
        /// <param name="partManager">The part manager that is writing the element.</param>
        /// <param name="workbookViewIdValue">An unsigned integer value representing a 0 based index which specifies the location of the workbook view object which ties this set of visual worksheet properties to a set of visual workbook properties.</param>
        /// <param name="windowProtectionValue">A boolean value indicating whether panes in the view are to have their selection locked without using worksheet protection.</param>
        /// <param name="showFormulasValue">A boolean value indicating whether to show the formulas in cells in the sheet view rather than the resultant values in the cell.</param>
        /// <param name="showGridLinesValue">A boolean value indicating whether gridlines are to be printed in the associated sheet. Cell borders are not affected by this setting.</param>
        /// <param name="showRowColHeadersValue">A boolean value indicating whether row and column headings are to be shown.</param>
        /// <param name="showZerosValue">A boolean value indicating whether cell values of 0 are to be shown or hidden.</param>
        /// <param name="rightToLeftValue">A boolean value indicating whether the sheet is to be right to left in its column display. This option defaults to false if not present and is the equivalent of left to right.</param>
        /// <param name="tabSelectedValue">A boolean value indicating whether the specified sheet is currently the selected sheet and is the same sheet as WorkbookProtection.workbookActiveTab.</param>
        /// <param name="showRulerValue">A boolean value indicating whether the print preview shall display the ruler, if the current view supports horizontal pagebreaks.</param>
        /// <param name="showOutlineSymbolsValue">A boolean value indicating whether to show or hide the outline symbols, such as those drawn next to the rows and columns with outline applied through the groupings of a collapsed outline.</param>
        /// <param name="defaultGridColorValue">A boolean value indicating whether the I-th System Color Color shall be used or the color shall be specified by the colorId attribute.</param>
        /// <param name="showWhiteSpaceValue">A boolean value indicating whether to show or hide the white space between the pages in a sheet, normally on the top and left sides of the sheet.</param>
        /// <param name="viewValue">A value of type ST_SheetViewType representing the type of view that shall be applied to the sheet.</param>
        /// <param name="topLeftCellValue">A string value that defines the location of the top left most visible cell in the bottom right pane (if applicable) when display these worksheet views generically.</param>
        /// <param name="colorIdValue">An unsigned integer value that represents the index of the RGB/ARGB value defining the grid line color for this view when the defaultGridColor attribute is true.</param>
        /// <param name="zoomScaleValue">An unsigned integer value that defines the zoom scale that shall be used for the sheetView.</param>
        /// <param name="zoomScaleNormalValue">An unsigned integer value that defines the zoom to apply when these views are displayed in Normal mode.</param>
        /// <param name="zoomScaleSheetLayoutViewValue">An unsigned integer value that defines the zoom to apply when these views are displayed in page break mode.</param>
        /// <param name="zoomScalePageLayoutViewValue">An unsigned integer value that defines the zoom to apply when these views are displayed in page layout mode.</param>
        public static void WriteSheetViewElement(XmlPartManagerBase partManager, uint workbookViewIdValue, bool windowProtectionValue = false, bool showFormulasValue = false, bool showGridLinesValue = true, bool showRowColHeadersValue = true, bool showZerosValue = true, bool rightToLeftValue = false, bool tabSelectedValue = false, bool showRulerValue = true, bool showOutlineSymbolsValue = true, bool defaultGridColorValue = true, bool showWhiteSpaceValue = true, ST_SheetViewType viewValue = ST_SheetViewType.normal, string topLeftCellValue = null, uint colorIdValue = 64u, uint zoomScaleValue = 100u, uint zoomScaleNormalValue = 0u, uint zoomScaleSheetLayoutViewValue = 0u, uint zoomScalePageLayoutViewValue = 0u)
        {
            // Only the start element is written. Panes and selections follow from the caller, who
            // also closes the element.
            partManager.XmlWriteManager.WriteStartElement(sheetView);

            string attributeValue;

            // Write windowProtection attribute.
            if (windowProtectionValue == true)
            {
                attributeValue = ST_OnOff.ToString(windowProtectionValue);

                partManager.XmlWriteManager.WriteAttribute(windowProtection_Attribute, attributeValue);
            }

            // Write showFormulas attribute.
            if (showFormulasValue == true)
            {
                attributeValue = ST_OnOff.ToString(showFormulasValue);

                partManager.XmlWriteManager.WriteAttribute(showFormulas_Attribute, attributeValue);
            }

            // Write showGridLines attribute.
            if (showGridLinesValue == false)
            {
                attributeValue = ST_OnOff.ToString(showGridLinesValue);

                partManager.XmlWriteManager.WriteAttribute(showGridLines_Attribute, attributeValue);
            }

            // Write showRowColHeaders attribute.
            if (showRowColHeadersValue == false)
            {
                attributeValue = ST_OnOff.ToString(showRowColHeadersValue);

                partManager.XmlWriteManager.WriteAttribute(showRowColHeaders_Attribute, attributeValue);
            }

            // Write showZeros attribute.
            if (showZerosValue == false)
            {
                attributeValue = ST_OnOff.ToString(showZerosValue);

                partManager.XmlWriteManager.WriteAttribute(showZeros_Attribute, attributeValue);
            }

            // Write rightToLeft attribute.
            if (rightToLeftValue == true)
            {
                attributeValue = ST_OnOff.ToString(rightToLeftValue);

                partManager.XmlWriteManager.WriteAttribute(rightToLeft_Attribute, attributeValue);
            }

            // Write tabSelected attribute.
            if (tabSelectedValue == true)
            {
                attributeValue = ST_OnOff.ToString(tabSelectedValue);

                partManager.XmlWriteManager.WriteAttribute(tabSelected_Attribute, attributeValue);
            }

            // Write showRuler attribute.
            if (showRulerValue == false)
            {
                attributeValue = ST_OnOff.ToString(showRulerValue);

                partManager.XmlWriteManager.WriteAttribute(showRuler_Attribute, attributeValue);
            }

            // Write showOutlineSymbols attribute.
            if (showOutlineSymbolsValue == false)
            {
                attributeValue = ST_OnOff.ToString(showOutlineSymbolsValue);

                partManager.XmlWriteManager.WriteAttribute(showOutlineSymbols_Attribute, attributeValue);
            }

            // Write defaultGridColor attribute.
            if (defaultGridColorValue == false)
            {
                attributeValue = ST_OnOff.ToString(defaultGridColorValue);

                partManager.XmlWriteManager.WriteAttribute(defaultGridColor_Attribute, attributeValue);
            }

            // Write showWhiteSpace attribute.
            if (showWhiteSpaceValue == false)
            {
                attributeValue = ST_OnOff.ToString(showWhiteSpaceValue);

                partManager.XmlWriteManager.WriteAttribute(showWhiteSpace_Attribute, attributeValue);
            }

            // Write view attribute.
            if (viewValue != ST_SheetViewType.normal)
            {
                attributeValue = GetEnumAttributeString(viewValue);

                partManager.XmlWriteManager.WriteAttribute(view_Attribute, attributeValue);
            }

            // Write topLeftCell attribute.
            attributeValue = topLeftCellValue;

            partManager.XmlWriteManager.WriteAttribute(topLeftCell_Attribute, attributeValue);

            // Write colorId attribute.
            if (colorIdValue != 64u)
            {
                attributeValue = colorIdValue.ToString(CultureInfo.InvariantCulture);

                partManager.XmlWriteManager.WriteAttribute(colorId_Attribute, attributeValue);
            }

            // Write zoomScale attribute.
            if (zoomScaleValue != 100u)
            {
                attributeValue = zoomScaleValue.ToString(CultureInfo.InvariantCulture);

                partManager.XmlWriteManager.WriteAttribute(zoomScale_Attribute, attributeValue);
            }

            // Write zoomScaleNormal attribute.
            if (zoomScaleNormalValue != 0u)
            {
                attributeValue = zoomScaleNormalValue.ToString(CultureInfo.InvariantCulture);

                partManager.XmlWriteManager.WriteAttribute(zoomScaleNormal_Attribute, attributeValue);
            }

            // Write zoomScaleSheetLayoutView attribute.
            if (zoomScaleSheetLayoutViewValue != 0u)
            {
                attributeValue = zoomScaleSheetLayoutViewValue.ToString(CultureInfo.InvariantCulture);

                partManager.XmlWriteManager.WriteAttribute(zoomScaleSheetLayoutView_Attribute, attributeValue);
            }

            // Write zoomScalePageLayoutView attribute.
            if (zoomScalePageLayoutViewValue != 0u)
            {
                attributeValue = zoomScalePageLayoutViewValue.ToString(CultureInfo.InvariantCulture);

                partManager.XmlWriteManager.WriteAttribute(zoomScalePageLayoutView_Attribute, attributeValue);
            }

            // Write workbookViewId attribute.
            attributeValue = workbookViewIdValue.ToString(CultureInfo.InvariantCulture);

            partManager.XmlWriteManager.WriteAttribute(workbookViewId_Attribute, attributeValue);
        }
        #endregion //sheetView
		
        #region sheetViews

        /// <summary>
        /// Reads the &lt;sheetViews&gt; element.
        /// </summary>
        /// <param name="partManager">The part manager that is reading the element.</param>
        [System.Diagnostics.Conditional("DEBUG")]
        public static void ReadSheetViewsElement(XmlPartManagerBase partManager)
        {
            // This is DEBUG-only like ReadSheetsElement; sheetViews carries no attributes that are
            // read.
            foreach (var attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attributeName = attributeValue.AttributeName;
                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                }
            }
        }

        /// <summary>
        /// Writes the &lt;sheetViews&gt; start element.
        /// </summary>
        /// <param name="partManager">The part manager that is writing the element.</param>
        public static void WriteSheetViewsElement(XmlPartManagerBase partManager)
        {
            // Start element only; the sheetView children and the end element come from the caller.
            partManager.XmlWriteManager.WriteStartElement(sheetViews);
        }
        #endregion //sheetViews

        #region si

        /// <summary>
        /// Reads the &lt;si&gt; element.
        /// </summary>
        /// <param name="partManager">The part manager that is reading the element.</param>
        [System.Diagnostics.Conditional("DEBUG")]
        public static void ReadSiElement(XmlPartManagerBase partManager)
        {
            // This is DEBUG-only; the si element's attributes are only walked, never stored.
            foreach (var attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attributeName = attributeValue.AttributeName;
                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                }
            }
        }

        /// <summary>
        /// Writes the &lt;si&gt; element.
        /// </summary>
        /// <param name="partManager">The part manager that is writing the element.</param>
        public static void WriteSiElement(XmlPartManagerBase partManager)
        {
            // Start element only; the string content and the end element are written by the
            // caller.
            partManager.XmlWriteManager.WriteStartElement(si);
        }
        #endregion //si

        #region sortCondition
		
        /// <summary>
        /// Reads the &lt;sortCondition&gt; element.
        /// </summary>
        /// <param name="partManager">The part manager that is reading the element.</param>
        /// <param name="refValue">A string value representing a ref string for a range of cells to sort.</param>
        /// <param name="descendingValue">A boolean value indicating if the sorting for this set of conditions shall be descending.</param>
        /// <param name="sortByValue">A value of type ST_SortBy, representing the sorting to be performed.</param>
        /// <param name="customListValue">A string value that represents a custom list value, to be used when ST_SortBy is cellColor.</param>
        /// <param name="dxfIdValue">An unsigned integer value that represents the differential formatting applied to these cells.</param>
        /// <param name="iconSetValue">A value of type ST_IconSetType that represents the Excel icon set that is used for this sorting condition, when ST_SortBy = cellIcon. If ST_IconSetType = custom, then the dxfId attribute tells which icon has been chosen.</param>
        /// <param name="iconIdValue">An unsigned integer value that identifies the zero-based index of the icon within the icon set present in the cells.</param>
        public static void ReadSortConditionElement(XmlPartManagerBase partManager, out string refValue, out bool descendingValue, out ST_SortBy sortByValue, out string customListValue, out uint? dxfIdValue, out ST_IconSetType iconSetValue, out uint? iconIdValue)
        {
            // These defaults must equal the write defaults in WriteSortConditionElement, because
            // the writer omits any attribute equal to its default. A mismatch would change values
            // on a round trip.
            descendingValue = false;
            sortByValue = ST_SortBy.value;
            refValue = null;
            customListValue = null;
            dxfIdValue = null;
            iconSetValue = ST_IconSetType._3Arrows;
            iconIdValue = null;

            foreach (var attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // This element defines what to take into consideration when sorting a range of cells.	  
                var attributeName = attributeValue.AttributeName;
                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#descending
                    case descending_Attribute:
                        descendingValue = ST_OnOff.ParseBool(attributeValue.Value);
                        break;

                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#sortBy
                    case sortBy_Attribute:
                        // The current default is passed along with the text, so the default is
                        // there to fall back on if the text is not a known member.
                        sortByValue = ParseAttributeEnumValue<ST_SortBy>(attributeValue.Value, sortByValue);
                        break;

                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#ref
                    case ref_Attribute:
                        refValue = attributeValue.Value;
                        break;

                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#customList
                    case customList_Attribute:
                        customListValue = attributeValue.Value;
                        break;

                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#dxfId
                    case dxfId_Attribute:
                        // uint.Parse throws FormatException or OverflowException on text that is
                        // not a non-negative 32-bit integer, so a bad dxfId or iconId fails the
                        // whole read.
                        dxfIdValue = uint.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
                        break;

                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#iconSet
                    case iconSet_Attribute:
                        iconSetValue = ParseAttributeEnumValue<ST_IconSetType>(attributeValue.Value, iconSetValue);
                        break;

                    // http://schemas.openxmlformats.org/spreadsheetml/2006/main#iconId
                    case iconId_Attribute:
                        iconIdValue = uint.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
                        break;
                }
            }
        }

        /// <summary>
        /// Writes the &lt;sortCondition&gt; start element.
        /// </summary>
        /// <param name="partManager">The part manager that is writing the element.</param>
        /// <param name="refValue">A string value representing a ref string for a range of cells to sort.</param>
        /// <param name="descendingValue">A boolean value indicating if the sorting for this set of conditions shall be descending.</param>
        /// <param name="sortByValue">A value of type ST_SortBy, representing the sorting to be performed.</param>
        /// <param name="customListValue">A string value that represents a custom list value, to be used when ST_SortBy is cellColor.</param>
        /// <param name="dxfIdValue">An unsigned integer value that represents the differential formatting applied to these cells.</param>
        /// <param name="iconSetValue">A value of type ST_IconSetType that represents the Excel icon set that is used for this sorting condition, when ST_SortBy = cellIcon. If ST_IconSetType = custom, then the dxfId attribute tells which icon has been chosen.</param>
        /// <param name="iconIdValue">An unsigned integer value that identifies the zero-based index of the icon within the icon set present in the cells.</param>
        public static void WriteSortConditionElement(XmlPartManagerBase partManager, string refValue, bool descendingValue = false, ST_SortBy sortByValue = ST_SortBy.value, string customListValue = null, uint? dxfIdValue = null, ST_IconSetType iconSetValue = ST_IconSetType._3Arrows, uint? iconIdValue = null)
        {
            // Icon sets up to and including _5Quarters are written as a plain sortCondition
            // element; any icon set after it is wrapped in alternate content. This depends on the
            // declaration order of ST_IconSetType, so newer members must stay after _5Quarters or
            // they will be written without the wrapper.
            if (iconSetValue <= ST_IconSetType._5Quarters)
            {
                // Passing a null prefix leaves the prefix choice to the write manager for the main
                // namespace element.
                WriteSortConditionElement(partManager, sortCondition, null, refValue, descendingValue, sortByValue, customListValue, dxfIdValue, iconSetValue, iconIdValue);
            }
            else
            {
                // Newer icon sets get a single choice in the 2009 SpreadsheetML namespace and a
                // null fallback, so readers that do not understand that namespace skip the sort
                // condition entirely.
                partManager.XmlWriteManager.WriteAlternateContentElement(
                    new AlternateContentChoice[]
                    {
                        new AlternateContentChoice(SpreadsheetML2009Main.Instance, () => WriteSortConditionElement(partManager, "http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/sortCondition", null, refValue, descendingValue, sortByValue, customListValue, dxfIdValue, iconSetValue, iconIdValue))
                    },
                    null,
                    true);
            }
        }

        /// <summary>
        /// This overload is shared by the plain and alternate-content paths, so both write the same
        /// attributes in the same order. Only the element name and prefix differ between them.
        /// Unlike the other writers here, it also closes the element it opens.
        /// </summary>
        private static void WriteSortConditionElement(XmlPartManagerBase partManager, string strictElementName, string namespacePrefix, string refValue, bool descendingValue = false, ST_SortBy sortByValue = ST_SortBy.value, string customListValue = null, uint? dxfIdValue = null, ST_IconSetType iconSetValue = ST_IconSetType._3Arrows, uint? iconIdValue = null)
        {
            // strictElementName is either the main sortCondition name or the fully qualified 2009
            // name, as passed by the public overload.
            partManager.XmlWriteManager.WriteStartElement(strictElementName, namespacePrefix);

            string attributeValue;

            // Write descending attribute.
            if (descendingValue == true)
            {
                attributeValue = ST_OnOff.ToString(descendingValue);

                partManager.XmlWriteManager.WriteAttribute(descending_Attribute, attributeValue);
            }

            // Write sortBy attribute.
            if (sortByValue != ST_SortBy.value)
            {
                attributeValue = GetEnumAttributeString(sortByValue);

                partManager.XmlWriteManager.WriteAttribute(sortBy_Attribute, attributeValue);
            }

            // Write ref attribute.
            attributeValue = refValue;

            partManager.XmlWriteManager.WriteAttribute(ref_Attribute, attributeValue);

            // Write customList attribute.
            attributeValue = customListValue;

            partManager.XmlWriteManager.WriteAttribute(customList_Attribute, attributeValue);

            // Write dxfId attribute.
            if (dxfIdValue != null)
            {
                attributeValue = dxfIdValue.Value.ToString(CultureInfo.InvariantCulture);

                partManager.XmlWriteManager.WriteAttribute(dxfId_Attribute, attributeValue);
            }

            // Write iconSet attribute.
            if (iconSetValue != ST_IconSetType._3Arrows)
            {
                attributeValue = GetEnumAttributeString(iconSetValue);

                partManager.XmlWriteManager.WriteAttribute(iconSet_Attribute, attributeValue);
            }

            // Write iconId attribute.
            if (iconIdValue != null)
            {
                attributeValue = iconIdValue.Value.ToString(CultureInfo.InvariantCulture);

                partManager.XmlWriteManager.WriteAttribute(iconId_Attribute, attributeValue);
            }

            // The element is closed here because the alternate-content callback must produce a
            // complete element. Callers of the public overload must not close it again.
            partManager.XmlWriteManager.WriteEndElement();
        }
        #endregion //sortCondition

        #endregion //Methods
    }
}
