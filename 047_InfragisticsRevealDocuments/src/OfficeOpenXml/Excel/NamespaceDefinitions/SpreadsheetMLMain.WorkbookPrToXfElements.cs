using System.Diagnostics;
using System.Globalization;
using System.Linq;

using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel.PartManagers;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Excel.NamespaceDefinitions
{
    /// <summary>
    /// Implements http://schemas.openxmlformats.org/spreadsheetml/2006/main namespace.
    /// </summary>
    internal sealed partial class SpreadsheetMLMain : XmlNamespaceDefinitionBase
    {
        #region Methods

        /// <summary>
        /// Writes workbookPr element.
        /// </summary>
        /// <param name="partManager">Manager of the part (the root part) containing the workbookPr element.</param>
        /// <param name="date1904Value">The attribute value that indicates whether a workbook is using 1904 or 1900 date system.</param>
        /// <param name="showObjectsValue">The attribute value that specifies how to display objects and graphics contained within a given workbook.</param>
        /// <param name="showBorderUnselectedTablesValue">The attribute value that specifies whether tables displayed on a given sheet have borders displayed when a cell within them is not selected.</param>
        /// <param name="filterPrivacyValue">The attribute value that specifies whether a sheet is filtered when the workbook is closed.</param>
        /// <param name="promptedSolutionsValue">The attribute value that specifies whether the solutions in a workbook were brought in from an external source or need to be added.</param>
        /// <param name="showInkAnnotationValue">The attribute value that specifies whether or not to show Ink annotations in the workbook.</param>
        /// <param name="backupFileValue">The attribute value that specifies whether the application shall save the file created by the application when producing an output document.</param>
        /// <param name="saveExternalLinkValuesValue">The attribute value that specifies whether to save any linked values (remote or otherwise) that were present in the workbook in order to provide the ability to open the file in offline mode.</param>
        /// <param name="updateLinksValue">The attribute value that specifies the update mode to be used when data links are refreshed.</param>
        /// <param name="codeNameValue">The codeName attribute value that specifies the codeName for this workbook.</param>
        /// <param name="hidePivotFieldListValue">The attribute value that specifies whether to hide the PivotTable field list in the end user's `ClientProtocol` session.</param>
        /// <param name="showPivotChartFilterValue">The attribute value that specifies whether to show PivotTable chart's field buttons on ClientProtocol.</param>
        /// <param name="allowRefreshQueryValue">The attribute value that specifies whether to show connections to external data sources on the ClientProtocol.</param>
        /// <param name="publishItemsValue">The attribute value that specifies whether to publish previously saved published items in this workbook (such as ranges of cells) to the server during save.</param>
        /// <param name="checkCompatibilityValue">The attribute value that specifies whether the incompatibilities shall be checked and reported to the user in the UI.</param>
        /// <param name="autoCompressPicturesValue">The attribute value that specifies whether pictures will be automatically stored in a compressed image format in order to save storage space and reduce total file size.</param>
        /// <param name="refreshAllConnectionsValue">The attribute value that determines if all of the data stored in a data model, as well as all connections are to be refreshed on load.</param>
        /// <param name="defaultThemeVersionValue">The attribute value that specifies the version of the theme data that shall be saved for this workbook.</param>
        /// <param name="dateCompatibilityValue">The attribute value that specifies whether date conversion warning will be shown in the UI.</param>
        public static void WriteWorkbookPrElement(XmlPartManagerBase partManager, bool date1904Value = false, ST_Objects showObjectsValue = ST_Objects.all, bool showBorderUnselectedTablesValue = true, bool filterPrivacyValue = false, bool promptedSolutionsValue = false, bool showInkAnnotationValue = true, bool backupFileValue = false, bool saveExternalLinkValuesValue = true, ST_UpdateLinks updateLinksValue = ST_UpdateLinks.userSet, string codeNameValue = null, bool hidePivotFieldListValue = false, bool showPivotChartFilterValue = false, bool allowRefreshQueryValue = false, bool publishItemsValue = false, bool checkCompatibilityValue = false, bool autoCompressPicturesValue = true, bool refreshAllConnectionsValue = false, uint? defaultThemeVersionValue = default(uint?), bool dateCompatibilityValue = true)
        {
            // Only attributes whose value differs from the parameter's default are written, so a
            // call with all defaults produces a bare workbookPr element. Each default here has to
            // match the one the reader assumes for a missing attribute, or a save and reload
            // changes the value.
            partManager.XmlWriteManager.WriteStartElement(workbookPr);
            string attrString;
            // date1904 is written only when true; false is the default and leaves the attribute
            // out.
            if (date1904Value)
            {
                attrString = ST_OnOff.ToString(date1904Value);
                partManager.XmlWriteManager.WriteAttribute(date1904_Attribute, attrString);
            }
            // The showObjects attribute is omitted for ST_Objects.all, which is the default.
            if (showObjectsValue != ST_Objects.all)
            {
                attrString = GetEnumAttributeString(showObjectsValue);
                partManager.XmlWriteManager.WriteAttribute(showObjects_Attribute, attrString);
            }
            // showBorderUnselectedTables defaults to true, so it is written only when it is false.
            if (!showBorderUnselectedTablesValue)
            {
                attrString = ST_OnOff.ToString(showBorderUnselectedTablesValue);
                partManager.XmlWriteManager.WriteAttribute(showBorderUnselectedTables_Attribute, attrString);
            }
            if (filterPrivacyValue)
            {
                attrString = ST_OnOff.ToString(filterPrivacyValue);
                partManager.XmlWriteManager.WriteAttribute(filterPrivacy_Attribute, attrString);
            }
            if (promptedSolutionsValue)
            {
                attrString = ST_OnOff.ToString(promptedSolutionsValue);
                partManager.XmlWriteManager.WriteAttribute(promptedSolutions_Attribute, attrString);
            }
            // showInkAnnotation defaults to true and appears only when it is false.
            if (!showInkAnnotationValue)
            {
                attrString = ST_OnOff.ToString(showInkAnnotationValue);
                partManager.XmlWriteManager.WriteAttribute(showInkAnnotation_Attribute, attrString);
            }
            if (backupFileValue)
            {
                attrString = ST_OnOff.ToString(backupFileValue);
                partManager.XmlWriteManager.WriteAttribute(backupFile_Attribute, attrString);
            }
            // saveExternalLinkValues defaults to true, so it is written only as an explicit off
            // value.
            if (!saveExternalLinkValuesValue)
            {
                attrString = ST_OnOff.ToString(saveExternalLinkValuesValue);
                partManager.XmlWriteManager.WriteAttribute(saveExternalLinkValues_Attribute, attrString);
            }
            // The updateLinks attribute is left out for userSet, its default.
            if (updateLinksValue != ST_UpdateLinks.userSet)
            {
                attrString = GetEnumAttributeString(updateLinksValue);
                partManager.XmlWriteManager.WriteAttribute(updateLinks_Attribute, attrString);
            }
            // A null codeName leaves the attribute out. An empty string is not null, so it is
            // still written as an empty attribute.
            if (codeNameValue != null)
            {
                attrString = codeNameValue;
                partManager.XmlWriteManager.WriteAttribute(codeName_Attribute, attrString);
            }
            if (hidePivotFieldListValue)
            {
                attrString = ST_OnOff.ToString(hidePivotFieldListValue);
                partManager.XmlWriteManager.WriteAttribute(hidePivotFieldList_Attribute, attrString);
            }
            if (showPivotChartFilterValue)
            {
                attrString = ST_OnOff.ToString(showPivotChartFilterValue);
                partManager.XmlWriteManager.WriteAttribute(showPivotChartFilter_Attribute, attrString);
            }
            if (allowRefreshQueryValue)
            {
                attrString = ST_OnOff.ToString(allowRefreshQueryValue);
                partManager.XmlWriteManager.WriteAttribute(allowRefreshQuery_Attribute, attrString);
            }
            if (publishItemsValue)
            {
                attrString = ST_OnOff.ToString(publishItemsValue);
                partManager.XmlWriteManager.WriteAttribute(publishItems_Attribute, attrString);
            }
            if (checkCompatibilityValue)
            {
                attrString = ST_OnOff.ToString(checkCompatibilityValue);
                partManager.XmlWriteManager.WriteAttribute(checkCompatibility_Attribute, attrString);
            }
            // autoCompressPictures defaults to true and is written only when it is false.
            if (!autoCompressPicturesValue)
            {
                attrString = ST_OnOff.ToString(autoCompressPicturesValue);
                partManager.XmlWriteManager.WriteAttribute(autoCompressPictures_Attribute, attrString);
            }
            if (refreshAllConnectionsValue)
            {
                attrString = ST_OnOff.ToString(refreshAllConnectionsValue);
                partManager.XmlWriteManager.WriteAttribute(refreshAllConnections_Attribute, attrString);
            }
            // A theme version of zero is still written; only a null value leaves the attribute
            // out.
            if (defaultThemeVersionValue.HasValue)
            {
                // Invariant culture keeps the number free of culture-specific formatting such as
                // group separators.
                attrString = defaultThemeVersionValue.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(defaultThemeVersion_Attribute, attrString);
            }
            // dateCompatibility defaults to true, so only a false value is written.
            if (!dateCompatibilityValue)
            {
                attrString = ST_OnOff.ToString(dateCompatibilityValue);
                partManager.XmlWriteManager.WriteAttribute(dateCompatibility_Attribute, attrString);
            }
        }

        /// <summary>
        /// Reads the workbookProtection element.
        /// </summary>
        /// <param name="partManager">Manager of the part (the root part) containing the workbookProtection element.</param>
        /// <param name="lockStructureValue">The attribute value that prevents users from adding, moving, deleting, or renaming worksheets (or from viewing them if they are hidden).</param>
        /// <param name="lockWindowsValue">The attribute value that prevents users from changing the size or position of windows in the workbook when it is opened.</param>
        /// <param name="lockRevisionValue">The attribute value that prevents users from removing the sharing of the workbook.</param>
        /// <param name="workbookPasswordValue">The attribute value that specifies the password hash needed to make changes to the workbook structure or windows.</param>
        /// <param name="revisionsPasswordValue">The attribute value that specifies the password hash needed to remove sharing.</param>
        public static void ReadWorkbookProtectionElement(XmlPartManagerBase partManager, out bool lockStructureValue, out bool lockWindowsValue, out bool lockRevisionValue, out ushort? workbookPasswordValue, out ushort? revisionsPasswordValue)
        {
            // Every output starts at the default that applies when its attribute is absent.
            // Attributes that are not present in the element keep these values.
            lockStructureValue = false;
            lockWindowsValue = false;
            lockRevisionValue = false;
            workbookPasswordValue = default(ushort?);
            revisionsPasswordValue = default(ushort?);
            // Attributes are handled in document order. If a name repeats, the last value wins.
            foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attrName = attr.AttributeName;
                switch (attrName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    // Unknown attributes are logged in debug builds and otherwise skipped, so
                    // extension attributes do not stop the read.
                    default:
                        Debug.WriteLine("An unexpected attribute encountered. ({0})", attrName.ToString());
                        break;
                    case lockStructure_Attribute:
                        lockStructureValue = ST_OnOff.ParseBool(attr.Value);
                        break;
                    case lockWindows_Attribute:
                        lockWindowsValue = ST_OnOff.ParseBool(attr.Value);
                        break;
                    case lockRevision_Attribute:
                        lockRevisionValue = ST_OnOff.ParseBool(attr.Value);
                        break;
                    case workbookPassword_Attribute:
                        // The legacy password is a 16-bit hash read from hexadecimal text. A null
                        // result means no password attribute was present.
                        workbookPasswordValue = ST_UnsignedShortHex.ParseUShort(attr.Value);
                        break;
                    case revisionsPassword_Attribute:
                        revisionsPasswordValue = ST_UnsignedShortHex.ParseUShort(attr.Value);
                        break;
                }
            }
        }

        /// <summary>
        /// Writes workbookProtection element.
        /// </summary>
        /// <param name="partManager">Manager of the part (the root part) containing the workbookProtection element.</param>
        /// <param name="lockStructureValue">The attribute value that prevents users from adding, moving, deleting, or renaming worksheets (or from viewing them if they are hidden).</param>
        /// <param name="lockWindowsValue">The attribute value that prevents users from changing the size or position of windows in the workbook when it is opened.</param>
        /// <param name="lockRevisionValue">The attribute value that prevents users from removing the sharing of the workbook.</param>
        /// <param name="workbookPasswordValue">The attribute value that specifies the password hash needed to make changes to the workbook structure or windows.</param>
        /// <param name="revisionsPasswordValue">The attribute value that specifies the password hash needed to remove sharing.</param>
        public static void WriteWorkbookProtectionElement(XmlPartManagerBase partManager, bool lockStructureValue = false, bool lockWindowsValue = false, bool lockRevisionValue = false, ushort? workbookPasswordValue = default(ushort?), ushort? revisionsPasswordValue = default(ushort?))
        {
            // This is the legacy protection form, with 16-bit hashed passwords. The overload that
            // takes algorithm, hash, salt and spin count writes the hashed form.
            partManager.XmlWriteManager.WriteStartElement(workbookProtection);
            string attrString;
            if (lockStructureValue)
            {
                attrString = ST_OnOff.ToString(lockStructureValue);
                partManager.XmlWriteManager.WriteAttribute(lockStructure_Attribute, attrString);
            }
            if (lockWindowsValue)
            {
                attrString = ST_OnOff.ToString(lockWindowsValue);
                partManager.XmlWriteManager.WriteAttribute(lockWindows_Attribute, attrString);
            }
            if (lockRevisionValue)
            {
                attrString = ST_OnOff.ToString(lockRevisionValue);
                partManager.XmlWriteManager.WriteAttribute(lockRevision_Attribute, attrString);
            }
            // revisionsPassword is written before workbookPassword, so the attribute order differs
            // from the order of the parameters.
            if (revisionsPasswordValue.HasValue)
            {
                // ST_UnsignedShortHex turns the 16-bit value into its hexadecimal attribute text,
                // which the reader parses back with ParseUShort.
                attrString = new ST_UnsignedShortHex(revisionsPasswordValue.Value).ToString();
                partManager.XmlWriteManager.WriteAttribute(revisionsPassword_Attribute, attrString);
            }
            if (workbookPasswordValue.HasValue)
            {
                attrString = new ST_UnsignedShortHex(workbookPasswordValue.Value).ToString();
                partManager.XmlWriteManager.WriteAttribute(workbookPassword_Attribute, attrString);
            }
        }
        /// <summary>
        /// Reads the workbookProtection element.
        /// </summary>
        /// <param name="partManager">Manager of the part (the root part) containing the workbookProtection element.</param>
        /// <param name="lockStructureValue">The attribute value that prevents users from adding, moving, deleting, or renaming worksheets (or from viewing them if they are hidden).</param>
        /// <param name="lockWindowsValue">The attribute value that prevents users from changing the size or position of windows in the workbook when it is opened.</param>
        /// <param name="lockRevisionValue">The attribute value that prevents users from removing the sharing of the workbook.</param>
        /// <param name="revisionsAlgorithmNameValue">The attribute value that represents the name of the password hashing algorithm to be used to enforce workbook protection.</param>
        /// <param name="revisionsHashValueValue">The attribute value that specifies the password hash needed to remove sharing.</param>
        /// <param name="revisionsSaltValueValue">The attribute value that specifies the salt value used to encrypt the workbook when sharing was specified to be removed.</param>
        /// <param name="revisionsSpinCountValue">The attribute value that specifies the number of times to repeat hashing of a password.</param>
        /// <param name="workbookAlgorithmNameValue">The attribute value that represents the name of the password hashing algorithm to be used to enforce workbook protection.</param>
        /// <param name="workbookHashValueValue">The attribute value that specifies the password hash needed to make changes to the workbook structure or windows.</param>
        /// <param name="workbookSaltValueValue">The attribute value that specifies the salt value used to encrypt the workbook when workbook structure and windows are specified to be locked.</param>
        /// <param name="workbookSpinCountValue">The attribute value that specifies the number of times to repeat hashing of a password.</param>
        public static void ReadWorkbookProtectionElement(XmlPartManagerBase partManager, out bool lockStructureValue, out bool lockWindowsValue, out bool lockRevisionValue, out string revisionsAlgorithmNameValue, out string revisionsHashValueValue, out string revisionsSaltValueValue, out uint? revisionsSpinCountValue, out string workbookAlgorithmNameValue, out string workbookHashValueValue, out string workbookSaltValueValue, out uint? workbookSpinCountValue)
        {
            // Outputs default to unlocked with no hash data. A null string or null spin count
            // means the attribute was absent, not empty.
            lockStructureValue = false;
            lockWindowsValue = false;
            lockRevisionValue = false;
            revisionsAlgorithmNameValue = null;
            revisionsHashValueValue = null;
            revisionsSaltValueValue = null;
            revisionsSpinCountValue = default(uint?);
            workbookAlgorithmNameValue = null;
            workbookHashValueValue = null;
            workbookSaltValueValue = null;
            workbookSpinCountValue = default(uint?);
            // Hash and salt strings are kept as the raw attribute text with no decoding, so they
            // are written back unchanged.
            foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attrName = attr.AttributeName;
                switch (attrName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    default:
                        Debug.WriteLine("An unexpected attribute encountered. ({0})", attrName.ToString());
                        break;
                    case lockStructure_Attribute:
                        lockStructureValue = ST_OnOff.ParseBool(attr.Value);
                        break;
                    case lockWindows_Attribute:
                        lockWindowsValue = ST_OnOff.ParseBool(attr.Value);
                        break;
                    case lockRevision_Attribute:
                        lockRevisionValue = ST_OnOff.ParseBool(attr.Value);
                        break;
                    case revisionsAlgorithmName_Attribute:
                        revisionsAlgorithmNameValue = attr.Value;
                        break;
                    case revisionsHashValue_Attribute:
                        revisionsHashValueValue = attr.Value;
                        break;
                    case revisionsSaltValue_Attribute:
                        revisionsSaltValueValue = attr.Value;
                        break;
                    case revisionsSpinCount_Attribute:
                        // uint.Parse throws on text that is empty, negative, not numeric, or
                        // larger than uint.MaxValue. A bad spin count therefore aborts the read
                        // instead of falling back to a default.
                        revisionsSpinCountValue = uint.Parse(attr.Value, CultureInfo.InvariantCulture);
                        break;
                    case workbookAlgorithmName_Attribute:
                        workbookAlgorithmNameValue = attr.Value;
                        break;
                    case workbookHashValue_Attribute:
                        workbookHashValueValue = attr.Value;
                        break;
                    case workbookSaltValue_Attribute:
                        workbookSaltValueValue = attr.Value;
                        break;
                    case workbookSpinCount_Attribute:
                        // Same parsing rules as the revisions spin count. A malformed value
                        // throws.
                        workbookSpinCountValue = uint.Parse(attr.Value, CultureInfo.InvariantCulture);
                        break;
                }
            }
        }
        /// <summary>
        /// Writes workbookProtection element.
        /// </summary>
        /// <param name="partManager">Manager of the part (the root part) containing the workbookProtection element.</param>
        /// <param name="lockStructureValue">The attribute value that prevents users from adding, moving, deleting, or renaming worksheets (or from viewing them if they are hidden).</param>
        /// <param name="lockWindowsValue">The attribute value that prevents users from changing the size or position of windows in the workbook when it is opened.</param>
        /// <param name="lockRevisionValue">The attribute value that prevents users from removing the sharing of the workbook.</param>
        /// <param name="revisionsAlgorithmNameValue">The attribute value that represents the name of the password hashing algorithm to be used to enforce workbook protection.</param>
        /// <param name="revisionsHashValueValue">The attribute value that specifies the password hash needed to remove sharing.</param>
        /// <param name="revisionsSaltValueValue">The attribute value that specifies the salt value used to encrypt the workbook when sharing was specified to be removed.</param>
        /// <param name="revisionsSpinCountValue">The attribute value that specifies the number of times to repeat hashing of a password.</param>
        /// <param name="workbookAlgorithmNameValue">The attribute value that represents the name of the password hashing algorithm to be used to enforce workbook protection.</param>
        /// <param name="workbookHashValueValue">The attribute value that specifies the password hash needed to make changes to the workbook structure or windows.</param>
        /// <param name="workbookSaltValueValue">The attribute value that specifies the salt value used to encrypt the workbook when workbook structure and windows are specified to be locked.</param>
        /// <param name="workbookSpinCountValue">The attribute value that specifies the number of times to repeat hashing of a password.</param>
        public static void WriteWorkbookProtectionElement(XmlPartManagerBase partManager, bool lockStructureValue = false, bool lockWindowsValue = false, bool lockRevisionValue = false, string revisionsAlgorithmNameValue = null, string revisionsHashValueValue = null, string revisionsSaltValueValue = null, uint? revisionsSpinCountValue = default(uint?), string workbookAlgorithmNameValue = null, string workbookHashValueValue = null, string workbookSaltValueValue = null, uint? workbookSpinCountValue = default(uint?))
        {
            // This overload writes the hashed-password form. Each string attribute is emitted
            // whenever it is not null, and each spin count whenever it has a value.
            partManager.XmlWriteManager.WriteStartElement(workbookProtection);
            string attrString;
            if (lockStructureValue)
            {
                attrString = ST_OnOff.ToString(lockStructureValue);
                partManager.XmlWriteManager.WriteAttribute(lockStructure_Attribute, attrString);
            }
            if (lockWindowsValue)
            {
                attrString = ST_OnOff.ToString(lockWindowsValue);
                partManager.XmlWriteManager.WriteAttribute(lockWindows_Attribute, attrString);
            }
            if (lockRevisionValue)
            {
                attrString = ST_OnOff.ToString(lockRevisionValue);
                partManager.XmlWriteManager.WriteAttribute(lockRevision_Attribute, attrString);
            }
            // No check is made that algorithm, hash, salt and spin count are given together; each
            // attribute is written on its own.
            if (revisionsAlgorithmNameValue != null)
            {
                attrString = revisionsAlgorithmNameValue;
                partManager.XmlWriteManager.WriteAttribute(revisionsAlgorithmName_Attribute, attrString);
            }
            if (revisionsHashValueValue != null)
            {
                // The value is already a string, so ToString returns the same text.
                attrString = revisionsHashValueValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(revisionsHashValue_Attribute, attrString);
            }
            if (revisionsSaltValueValue != null)
            {
                attrString = revisionsSaltValueValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(revisionsSaltValue_Attribute, attrString);
            }
            if (revisionsSpinCountValue.HasValue)
            {
                // A spin count of zero is still written, because only a null value suppresses the
                // attribute.
                attrString = revisionsSpinCountValue.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(revisionsSpinCount_Attribute, attrString);
            }
            if (workbookAlgorithmNameValue != null)
            {
                attrString = workbookAlgorithmNameValue;
                partManager.XmlWriteManager.WriteAttribute(workbookAlgorithmName_Attribute, attrString);
            }
            if (workbookHashValueValue != null)
            {
                attrString = workbookHashValueValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(workbookHashValue_Attribute, attrString);
            }
            if (workbookSaltValueValue != null)
            {
                attrString = workbookSaltValueValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(workbookSaltValue_Attribute, attrString);
            }
            if (workbookSpinCountValue.HasValue)
            {
                attrString = workbookSpinCountValue.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(workbookSpinCount_Attribute, attrString);
            }
        }
        /// <summary>
        /// Reads the workbookView element.
        /// </summary>
        /// <param name="partManager">Manager of the part (the root part) containing the workbookView element.</param>
        /// <param name="visibilityValue">The attribute value that specifies the visibility status for the workbook window itself.</param>
        /// <param name="minimizedValue">The attribute value that determines whether the workbook is minimized within the application. True if the workbook window is minimized; false if the workbook window is not minimized.</param>
        /// <param name="showHorizontalScrollValue">The attribute value that determines whether the horizontal scroll bar is displayed. True, the horizontal scroll bar is displayed; false, the horizontal scroll bar is hidden.</param>
        /// <param name="showVerticalScrollValue">The attribute value that determines whether the vertical scroll bar is displayed. True, the vertical scroll bar is displayed; false, the vertical scroll bar is hidden.</param>
        /// <param name="showSheetTabsValue">The attribute value that determines whether the sheet tabs are displayed.</param>
        /// <param name="xWindowValue">The attribute value that specifies the window X position.</param>
        /// <param name="yWindowValue">The attribute value that specifies the window Y position.</param>
        /// <param name="windowWidthValue">The attribute value that specifies the width of the window (measured in twips).</param>
        /// <param name="windowHeightValue">The attribute value that specifies the window height (measured in twips).</param>
        /// <param name="tabRatioValue">The attribute value that specifies a ratio of the width of the workbook window used for tabs to the width used for the horizontal scroll bar.</param>
        /// <param name="firstSheetValue">The attribute value that specifies the first sheet (as a 0 based array index).</param>
        /// <param name="activeTabValue">The attribute value that specifies the active tab (as a 0 based array index).</param>
        /// <param name="autoFilterDateGroupingValue">The attribute that specifies if auto filtering is grouped by date.</param>
        public static void ReadWorkbookViewElement(XmlPartManagerBase partManager, out ST_Visibility visibilityValue, out bool minimizedValue, out bool showHorizontalScrollValue, out bool showVerticalScrollValue, out bool showSheetTabsValue, out int? xWindowValue, out int? yWindowValue, out uint? windowWidthValue, out uint? windowHeightValue, out uint tabRatioValue, out uint firstSheetValue, out uint activeTabValue, out bool autoFilterDateGroupingValue)
        {
            // These defaults are what the writer omits: visible, not minimized, both scroll bars
            // and the sheet tabs shown, the default tab ratio, first sheet and active tab both 0,
            // and date grouping on.
            visibilityValue = ST_Visibility.visible;
            minimizedValue = false;
            showHorizontalScrollValue = true;
            showVerticalScrollValue = true;
            showSheetTabsValue = true;
            xWindowValue = default(int?);
            yWindowValue = default(int?);
            windowWidthValue = default(uint?);
            windowHeightValue = default(uint?);
            // defaultTabRatioValue is the same constant the writer compares against, so reading
            // and writing agree on when tabRatio is omitted.
            tabRatioValue = defaultTabRatioValue;
            firstSheetValue = 0;
            activeTabValue = 0;
            autoFilterDateGroupingValue = true;
            foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attrName = attr.AttributeName;
                switch (attrName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    default:
                        Debug.WriteLine("An unexpected attribute encountered. ({0})", attrName.ToString());
                        break;
                    case visibility_Attribute:
                        // The current value is passed in as the fallback, presumably used when the
                        // text matches no ST_Visibility member.
                        visibilityValue = ParseAttributeEnumValue(attr.Value, visibilityValue);
                        break;
                    case minimized_Attribute:
                        minimizedValue = ST_OnOff.ParseBool(attr.Value);
                        break;
                    case showHorizontalScroll_Attribute:
                        showHorizontalScrollValue = ST_OnOff.ParseBool(attr.Value);
                        break;
                    case showVerticalScroll_Attribute:
                        showVerticalScrollValue = ST_OnOff.ParseBool(attr.Value);
                        break;
                    case showSheetTabs_Attribute:
                        showSheetTabsValue = ST_OnOff.ParseBool(attr.Value);
                        break;
                    case xWindow_Attribute:
                        // The window position is signed and may be negative. Width, height and the
                        // indexes below are unsigned, so uint.Parse throws on a negative value.
                        xWindowValue = int.Parse(attr.Value, CultureInfo.InvariantCulture);
                        break;
                    case yWindow_Attribute:
                        yWindowValue = int.Parse(attr.Value, CultureInfo.InvariantCulture);
                        break;
                    case windowWidth_Attribute:
                        windowWidthValue = uint.Parse(attr.Value, CultureInfo.InvariantCulture);
                        break;
                    case windowHeight_Attribute:
                        windowHeightValue = uint.Parse(attr.Value, CultureInfo.InvariantCulture);
                        break;
                    case tabRatio_Attribute:
                        // tabRatio is parsed as a plain integer with no range check, so any uint
                        // value is accepted.
                        tabRatioValue = uint.Parse(attr.Value, CultureInfo.InvariantCulture);
                        break;
                    case firstSheet_Attribute:
                        // firstSheet and activeTab are zero-based indexes and are not checked
                        // against the sheet count here.
                        firstSheetValue = uint.Parse(attr.Value, CultureInfo.InvariantCulture);
                        break;
                    case activeTab_Attribute:
                        activeTabValue = uint.Parse(attr.Value, CultureInfo.InvariantCulture);
                        break;
                    case autoFilterDateGrouping_Attribute:
                        autoFilterDateGroupingValue = ST_OnOff.ParseBool(attr.Value);
                        break;
                }
            }
        }

        /// <summary>
        /// Writes workbookView element.
        /// </summary>
        /// <param name="partManager">Manager of the part (the root part) containing the workbookView element.</param>
        /// <param name="visibilityValue">The attribute value that specifies the visibility status for the workbook window itself.</param>
        /// <param name="minimizedValue">The attribute value that determines whether the workbook is minimized within the application. True if the workbook window is minimized; false if the workbook window is not minimized.</param>
        /// <param name="showHorizontalScrollValue">The attribute value that determines whether the horizontal scroll bar is displayed. True, the horizontal scroll bar is displayed; false, the horizontal scroll bar is hidden.</param>
        /// <param name="showVerticalScrollValue">The attribute value that determines whether the vertical scroll bar is displayed. True, the vertical scroll bar is displayed; false, the vertical scroll bar is hidden.</param>
        /// <param name="showSheetTabsValue">The attribute value that determines whether the sheet tabs are displayed.</param>
        /// <param name="xWindowValue">The attribute value that specifies the window X position.</param>
        /// <param name="yWindowValue">The attribute value that specifies the window Y position.</param>
        /// <param name="windowWidthValue">The attribute value that specifies the width of the window (measured in twips).</param>
        /// <param name="windowHeightValue">The attribute value that specifies the window height (measured in twips).</param>
        /// <param name="tabRatioValue">The attribute value that specifies a ratio of the width of the workbook window used for tabs to the width used for the horizontal scroll bar.</param>
        /// <param name="firstSheetValue">The attribute value that specifies the first sheet (as a 0 based array index).</param>
        /// <param name="activeTabValue">The attribute value that specifies the active tab (as a 0 based array index).</param>
        /// <param name="autoFilterDateGroupingValue">The attribute value that specifies if auto filtering is grouped by date.</param>
        public static void WriteWorkbookViewElement(XmlPartManagerBase partManager, ST_Visibility visibilityValue = ST_Visibility.visible, bool minimizedValue = false, bool showHorizontalScrollValue = true, bool showVerticalScrollValue = true, bool showSheetTabsValue = true, int? xWindowValue = default(int?), int? yWindowValue = default(int?), uint? windowWidthValue = default(uint?), uint? windowHeightValue = default(uint?), uint tabRatioValue = 600, uint firstSheetValue = 0, uint activeTabValue = 0, bool autoFilterDateGroupingValue = true)
        {
            // Attributes equal to their defaults are omitted, mirroring the reader's initial
            // values.
            partManager.XmlWriteManager.WriteStartElement(workbookView);
            string attrString;
            if (visibilityValue != ST_Visibility.visible)
            {
                attrString = GetEnumAttributeString(visibilityValue);
                partManager.XmlWriteManager.WriteAttribute(visibility_Attribute, attrString);
            }
            if (minimizedValue)
            {
                attrString = ST_OnOff.ToString(minimizedValue);
                partManager.XmlWriteManager.WriteAttribute(minimized_Attribute, attrString);
            }
            if (!showHorizontalScrollValue)
            {
                attrString = ST_OnOff.ToString(showHorizontalScrollValue);
                partManager.XmlWriteManager.WriteAttribute(showHorizontalScroll_Attribute, attrString);
            }
            if (!showVerticalScrollValue)
            {
                attrString = ST_OnOff.ToString(showVerticalScrollValue);
                partManager.XmlWriteManager.WriteAttribute(showVerticalScroll_Attribute, attrString);
            }
            if (!showSheetTabsValue)
            {
                attrString = ST_OnOff.ToString(showSheetTabsValue);
                partManager.XmlWriteManager.WriteAttribute(showSheetTabs_Attribute, attrString);
            }
            if (xWindowValue.HasValue)
            {
                attrString = xWindowValue.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(xWindow_Attribute, attrString);
            }
            if (yWindowValue.HasValue)
            {
                attrString = yWindowValue.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(yWindow_Attribute, attrString);
            }
            if (windowWidthValue.HasValue)
            {
                attrString = windowWidthValue.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(windowWidth_Attribute, attrString);
            }
            if (windowHeightValue.HasValue)
            {
                attrString = windowHeightValue.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(windowHeight_Attribute, attrString);
            }
            // The check compares against defaultTabRatioValue, while the parameter's own default
            // is the literal 600. If the two differ, a call that relies on the default would write
            // tabRatio anyway.
            if (tabRatioValue != defaultTabRatioValue)
            {
                attrString = tabRatioValue.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(tabRatio_Attribute, attrString);
            }
            // Zero is the default for both firstSheet and activeTab, so index 0 is never written.
            if (firstSheetValue != 0)
            {
                attrString = firstSheetValue.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(firstSheet_Attribute, attrString);
            }
            if (activeTabValue != 0)
            {
                attrString = activeTabValue.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(activeTab_Attribute, attrString);
            }
            if (!autoFilterDateGroupingValue)
            {
                attrString = ST_OnOff.ToString(autoFilterDateGroupingValue);
                partManager.XmlWriteManager.WriteAttribute(autoFilterDateGrouping_Attribute, attrString);
            }
        }

        /// <summary>
        /// Reads  the worksheet element.
        /// </summary>
        /// <param name="partManager">Manager of the part (the root part) containing the worksheet element.</param>
        [Conditional("DEBUG")]
        public static void ReadWorksheetElement(XmlPartManagerBase partManager)
        {
            // Validate the attributes.
            foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attrName = attr.AttributeName;
                // There are no case labels, so every attribute on worksheet goes to the default
                // branch and is logged.
                switch (attrName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    default:
                        Debug.WriteLine("An unexpected attribute encountered. ({0})", attrName.ToString());
                        break;
                }
            }
        }
        /// <summary>
        /// Writes worksheet element.
        /// </summary>
        /// <param name="partManager">Manager of the part (the root part) containing the worksheet element.</param>
        public static void WriteWorksheetElement(XmlPartManagerBase partManager)
        {
            // The start element has to be written first, so that the namespace declarations that
            // follow attach to worksheet.
            partManager.XmlWriteManager.WriteStartElement(worksheet);
            ST_ConformanceClass conf = partManager.DocumentManager.Conformance;
            // Declaring the relationships namespace on the root lets child elements use
            // relationship id attributes without declaring it again. The main namespace is then
            // declared as well.
            partManager.XmlWriteManager.WriteNamespaceDeclaration(OfficeDocumentRelationships.Instance);
            partManager.XmlWriteManager.WriteNamespaceDeclaration(Instance);
        }

        /// <summary>
        /// Reads the xf element
        /// </summary>
        /// <param name="partManager">Manager of the part (the root part) containing xf element.</param>
        /// <param name="numFmtIdValue">The attribute value that specifies the identifier for a builtin number format to be applied based on the set of built-in number formats.</param>
        /// <param name="fontIdValue">The attribute value that specifies the index to the font element within the font collection.</param>
        /// <param name="fillIdValue">The attribute value that specifies the index to the fill element within the fill collection.</param>
        /// <param name="borderIdValue">The attribute value that specifies the index to the border element within the border collection.</param>
        /// <param name="xfIdValue">The attribute value that specifies the index to a formatting record in the style cell styles collection.</param>
        /// <param name="quotePrefixValue">The attribute value that specifies a boolean value indicating that the value of the "style-name" attribute had a quote prefix ( ' ) in the formula bar.</param>
        /// <param name="pivotButtonValue">The attribute value that specifies a boolean value indicating that the cell is a pivot table header cell.</param>
        /// <param name="applyNumberFormatValue">The attribute value that specifies a boolean value indicating whether to apply the number format when this format is used.</param>
        /// <param name="applyFontValue">The attribute value that specifies a boolean value indicating whether to apply the font when this format is used.</param>
        /// <param name="applyFillValue">The attribute value that specifies a boolean value indicating whether to apply the fill when this format is used.</param>
        /// <param name="applyBorderValue">The attribute value that specifies a boolean value indicating whether to apply the border when this format is used.</param>
        /// <param name="applyAlignmentValue">The attribute value that specifies a boolean value indicating whether to apply the alignment when this format is used.</param>
        /// <param name="applyProtectionValue">The attribute value that specifies a boolean value indicating whether to apply the protection when this format is used.</param>
        public static void ReadXfElement(XmlPartManagerBase partManager, out uint? numFmtIdValue, out uint? fontIdValue, out uint? fillIdValue, out uint? borderIdValue, out uint? xfIdValue, out bool quotePrefixValue, out bool pivotButtonValue, out bool? applyNumberFormatValue, out bool? applyFontValue, out bool? applyFillValue, out bool? applyBorderValue, out bool? applyAlignmentValue, out bool? applyProtectionValue)
        {
            // A null id means the attribute was absent, which is different from an explicit index
            // of 0.
            numFmtIdValue = default(uint?);
            fontIdValue = default(uint?);
            fillIdValue = default(uint?);
            borderIdValue = default(uint?);
            xfIdValue = default(uint?);
            // quotePrefix and pivotButton default to false when absent, so they are plain bools.
            quotePrefixValue = false;
            pivotButtonValue = false;
            // The apply flags stay null when the attribute is missing, so callers can tell an
            // absent flag from an explicit false.
            applyNumberFormatValue = default(bool?);
            applyFontValue = default(bool?);
            applyFillValue = default(bool?);
            applyBorderValue = default(bool?);
            applyAlignmentValue = default(bool?);
            applyProtectionValue = default(bool?);
            foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attrName = attr.AttributeName;
                switch (attrName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    default:
                        Debug.WriteLine("An unexpected attribute encountered. ({0})", attrName.ToString());
                        break;
                    case numFmtId_Attribute:
                        // Ids are unsigned indexes into the number format, font, fill, border and
                        // cell style collections. They are not range-checked here, and malformed
                        // text throws.
                        numFmtIdValue = uint.Parse(attr.Value, CultureInfo.InvariantCulture);
                        break;
                    case fontId_Attribute:
                        fontIdValue = uint.Parse(attr.Value, CultureInfo.InvariantCulture);
                        break;
                    case fillId_Attribute:
                        fillIdValue = uint.Parse(attr.Value, CultureInfo.InvariantCulture);
                        break;
                    case borderId_Attribute:
                        borderIdValue = uint.Parse(attr.Value, CultureInfo.InvariantCulture);
                        break;
                    case xfId_Attribute:
                        xfIdValue = uint.Parse(attr.Value, CultureInfo.InvariantCulture);
                        break;
                    case quotePrefix_Attribute:
                        quotePrefixValue = ST_OnOff.ParseBool(attr.Value);
                        break;
                    case pivotButton_Attribute:
                        pivotButtonValue = ST_OnOff.ParseBool(attr.Value);
                        break;
                    case applyNumberFormat_Attribute:
                        applyNumberFormatValue = ST_OnOff.ParseBool(attr.Value);
                        break;
                    case applyFont_Attribute:
                        applyFontValue = ST_OnOff.ParseBool(attr.Value);
                        break;
                    case applyFill_Attribute:
                        applyFillValue = ST_OnOff.ParseBool(attr.Value);
                        break;
                    case applyBorder_Attribute:
                        applyBorderValue = ST_OnOff.ParseBool(attr.Value);
                        break;
                    case applyAlignment_Attribute:
                        applyAlignmentValue = ST_OnOff.ParseBool(attr.Value);
                        break;
                    case applyProtection_Attribute:
                        applyProtectionValue = ST_OnOff.ParseBool(attr.Value);
                        break;
                }
            }
        }

        #endregion  // Methods
    }
}
