/*
 * Defines the constants used for SpreadsheetML: two namespace URIs, element qualified names, bare
 * attribute local names, and typed default values for a set of attributes. Each element name is
 * NamespaceStrict, a slash and a local name, joined at compile time. Every member is a
 * compile-time constant, so the class holds no state and has no required order of calls. Most
 * members are private and visible only within SpreadsheetMLMain. A few are public or internal, so
 * other types can read them.
 */
using System;
using System.Runtime.CompilerServices;

using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Excel.NamespaceDefinitions
{
    #region SpreadsheetMLMain Class

    internal sealed partial class SpreadsheetMLMain : XmlNamespaceDefinitionBase
    {
        #region Constants

        #region From EnumWriter

        #region Namespaces

        /// <summary>
        /// The transitional form of the SpreadsheetML main namespace URI. No element constant below
        /// is built from this URI; each one concatenates NamespaceStrict instead. Changing this
        /// value therefore leaves every element name in the list unchanged. It is private, so only
        /// SpreadsheetMLMain can read it.
        /// </summary>
        private const string NamespaceTransitional = "http://schemas.openxmlformats.org/spreadsheetml/2006/main";
        /// <summary>
        /// The base of every element qualified name below. Joining two constants gives another
        /// constant, so the compiler folds each name into one literal at build time. Changing this
        /// URI changes all of the element names at once. Because it ends without a slash and each
        /// concatenation adds "/", a name such as alignment becomes this URI followed by
        /// "/alignment", with exactly one slash between them.
        /// </summary>
        private const string NamespaceStrict = "http://purl.oclc.org/ooxml/spreadsheetml/main";

        /// <summary>
        /// Declared as null rather than as text, so this constant carries no prefix string at all.
        /// Any code that reads it must allow for null, since calling an instance member on a null
        /// string throws. String here is the same type as string elsewhere in the class.
        /// </summary>
        private const String _NamespacePrefix = null;

        #endregion // Namespaces

        #region Extensions

        /// <summary>
        /// Public, unlike most constants in this class, so other types can read it directly. The
        /// value is a GUID written inside braces. As a const, its text is copied into each place
        /// that uses it when that code is compiled, so every reference carries exactly these
        /// characters, braces included.
        /// </summary>
        public const string ConditionalFormattingExtUri = "{B025F937-C7B1-47D3-B67F-A62EFF666E3E}";

        #endregion // Extensions

        #region Element QNames

        #region Sorted by local name

		/// <summary>
		/// Element qualified names, one public constant per element. For example, alignment is the
		/// strict URI plus "/alignment". Each identifier matches its local name, so adding an
		/// element means copying a line and changing both the identifier and the text after the
		/// slash. Each constant is independent, so their order in this list has no effect on
		/// behavior and only helps reading.
		/// </summary>
		public const String alignment = NamespaceStrict + "/alignment";
		public const String anchor = NamespaceStrict + "/anchor";
		public const String author = NamespaceStrict + "/author";
		public const String authors = NamespaceStrict + "/authors";
		public const String autoFilter = NamespaceStrict + "/autoFilter";
		/// <summary>
		/// The one-letter identifiers in this list (b, c, f, i, r, t, u and v) follow the same rule
		/// as the rest. The identifier equals the text after the slash, so b is the strict URI
		/// followed by "/b".
		/// </summary>
		public const String b = NamespaceStrict + "/b";
		public const String bgColor = NamespaceStrict + "/bgColor";
		public const String bookViews = NamespaceStrict + "/bookViews";
		public const String border = NamespaceStrict + "/border";
		public const String borders = NamespaceStrict + "/borders";
		public const String bottom = NamespaceStrict + "/bottom";
		public const String brk = NamespaceStrict + "/brk";
		public const String c = NamespaceStrict + "/c";
		public const String calcPr = NamespaceStrict + "/calcPr";
		public const String calculatedColumnFormula = NamespaceStrict + "/calculatedColumnFormula";
		/// <summary>
		/// cell, cellStyle, cellStyles, cellStyleXfs and cellXfs are five separate literals that
		/// share a prefix. No name is built from another, so editing one leaves the others
		/// unchanged.
		/// </summary>
		public const String cell = NamespaceStrict + "/cell";
		public const String cellStyle = NamespaceStrict + "/cellStyle";
		public const String cellStyles = NamespaceStrict + "/cellStyles";
		public const String cellStyleXfs = NamespaceStrict + "/cellStyleXfs";
		public const String cellXfs = NamespaceStrict + "/cellXfs";
		public const String cfRule = NamespaceStrict + "/cfRule";
		public const String cfvo = NamespaceStrict + "/cfvo";
		public const String chartsheet = NamespaceStrict + "/chartsheet";
		public const String col = NamespaceStrict + "/col";
		public const String colBreaks = NamespaceStrict + "/colBreaks";
		public const String color = NamespaceStrict + "/color";
		public const String colorScale = NamespaceStrict + "/colorScale";
		public const String colorFilter = NamespaceStrict + "/colorFilter";
		public const String colors = NamespaceStrict + "/colors";
		public const String cols = NamespaceStrict + "/cols";
		public const String comment = NamespaceStrict + "/comment";
		public const String commentList = NamespaceStrict + "/commentList";
		public const String comments = NamespaceStrict + "/comments";
		public const String condense = NamespaceStrict + "/condense";
		/// <summary>
		/// Like every element constant here, this holds the full qualified name, URI included. The
		/// local name is the part after the final slash, "conditionalFormatting". None of the local
		/// names contains a slash, so splitting on the last slash always recovers it.
		/// </summary>
		public const String conditionalFormatting = NamespaceStrict + "/conditionalFormatting";
		public const String control = NamespaceStrict + "/control";
		public const String controlPr = NamespaceStrict + "/controlPr";
		public const String controls = NamespaceStrict + "/controls";
		public const String customFilter = NamespaceStrict + "/customFilter";
		public const String customFilters = NamespaceStrict + "/customFilters";
		public const String customSheetView = NamespaceStrict + "/customSheetView";
		public const String customSheetViews = NamespaceStrict + "/customSheetViews";
		public const String customWorkbookView = NamespaceStrict + "/customWorkbookView";
		public const String customWorkbookViews = NamespaceStrict + "/customWorkbookViews";
		public const String dataBar = NamespaceStrict + "/dataBar";
		public const String dataValidation = NamespaceStrict + "/dataValidation";
		public const String dataValidations = NamespaceStrict + "/dataValidations";
		public const String dateGroupItem = NamespaceStrict + "/dateGroupItem";
		public const String ddeItem = NamespaceStrict + "/ddeItem";
		public const String ddeItems = NamespaceStrict + "/ddeItems";
		public const String ddeLink = NamespaceStrict + "/ddeLink";
		public const String definedName = NamespaceStrict + "/definedName";
		/// <summary>
		/// Many elements come as a collection name and an item name, such as definedNames and
		/// definedName, or mergeCells and mergeCell. Each is its own constant with its own literal,
		/// and the plural is never derived from the singular by adding a letter.
		/// </summary>
		public const String definedNames = NamespaceStrict + "/definedNames";
		public const String diagonal = NamespaceStrict + "/diagonal";
		public const String dimension = NamespaceStrict + "/dimension";
		public const String drawing = NamespaceStrict + "/drawing";
		public const String drawingHF = NamespaceStrict + "/drawingHF";
		public const String dxf = NamespaceStrict + "/dxf";
		public const String dxfs = NamespaceStrict + "/dxfs";
		public const String dynamicFilter = NamespaceStrict + "/dynamicFilter";
		public const String end = NamespaceStrict + "/end";
		public const String evenFooter = NamespaceStrict + "/evenFooter";
		public const String evenHeader = NamespaceStrict + "/evenHeader";
		public const String ext = NamespaceStrict + "/ext";
		public const String extend = NamespaceStrict + "/extend";
		public const String externalBook = NamespaceStrict + "/externalBook";
		public const String externalLink = NamespaceStrict + "/externalLink";
		public const String externalReference = NamespaceStrict + "/externalReference";
		public const String externalReferences = NamespaceStrict + "/externalReferences";
		public const String extLst = NamespaceStrict + "/extLst";
		public const String f = NamespaceStrict + "/f";
		public const String family = NamespaceStrict + "/family";
		public const String fgColor = NamespaceStrict + "/fgColor";
		public const String fileSharing = NamespaceStrict + "/fileSharing";
		public const String fileVersion = NamespaceStrict + "/fileVersion";
		public const String fill = NamespaceStrict + "/fill";
		public const String fills = NamespaceStrict + "/fills";
		public const String filter = NamespaceStrict + "/filter";
		public const String filterColumn = NamespaceStrict + "/filterColumn";
		public const String filters = NamespaceStrict + "/filters";
		public const String firstFooter = NamespaceStrict + "/firstFooter";
		public const String firstHeader = NamespaceStrict + "/firstHeader";
		public const String font = NamespaceStrict + "/font";
		public const String fonts = NamespaceStrict + "/fonts";
		public const String format = NamespaceStrict + "/format";
		public const String formats = NamespaceStrict + "/formats";
		/// <summary>
		/// formula, formula1 and formula2 are three distinct names. The digits belong to the local
		/// name, so formula1 ends in "/formula1" and is not computed from formula.
		/// </summary>
		public const String formula = NamespaceStrict + "/formula";
		public const String formula1 = NamespaceStrict + "/formula1";
		public const String formula2 = NamespaceStrict + "/formula2";
		public const String gradientFill = NamespaceStrict + "/gradientFill";
		public const String headerFooter = NamespaceStrict + "/headerFooter";
		public const String horizontal = NamespaceStrict + "/horizontal";
		public const String hyperlink = NamespaceStrict + "/hyperlink";
		public const String hyperlinks = NamespaceStrict + "/hyperlinks";
		public const String i = NamespaceStrict + "/i";
		public const String iconFilter = NamespaceStrict + "/iconFilter";
		public const String iconSet = NamespaceStrict + "/iconSet";
		public const String indexedColors = NamespaceStrict + "/indexedColors";
		/// <summary>
		/// Named with a leading underscore because is is a C# keyword and cannot be used as an
		/// identifier as written. The value still ends in "/is" without the underscore. This is the
		/// only element constant whose identifier differs from its local name.
		/// </summary>
		public const String _is = NamespaceStrict + "/is";
		public const String left = NamespaceStrict + "/left";
		public const String legacyDrawing = NamespaceStrict + "/legacyDrawing";
		public const String legacyDrawingHF = NamespaceStrict + "/legacyDrawingHF";
		public const String mergeCell = NamespaceStrict + "/mergeCell";
		public const String mergeCells = NamespaceStrict + "/mergeCells";
		/// <summary>
		/// This element constant holds the strict URI plus "/name". The attribute constant
		/// name_Attribute further down holds only the bare "name". The two must not be swapped,
		/// because one contains the namespace URI and the other does not. The same split applies to
		/// pairs such as row and r_Attribute, sheet and sheet_Attribute, and table and
		/// table_Attribute.
		/// </summary>
		public const String name = NamespaceStrict + "/name";
		public const String numFmt = NamespaceStrict + "/numFmt";
		public const String numFmts = NamespaceStrict + "/numFmts";
		public const String oddFooter = NamespaceStrict + "/oddFooter";
		public const String oddHeader = NamespaceStrict + "/oddHeader";
		public const String oleItem = NamespaceStrict + "/oleItem";
		public const String oleItems = NamespaceStrict + "/oleItems";
		public const String oleLink = NamespaceStrict + "/oleLink";
		public const String outline = NamespaceStrict + "/outline";
		public const String outlinePr = NamespaceStrict + "/outlinePr";
		public const String pageMargins = NamespaceStrict + "/pageMargins";
		public const String pageSetup = NamespaceStrict + "/pageSetup";
		/// <summary>
		/// pageSetUpPr keeps a capital U, while pageSetup on the previous line does not. XML names
		/// are case-sensitive, so each spelling must stay exactly as written; changing the case of
		/// either one produces a different element name.
		/// </summary>
		public const String pageSetUpPr = NamespaceStrict + "/pageSetUpPr";
		public const String pane = NamespaceStrict + "/pane";
		public const String patternFill = NamespaceStrict + "/patternFill";
		public const String picture = NamespaceStrict + "/picture";
		public const String pivotCache = NamespaceStrict + "/pivotCache";
		public const String pivotCaches = NamespaceStrict + "/pivotCaches";
		public const String pivotTableDefinition = NamespaceStrict + "/pivotTableDefinition";
		public const String printOptions = NamespaceStrict + "/printOptions";
		public const String protectedRange = NamespaceStrict + "/protectedRange";
		public const String protectedRanges = NamespaceStrict + "/protectedRanges";
		public const String protection = NamespaceStrict + "/protection";
		public const String r = NamespaceStrict + "/r";
		public const String rFont = NamespaceStrict + "/rFont";
		public const String rgbColor = NamespaceStrict + "/rgbColor";
		public const String right = NamespaceStrict + "/right";
		public const String row = NamespaceStrict + "/row";
		public const String rowBreaks = NamespaceStrict + "/rowBreaks";
		public const String rPr = NamespaceStrict + "/rPr";
		public const String scheme = NamespaceStrict + "/scheme";
		public const String selection = NamespaceStrict + "/selection";
		public const String sheet = NamespaceStrict + "/sheet";
		public const String sheetCalcPr = NamespaceStrict + "/sheetCalcPr";
		public const String sheetData = NamespaceStrict + "/sheetData";
		public const String sheetDataSet = NamespaceStrict + "/sheetDataSet";
		public const String sheetFormatPr = NamespaceStrict + "/sheetFormatPr";
		public const String sheetName = NamespaceStrict + "/sheetName";
		public const String sheetNames = NamespaceStrict + "/sheetNames";
		public const String sheetPr = NamespaceStrict + "/sheetPr";
		public const String sheetProtection = NamespaceStrict + "/sheetProtection";
		public const String sheets = NamespaceStrict + "/sheets";
		public const String sheetView = NamespaceStrict + "/sheetView";
		public const String sheetViews = NamespaceStrict + "/sheetViews";
		public const String shadow = NamespaceStrict + "/shadow";
		public const String si = NamespaceStrict + "/si";
		public const String sortCondition = NamespaceStrict + "/sortCondition";
		public const String sortState = NamespaceStrict + "/sortState";
		public const String sst = NamespaceStrict + "/sst";
		public const String start = NamespaceStrict + "/start";
		public const String stop = NamespaceStrict + "/stop";
		public const String strike = NamespaceStrict + "/strike";
		public const String styleSheet = NamespaceStrict + "/styleSheet";
		public const String sz = NamespaceStrict + "/sz";
		public const String t = NamespaceStrict + "/t";
		public const String tabColor = NamespaceStrict + "/tabColor";
		public const String table = NamespaceStrict + "/table";
		public const String tableColumn = NamespaceStrict + "/tableColumn";
		public const String tableColumns = NamespaceStrict + "/tableColumns";
		public const String tablePart = NamespaceStrict + "/tablePart";
		public const String tableParts = NamespaceStrict + "/tableParts";
		public const String tableStyle = NamespaceStrict + "/tableStyle";
		public const String tableStyleElement = NamespaceStrict + "/tableStyleElement";
		public const String tableStyleInfo = NamespaceStrict + "/tableStyleInfo";
		public const String tableStyles = NamespaceStrict + "/tableStyles";
		public const String text = NamespaceStrict + "/text";
		public const String top = NamespaceStrict + "/top";
		/// <summary>
		/// The digits are part of the local name here as well, so this constant ends in "/top10"
		/// and shares nothing with top apart from its leading characters.
		/// </summary>
		public const String top10 = NamespaceStrict + "/top10";
		public const String totalsRowFormula = NamespaceStrict + "/totalsRowFormula";
		public const String u = NamespaceStrict + "/u";
		public const String v = NamespaceStrict + "/v";
		public const String vertAlign = NamespaceStrict + "/vertAlign";
		public const String vertical = NamespaceStrict + "/vertical";
		public const String workbook = NamespaceStrict + "/workbook";
		public const String workbookPr = NamespaceStrict + "/workbookPr";
		public const String workbookProtection = NamespaceStrict + "/workbookProtection";
		public const String workbookView = NamespaceStrict + "/workbookView";
		public const String worksheet = NamespaceStrict + "/worksheet";
		public const String xf = NamespaceStrict + "/xf";
		/// <summary>
		/// This is the last element name in the list. Any new element constant should follow the
		/// same NamespaceStrict + "/" + local-name pattern so that it carries the same strict URI
		/// as the rest.
		/// </summary>
		public const String xmlColumnPr = NamespaceStrict + "/xmlColumnPr";
        
        #endregion // Sorted by local name

        #endregion // Element QNames

        #region Attribute Names

        /// <summary>
        /// Attribute local names. Unlike the element names, these carry no namespace URI, which
        /// fits the XML rule that an attribute without a prefix belongs to no namespace. Each value
        /// is its identifier minus the _Attribute suffix, so aboveAverage_Attribute is
        /// "aboveAverage". Most are private and can be used only within SpreadsheetMLMain.
        /// </summary>
        private const String aboveAverage_Attribute = "aboveAverage";
		private const String aca_Attribute = "aca";
		private const String activeCell_Attribute = "activeCell";
		private const String activeCellId_Attribute = "activeCellId";
		private const String activePane_Attribute = "activePane";
		private const String activePresent_Attribute = "activePresent";
		private const String activeSheetId_Attribute = "activeSheetId";
		private const String activeTab_Attribute = "activeTab";
		private const String advise_Attribute = "advise";
		private const String algorithmName_Attribute = "algorithmName";
		private const String alignWithMargins_Attribute = "alignWithMargins";
		private const String allowBlank_Attribute = "allowBlank";
		private const String allowRefreshQuery_Attribute = "allowRefreshQuery";
		private const String altText_Attribute = "altText";
		/// <summary>
		/// The _Attribute suffix lets every local name become an identifier as it stands. This
		/// includes words that clash with C# keywords, such as operator and ref, which need no @ or
		/// underscore prefix because of the suffix.
		/// </summary>
		private const String and_Attribute = "and";
		private const String applyAlignment_Attribute = "applyAlignment";
		private const String applyBorder_Attribute = "applyBorder";
		private const String applyFill_Attribute = "applyFill";
		private const String applyFont_Attribute = "applyFont";
		private const String applyNumberFormat_Attribute = "applyNumberFormat";
		private const String applyProtection_Attribute = "applyProtection";
		private const String applyStyles_Attribute = "applyStyles";
		private const String appName_Attribute = "appName";
		private const String array_Attribute = "array";
		private const String authorId_Attribute = "authorId";
		private const String auto_Attribute = "auto";
		private const String autoCompressPictures_Attribute = "autoCompressPictures";
		private const String autoFill_Attribute = "autoFill";
		private const String autoFilter_Attribute = "autoFilter";
		private const String autoFilterDateGrouping_Attribute = "autoFilterDateGrouping";
		private const String autoLine_Attribute = "autoLine";
		private const String autoPageBreaks_Attribute = "autoPageBreaks";
		private const String autoPict_Attribute = "autoPict";
		private const String autoUpdate_Attribute = "autoUpdate";
		private const String backupFile_Attribute = "backupFile";
		private const String baseColWidth_Attribute = "baseColWidth";
		private const String bestFit_Attribute = "bestFit";
		private const String blackAndWhite_Attribute = "blackAndWhite";
		private const String blank_Attribute = "blank";
		private const String borderId_Attribute = "borderId";
		private const String bottom_Attribute = "bottom";
		private const String builtinId_Attribute = "builtinId";
		private const String bx_Attribute = "bx";
		private const String ca_Attribute = "ca";
		private const String cacheId_Attribute = "cacheId";
		private const String calcCompleted_Attribute = "calcCompleted";
		private const String calcId_Attribute = "calcId";
		private const String calcMode_Attribute = "calcMode";
		private const String calcOnSave_Attribute = "calcOnSave";
		private const String calendarType_Attribute = "calendarType";
		private const String caseSensitive_Attribute = "caseSensitive";
		private const String cellComments_Attribute = "cellComments";
		private const String cellColor_Attribute = "cellColor";
		private const String cf_Attribute = "cf";
		private const String cfe_Attribute = "cfe";
		private const String cff_Attribute = "cff";
		private const String cfo_Attribute = "cfo";
		private const String changesSavedWin_Attribute = "changesSavedWin";
		private const String che_Attribute = "che";
		private const String checkCompatibility_Attribute = "checkCompatibility";
		private const String chf_Attribute = "chf";
		private const String cho_Attribute = "cho";
		private const String cm_Attribute = "cm";
		private const String codeName_Attribute = "codeName";
		private const String colId_Attribute = "colId";
		private const String collapsed_Attribute = "collapsed";
		private const String colorId_Attribute = "colorId";
		private const String columnSort_Attribute = "columnSort";
		private const String comment_Attribute = "comment";
		private const String concurrentCalc_Attribute = "concurrentCalc";
		private const String concurrentManualCount_Attribute = "concurrentManualCount";
		private const String conformance_Attribute = "conformance";
		private const String connectionId_Attribute = "connectionId";
		private const String content_Attribute = "content";
		private const String copies_Attribute = "copies";
		/// <summary>
		/// Attribute constants are plain literals, so the same local name can appear on many
		/// elements. A single constant such as count_Attribute serves all of them, because the
		/// element is identified separately by its own qualified name.
		/// </summary>
		private const String count_Attribute = "count";
		private const String custom_Attribute = "custom";
		private const String customBuiltin_Attribute = "customBuiltin";
		private const String customFormat_Attribute = "customFormat";
		private const String customHeight_Attribute = "customHeight";
		private const String customList_Attribute = "customList";
		private const String customMenu_Attribute = "customMenu";
		private const String customWidth_Attribute = "customWidth";
		private const String dataCellStyle_Attribute = "dataCellStyle";
		private const String dataDxfId_Attribute = "dataDxfId";
		/// <summary>
		/// Digits in an attribute name are part of the literal, so this value is "date1904". It
		/// pairs by name with defaultDate1904Value below, whose default is false.
		/// </summary>
		private const String date1904_Attribute = "date1904";
		private const String dateCompatibility_Attribute = "dateCompatibility";
		private const String dateTimeGrouping_Attribute = "dateTimeGrouping";
		private const String day_Attribute = "day";
		private const String ddeService_Attribute = "ddeService";
		private const String ddeTopic_Attribute = "ddeTopic";
		private const String defaultColWidth_Attribute = "defaultColWidth";
		private const String defaultGridColor_Attribute = "defaultGridColor";
		private const String defaultPivotStyle_Attribute = "defaultPivotStyle";
		private const String defaultRowHeight_Attribute = "defaultRowHeight";
		private const String defaultSize_Attribute = "defaultSize";
		private const String defaultTableStyle_Attribute = "defaultTableStyle";
		private const String defaultThemeVersion_Attribute = "defaultThemeVersion";
		private const String degree_Attribute = "degree";
		private const String del1_Attribute = "del1";
		private const String del2_Attribute = "del2";
		private const String deleteColumns_Attribute = "deleteColumns";
		private const String deleteRows_Attribute = "deleteRows";
		private const String denormalized_Attribute = "denormalized";
		private const String descending_Attribute = "descending";
		private const String description_Attribute = "description";
		private const String diagonalDown_Attribute = "diagonalDown";
		private const String diagonalUp_Attribute = "diagonalUp";
		private const String differentFirst_Attribute = "differentFirst";
		private const String differentOddEven_Attribute = "differentOddEven";
		private const String disabled_Attribute = "disabled";
		private const String disablePrompts_Attribute = "disablePrompts";
		private const String display_Attribute = "display";
		private const String displayName_Attribute = "displayName";
		private const String draft_Attribute = "draft";
		private const String dt2D_Attribute = "dt2D";
		private const String dtr_Attribute = "dtr";
		/// <summary>
		/// One of the five public attribute constants; the others are reservationPassword, sqref,
		/// val and workbookPassword. These can be read from outside the class, so renaming or
		/// changing one affects other types. A private neighbour can be changed by editing
		/// SpreadsheetMLMain alone.
		/// </summary>
		public const String dxfId_Attribute = "dxfId";
		private const String enableFormatConditionsCalculation_Attribute = "enableFormatConditionsCalculation";
		private const String equalAverage_Attribute = "equalAverage";
		private const String error_Attribute = "error";
		private const String errors_Attribute = "errors";
		private const String errorStyle_Attribute = "errorStyle";
		private const String errorTitle_Attribute = "errorTitle";
		private const String fillId_Attribute = "fillId";
		private const String filter_Attribute = "filter";
		private const String filterMode_Attribute = "filterMode";
		private const String filterPrivacy_Attribute = "filterPrivacy";
		private const String filterUnique_Attribute = "filterUnique";
		private const String filterVal_Attribute = "filterVal";
		private const String firstPageNumber_Attribute = "firstPageNumber";
		private const String firstSheet_Attribute = "firstSheet";
		private const String fitToHeight_Attribute = "fitToHeight";
		private const String fitToPage_Attribute = "fitToPage";
		private const String fitToWidth_Attribute = "fitToWidth";
		private const String fontId_Attribute = "fontId";
		private const String footer_Attribute = "footer";
		private const String forceFullCalc_Attribute = "forceFullCalc";
		private const String formatCells_Attribute = "formatCells";
		private const String formatCode_Attribute = "formatCode";
		private const String formatColumns_Attribute = "formatColumns";
		private const String formatRows_Attribute = "formatRows";
		private const String fullCalcOnLoad_Attribute = "fullCalcOnLoad";
		private const String fullPrecision_Attribute = "fullPrecision";
		private const String function_Attribute = "function";
		private const String functionGroupId_Attribute = "functionGroupId";
		private const String gridLines_Attribute = "gridLines";
		private const String gridLinesSet_Attribute = "gridLinesSet";
		/// <summary>
		/// Internal rather than private, so this constant is visible to other types in the same
		/// assembly but not outside it. percent, pivot, reverse and showValue are declared internal
		/// in the same way; every other attribute constant is either private or public.
		/// </summary>
		internal const String gte_Attribute = "gte";
		private const String guid_Attribute = "guid";
		private const String hashValue_Attribute = "hashValue";
		private const String header_Attribute = "header";
		private const String headerRowBorderDxfId_Attribute = "headerRowBorderDxfId";
		private const String headerRowCellStyle_Attribute = "headerRowCellStyle";
		private const String headerRowCount_Attribute = "headerRowCount";
		private const String headerRowDxfId_Attribute = "headerRowDxfId";
		private const String headings_Attribute = "headings";
		private const String help_Attribute = "help";
		/// <summary>
		/// hidden_Attribute pairs with defaultHiddenValue below, which is false. Attribute names
		/// and default values sit in separate regions, and the only link between them is the shared
		/// name stem.
		/// </summary>
		private const String hidden_Attribute = "hidden";
		private const String hiddenButton_Attribute = "hiddenButton";
		private const String hiddenColumns_Attribute = "hiddenColumns";
		private const String hiddenRows_Attribute = "hiddenRows";
		private const String hidePivotFieldList_Attribute = "hidePivotFieldList";
		private const String horizontal_Attribute = "horizontal";
		private const String horizontalCentered_Attribute = "horizontalCentered";
		private const String horizontalDpi_Attribute = "horizontalDpi";
		private const String hour_Attribute = "hour";
		private const String ht_Attribute = "ht";
		private const String icon_Attribute = "icon";
		private const String iconId_Attribute = "iconId";
		private const String iconSet_Attribute = "iconSet";
		private const String id_Attribute = "id";
		private const String iLevel_Attribute = "iLevel";
		private const String imeMode_Attribute = "imeMode";
		private const String includeHiddenRowCol_Attribute = "includeHiddenRowCol";
		private const String includePrintSettings_Attribute = "includePrintSettings";
		private const String indent_Attribute = "indent";
		private const String indexed_Attribute = "indexed";
		private const String insertColumns_Attribute = "insertColumns";
		private const String insertHyperlinks_Attribute = "insertHyperlinks";
		private const String insertRow_Attribute = "insertRow";
		private const String insertRows_Attribute = "insertRows";
		private const String insertRowShift_Attribute = "insertRowShift";
		/// <summary>
		/// iterate, iterateCount and iterateDelta are three separate attributes, each with its own
		/// default below. The flag defaults to false, the count is a uint set to 100, and the delta
		/// is a double set to 0.001.
		/// </summary>
		private const String iterate_Attribute = "iterate";
		private const String iterateCount_Attribute = "iterateCount";
		private const String iterateDelta_Attribute = "iterateDelta";
		private const String justifyLastLine_Attribute = "justifyLastLine";
		private const String lastEdited_Attribute = "lastEdited";
		private const String left_Attribute = "left";
		private const String lfe_Attribute = "lfe";
		private const String lff_Attribute = "lff";
		private const String lfo_Attribute = "lfo";
		private const String lhe_Attribute = "lhe";
		private const String lhf_Attribute = "lhf";
		private const String lho_Attribute = "lho";
		private const String linkedCell_Attribute = "linkedCell";
		private const String listFillRange_Attribute = "listFillRange";
		private const String localSheetId_Attribute = "localSheetId";
		private const String location_Attribute = "location";
		private const String locked_Attribute = "locked";
		private const String lockRevision_Attribute = "lockRevision";
		private const String lockStructure_Attribute = "lockStructure";
		private const String lockWindows_Attribute = "lockWindows";
		private const String lowestEdited_Attribute = "lowestEdited";
		private const String macro_Attribute = "macro";
		private const String man_Attribute = "man";
		private const String manualBreakCount_Attribute = "manualBreakCount";
		private const String mapId_Attribute = "mapId";
		private const String max_Attribute = "max";
		private const String maximized_Attribute = "maximized";
		private const String maxLength_Attribute = "maxLength";
		private const String maxVal_Attribute = "maxVal";
		private const String maxValIso_Attribute = "maxValIso";
		private const String mergeInterval_Attribute = "mergeInterval";
		private const String min_Attribute = "min";
		private const String minimized_Attribute = "minimized";
		private const String minLength_Attribute = "minLength";
		private const String minute_Attribute = "minute";
		private const String month_Attribute = "month";
		private const String moveWithCells_Attribute = "moveWithCells";
		private const String name_Attribute = "name";
		private const String numFmtId_Attribute = "numFmtId";
		private const String objects_Attribute = "objects";
		private const String ole_Attribute = "ole";
		private const String onlySync_Attribute = "onlySync";
		/// <summary>
		/// operator and, further down, ref are C# keywords. The _Attribute suffix lets them be
		/// declared as ordinary identifiers while their values stay "operator" and "ref".
		/// </summary>
		private const String operator_Attribute = "operator";
		private const String orientation_Attribute = "orientation";
		private const String outline_Attribute = "outline";
		private const String outlineLevel_Attribute = "outlineLevel";
		private const String outlineLevelCol_Attribute = "outlineLevelCol";
		private const String outlineLevelRow_Attribute = "outlineLevelRow";
		private const String outlineSymbols_Attribute = "outlineSymbols";
		private const String pageOrder_Attribute = "pageOrder";
		private const String pane_Attribute = "pane";
		private const String paperHeight_Attribute = "paperHeight";
		private const String paperSize_Attribute = "paperSize";
		private const String paperWidth_Attribute = "paperWidth";
		private const String password_Attribute = "password";
		private const String patternType_Attribute = "patternType";
		internal const String percent_Attribute = "percent";
		private const String personalView_Attribute = "personalView";
		private const String ph_Attribute = "ph";
		private const String phonetic_Attribute = "phonetic";
		internal const String pivot_Attribute = "pivot";
		private const String pivotButton_Attribute = "pivotButton";
		private const String pivotTables_Attribute = "pivotTables";
		private const String position_Attribute = "position";
		private const String preferPic_Attribute = "preferPic";
		private const String print_Attribute = "print";
		private const String printArea_Attribute = "printArea";
		private const String priority_Attribute = "priority";
		private const String progId_Attribute = "progId";
		private const String prompt_Attribute = "prompt";
		private const String promptedSolutions_Attribute = "promptedSolutions";
		private const String promptTitle_Attribute = "promptTitle";
		private const String pt_Attribute = "pt";
		private const String published_Attribute = "published";
		private const String publishItems_Attribute = "publishItems";
		private const String publishToServer_Attribute = "publishToServer";
		private const String queryTableFieldId_Attribute = "queryTableFieldId";
		private const String quotePrefix_Attribute = "quotePrefix";
		private const String r_Attribute = "r";
		private const String r1_Attribute = "r1";
		private const String r2_Attribute = "r2";
		private const String rank_Attribute = "rank";
		private const String readingOrder_Attribute = "readingOrder";
		private const String readOnlyRecommended_Attribute = "readOnlyRecommended";
		private const String recalcAlways_Attribute = "recalcAlways";
		private const String relativeIndent_Attribute = "relativeIndent";
		private const String ref_Attribute = "ref";
		private const String refersTo_Attribute = "refersTo";
		private const String refreshError_Attribute = "refreshError";
		private const String refMode_Attribute = "refMode";
		private const String refreshAllConnections_Attribute = "refreshAllConnections";
		/// <summary>
		/// Public, like dxfId_Attribute. The other password-related names nearby, such as password,
		/// revisionsPassword and workbookPassword, differ in visibility: workbookPassword is
		/// public, while password and revisionsPassword are private.
		/// </summary>
		public const String reservationPassword_Attribute = "reservationPassword";
		internal const String reverse_Attribute = "reverse";
		private const String revisionsAlgorithmName_Attribute = "revisionsAlgorithmName";
		private const String revisionsHashValue_Attribute = "revisionsHashValue";
		private const String revisionsPassword_Attribute = "revisionsPassword";
		private const String revisionsSaltValue_Attribute = "revisionsSaltValue";
		private const String revisionsSpinCount_Attribute = "revisionsSpinCount";
		private const String rfe_Attribute = "rfe";
		private const String rff_Attribute = "rff";
		private const String rfo_Attribute = "rfo";
		private const String rgb_Attribute = "rgb";
		private const String rhe_Attribute = "rhe";
		private const String rhf_Attribute = "rhf";
		private const String rho_Attribute = "rho";
		private const String right_Attribute = "right";
		private const String rightToLeft_Attribute = "rightToLeft";
		private const String rupBuild_Attribute = "rupBuild";
		private const String s_Attribute = "s";
		private const String saltValue_Attribute = "saltValue";
		private const String saveExternalLinkValues_Attribute = "saveExternalLinkValues";
		private const String scale_Attribute = "scale";
		private const String scaleWithDoc_Attribute = "scaleWithDoc";
		private const String scenarios_Attribute = "scenarios";
		private const String second_Attribute = "second";
		private const String securityDescriptor_Attribute = "securityDescriptor";
		private const String selectLockedCells_Attribute = "selectLockedCells";
		private const String selectUnlockedCells_Attribute = "selectUnlockedCells";
		private const String sheet_Attribute = "sheet";
		private const String shapeId_Attribute = "shapeId";
		private const String sheetId_Attribute = "sheetId";
		private const String shortcutKey_Attribute = "shortcutKey";
		private const String showAutoFilter_Attribute = "showAutoFilter";
		private const String showBorderUnselectedTables_Attribute = "showBorderUnselectedTables";
		private const String showButton_Attribute = "showButton";
		private const String showColumnStripes_Attribute = "showColumnStripes";
		private const String showComments_Attribute = "showComments";
		private const String showDropDown_Attribute = "showDropDown";
		private const String showErrorMessage_Attribute = "showErrorMessage";
		private const String showFirstColumn_Attribute = "showFirstColumn";
		private const String showFormulaBar_Attribute = "showFormulaBar";
		private const String showFormulas_Attribute = "showFormulas";
		private const String showGridLines_Attribute = "showGridLines";
		private const String showHorizontalScroll_Attribute = "showHorizontalScroll";
		private const String showInkAnnotation_Attribute = "showInkAnnotation";
		private const String showInputMessage_Attribute = "showInputMessage";
		private const String showLastColumn_Attribute = "showLastColumn";
		private const String showObjects_Attribute = "showObjects";
		private const String showOutlineSymbols_Attribute = "showOutlineSymbols";
		private const String showPageBreaks_Attribute = "showPageBreaks";
		private const String showPivotChartFilter_Attribute = "showPivotChartFilter";
		private const String showRowCol_Attribute = "showRowCol";
		private const String showRowColHeaders_Attribute = "showRowColHeaders";
		private const String showRowStripes_Attribute = "showRowStripes";
		private const String showRuler_Attribute = "showRuler";
		private const String showSheetTabs_Attribute = "showSheetTabs";
		private const String showStatusbar_Attribute = "showStatusbar";
		internal const String showValue_Attribute = "showValue";
		private const String showVerticalScroll_Attribute = "showVerticalScroll";
		private const String showWhiteSpace_Attribute = "showWhiteSpace";
		private const String showZeros_Attribute = "showZeros";
		private const String shrinkToFit_Attribute = "shrinkToFit";
		private const String si_Attribute = "si";
		private const String size_Attribute = "size";
		private const String sizeWithCells_Attribute = "sizeWithCells";
		private const String sort_Attribute = "sort";
		private const String sortBy_Attribute = "sortBy";
		private const String sortMethod_Attribute = "sortMethod";
		private const String spans_Attribute = "spans";
		private const String spinCount_Attribute = "spinCount";
		/// <summary>
		/// Public, so other types can read it. Its value is the bare "sqref"; there is no matching
		/// default constant for it in this class.
		/// </summary>
		public const String sqref_Attribute = "sqref";
		private const String state_Attribute = "state";
		private const String statusBar_Attribute = "statusBar";
		private const String stdDev_Attribute = "stdDev";
		private const String stopIfTrue_Attribute = "stopIfTrue";
		private const String style_Attribute = "style";
		private const String summaryBelow_Attribute = "summaryBelow";
		private const String summaryRight_Attribute = "summaryRight";
		private const String syncHorizontal_Attribute = "syncHorizontal";
		private const String syncRef_Attribute = "syncRef";
		private const String syncVertical_Attribute = "syncVertical";
		private const String t_Attribute = "t";
		private const String table_Attribute = "table";
		private const String tableBorderDxfId_Attribute = "tableBorderDxfId";
		private const String tableType_Attribute = "tableType";
		/// <summary>
		/// tabRatio_Attribute pairs with defaultTabRatioValue below, a uint set to 600.
		/// </summary>
		private const String tabRatio_Attribute = "tabRatio";
		private const String tabSelected_Attribute = "tabSelected";
		private const String text_Attribute = "text";
		private const String textRotation_Attribute = "textRotation";
		private const String theme_Attribute = "theme";
		private const String thickBot_Attribute = "thickBot";
		private const String thickBottom_Attribute = "thickBottom";
		private const String thickTop_Attribute = "thickTop";
		private const String timePeriod_Attribute = "timePeriod";
		private const String tint_Attribute = "tint";
		private const String tooltip_Attribute = "tooltip";
		private const String top_Attribute = "top";
		private const String topLeftCell_Attribute = "topLeftCell";
		private const String totalsRowBorderDxfId_Attribute = "totalsRowBorderDxfId";
		private const String totalsRowCellStyle_Attribute = "totalsRowCellStyle";
		private const String totalsRowCount_Attribute = "totalsRowCount";
		private const String totalsRowDxfId_Attribute = "totalsRowDxfId";
		private const String totalsRowFunction_Attribute = "totalsRowFunction";
		private const String totalsRowLabel_Attribute = "totalsRowLabel";
		private const String totalsRowShown_Attribute = "totalsRowShown";
		private const String transitionEntry_Attribute = "transitionEntry";
		private const String transitionEvaluation_Attribute = "transitionEvaluation";
		private const String type_Attribute = "type";
		private const String uiObject_Attribute = "uiObject";
		private const String uniqueCount_Attribute = "uniqueCount";
		private const String uniqueName_Attribute = "uniqueName";
		private const String updateLinks_Attribute = "updateLinks";
		private const String uri_Attribute = "uri";
		private const String useFirstPageNumber_Attribute = "useFirstPageNumber";
		private const String usePrinterDefaults_Attribute = "usePrinterDefaults";
		private const String userName_Attribute = "userName";
		private const String vbProcedure_Attribute = "vbProcedure";
		/// <summary>
		/// Public. "val" is short and is used as the attribute name on many elements. Because it
		/// has no namespace part, its value is the same whichever element carries it.
		/// </summary>
		public const String val_Attribute = "val";
		private const String valIso_Attribute = "valIso";
		private const String vertical_Attribute = "vertical";
		private const String verticalCentered_Attribute = "verticalCentered";
		private const String verticalDpi_Attribute = "verticalDpi";
		private const String view_Attribute = "view";
		private const String visibility_Attribute = "visibility";
		private const String vm_Attribute = "vm";
		private const String width_Attribute = "width";
		private const String windowHeight_Attribute = "windowHeight";
		private const String windowProtection_Attribute = "windowProtection";
		private const String windowWidth_Attribute = "windowWidth";
		private const String workbookAlgorithmName_Attribute = "workbookAlgorithmName";
		private const String workbookHashValue_Attribute = "workbookHashValue";
		private const String workbookParameter_Attribute = "workbookParameter";
		/// <summary>
		/// Public, while its neighbours workbookAlgorithmName, workbookHashValue, workbookSaltValue
		/// and workbookSpinCount are private. Changing this constant may affect other types;
		/// changing those affects only SpreadsheetMLMain.
		/// </summary>
		public const String workbookPassword_Attribute = "workbookPassword";
		private const String workbookSaltValue_Attribute = "workbookSaltValue";
		private const String workbookSpinCount_Attribute = "workbookSpinCount";
		private const String workbookViewId_Attribute = "workbookViewId";
		private const String wrapText_Attribute = "wrapText";
		private const String xfId_Attribute = "xfId";
		private const String xlm_Attribute = "xlm";
		private const String xmlDataType_Attribute = "xmlDataType";
		private const String xpath_Attribute = "xpath";
		private const String xSplit_Attribute = "xSplit";
		private const String xWindow_Attribute = "xWindow";
		private const String x14_Attribute = "x14";
		private const String year_Attribute = "year";
		private const String ySplit_Attribute = "ySplit";
		private const String yWindow_Attribute = "yWindow";
		private const String zeroHeight_Attribute = "zeroHeight";
		private const String zeroValues_Attribute = "zeroValues";
		private const String zoomScale_Attribute = "zoomScale";
		private const String zoomScaleNormal_Attribute = "zoomScaleNormal";
		private const String zoomScalePageLayoutView_Attribute = "zoomScalePageLayoutView";
		private const String zoomScaleSheetLayoutView_Attribute = "zoomScaleSheetLayoutView";
		/// <summary>
		/// This is the last attribute name in the list. New attribute constants follow the
		/// identifier-plus-_Attribute pattern, and they stay private unless another type needs to
		/// read them.
		/// </summary>
		private const String zoomToFit_Attribute = "zoomToFit";
        
        #endregion // Attribute Names

        #region Default Values

        /// <summary>
        /// Typed as ST_ConformanceClass. A const may hold an enum value because enum members are
        /// compile-time constants. The default is transitional, while every element name above is
        /// built from the strict URI. These are two separate settings, and neither is derived from
        /// the other.
        /// </summary>
        private const ST_ConformanceClass conformanceDefault = ST_ConformanceClass.transitional;

        /// <summary>
        /// Default values for a subset of the attributes, each named after an attribute constant
        /// above; for example, defaultMinimizedValue goes with minimized_Attribute. The C# type
        /// fixes the range: bool for flags, uint for counts and indexes that cannot be negative,
        /// int for window positions, double for the iteration delta, and enums for named choices.
        /// Attributes with no matching constant here, such as sqref or dxfId, have no default
        /// defined in this class.
        /// </summary>
        private const bool defaultMinimizedValue = false;
		private const bool defaultShowHorizontalScrollValue = true;
		private const bool defaultShowVerticalScrollValue = true;
		/// <summary>
		/// The enum-typed defaults, such as ST_Objects.all here and ST_CalcMode.auto and
		/// ST_RefMode.A1 below, must name an existing member of their enum type, or the class does
		/// not compile.
		/// </summary>
		private const ST_Objects defaultShowObjectsValue = ST_Objects.all;
		private const bool defaultShowSheetTabsValue = true;
		/// <summary>
		/// Held as a uint, so a negative default cannot be written here.
		/// </summary>
		private const uint defaultTabRatioValue = 600;
		private const ST_CalcMode defaultCalcModeValue = ST_CalcMode.auto;
		private const bool defaultFullCalcOnLoadValue = false;
		private const ST_RefMode defaultRefModeValue = ST_RefMode.A1;
		private const bool defaultIterateValue = false;
		private const uint defaultIterateCountValue = 100;
		/// <summary>
		/// As a double, 0.001 is stored as the nearest binary floating-point value and not exactly
		/// as one thousandth. The matching count default above is a uint.
		/// </summary>
		private const double defaultIterateDeltaValue = 0.001;
		private const bool defaultFullPrecisionValue = true;
		private const bool defaultCalcCompletedValue = true;
		private const bool defaultCalcOnSaveValue = true;
		private const bool defaultConcurrentCalcValue = true;
		private const bool defaultAutoUpdateValue = false;
		private const bool defaultChangesSavedWinValue = false;
		private const bool defaultOnlySyncValue = false;
		private const bool defaultPersonalViewValue = false;
		private const bool defaultIncludePrintSettingsValue = true;
		private const bool defaultIncludeHiddenRowColValue = true;
		private const bool defaultMaximizedValue = false;
		/// <summary>
		/// xWindow and yWindow are int, unlike the uint counts and indexes, so a negative value is
		/// representable. Both defaults are 0.
		/// </summary>
		private const int defaultXWindowValue = 0;
		private const int defaultYWindowValue = 0;
		private const bool defaultShowFormulaBarValue = true;
		private const bool defaultShowStatusbarValue = true;
		/// <summary>
		/// An enum default, ST_Comments.commIndicator. Like the other enum-typed defaults, it is
		/// checked against its enum type at compile time.
		/// </summary>
		private const ST_Comments defaultShowCommentsValue = ST_Comments.commIndicator;
		private const bool defaultHiddenValue = false;
		private const bool defaultFunctionValue = false;
		private const bool defaultVbProcedureValue = false;
		private const bool defaultXlmValue = false;
		private const bool defaultPublishToServerValue = false;
		private const bool defaultWorkbookParameterValue = false;
		private const bool defaultDate1904Value = false;
		private const bool defaultShowBorderUnselectedTablesValue = true;
		private const bool defaultFilterPrivacyValue = false;
		private const bool defaultPromptedSolutionsValue = false;
		private const bool defaultShowInkAnnotationValue = true;
		private const bool defaultBackupFileValue = false;
		private const bool defaultSaveExternalLinkValuesValue = true;
		/// <summary>
		/// ST_UpdateLinks.userSet is the default for updateLinks_Attribute. It is private, so only
		/// SpreadsheetMLMain can read it.
		/// </summary>
		private const ST_UpdateLinks defaultUpdateLinksValue = ST_UpdateLinks.userSet;
		private const bool defaultHidePivotFieldListValue = false;
		private const bool defaultShowPivotChartFilterValue = false;
		private const bool defaultAllowRefreshQueryValue = false;
		private const bool defaultPublishItemsValue = false;
		private const bool defaultCheckCompatibilityValue = false;
		private const bool defaultAutoCompressPicturesValue = true;
		private const bool defaultRefreshAllConnectionsValue = false;
		private const bool defaultLockStructureValue = false;
		private const bool defaultLockWindowsValue = false;
		private const bool defaultLockRevisionValue = false;
		/// <summary>
		/// ST_Visibility.visible is the default for visibility_Attribute.
		/// </summary>
		private const ST_Visibility defaultVisibilityValue = ST_Visibility.visible;
		/// <summary>
		/// firstSheet and activeTab both default to 0 as uint, which is the smallest value that
		/// type allows.
		/// </summary>
		private const uint defaultFirstSheetValue = 0;
		private const uint defaultActiveTabValue = 0;
		/// <summary>
		/// This is the last default. It pairs with autoFilterDateGrouping_Attribute and is true.
		/// </summary>
		private const bool defaultAutoFilterDateGroupingValue = true;

        #endregion Default Values

        #endregion

        #endregion // Constants
    }

    #endregion // SpreadsheetMLMain Class
}
