/*
 * Gathers attribute names as string constants, so reading and writing code can compare and emit
 * names without repeating literals. Each constant's text matches its identifier exactly, minus any
 * @, and the entries run in alphabetical order ignoring case. The class holds no state or methods;
 * because the fields are const, each use receives the literal at compile time. Some names here,
 * such as operator and val, also exist in SMLAttributes, but CT_CustomFilter switches on the
 * SMLAttributes fields, not these.
 */
using System.Diagnostics.CodeAnalysis;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
	#region SML2009Attributes

	/// <summary>
	/// Used only through its constants, referred to as SML2009Attributes plus the field name; no
	/// member needs an instance, though nothing prevents one being created.
	/// </summary>
	internal class SML2009Attributes
	{
        /// <summary>
        /// New names go in their alphabetical slot, compared without regard to case; for example
        /// lockedPosition sits before lockText, which plain ordinal order would reverse because 'T'
        /// sorts before 'e'.
        /// </summary>
        internal const string aboveAverage = "aboveAverage";

        internal const string accuracyVersion = "accuracyVersion";

        internal const string activePresent = "activePresent";

        internal const string advise = "advise";

        internal const string algorithmName = "algorithmName";

        internal const string allocationMethod = "allocationMethod";

        internal const string allowBlank = "allowBlank";

        internal const string altText = "altText";

        internal const string altTextSummary = "altTextSummary";

        /// <summary>
        /// The @ marks a verbatim identifier, letting keyword-like names such as and, checked,
        /// operator and ref serve as field names; the string value itself holds no @.
        /// </summary>
        internal const string @and = "and";

        internal const string autoApply = "autoApply";

        internal const string axisPosition = "axisPosition";

        internal const string border = "border";

        internal const string bottom = "bottom";

        /// <summary>
        /// Its value is the single letter itself; d, n, s, u and x follow the same pattern.
        /// </summary>
        internal const string c = "c";

        internal const string cache = "cache";

        internal const string calculatedColumn = "calculatedColumn";

        internal const string calculatedMembersInFilters = "calculatedMembersInFilters";

        internal const string caption = "caption";

        /// <summary>
        /// checked is a C# keyword, so the @ is required here, unlike on a plain name.
        /// </summary>
        internal const string @checked = "checked";

        internal const string colored = "colored";

        internal const string columnCount = "columnCount";

        internal const string count = "count";

        internal const string crossFilter = "crossFilter";

        internal const string culture = "culture";

        internal const string custom = "custom";

        internal const string customList = "customList";

        internal const string customListSort = "customListSort";

        internal const string d = "d";

        internal const string dateAxis = "dateAxis";

        internal const string defaultImageDpi = "defaultImageDpi";

        internal const string defaultSlicerStyle = "defaultSlicerStyle";

        internal const string descending = "descending";

        internal const string direction = "direction";

        internal const string disablePrompts = "disablePrompts";

        internal const string discardImageEditData = "discardImageEditData";

        internal const string displayEmptyCellsAs = "displayEmptyCellsAs";

        internal const string displayFolder = "displayFolder";

        internal const string displayHidden = "displayHidden";

        internal const string displayXAxis = "displayXAxis";

        internal const string dropLines = "dropLines";

        internal const string dropStyle = "dropStyle";

        internal const string dx = "dx";

        internal const string dxfId = "dxfId";

        internal const string dynamicSet = "dynamicSet";

        internal const string editVal = "editVal";

        internal const string embeddedDataId = "embeddedDataId";

        internal const string emptyCellReference = "emptyCellReference";

        internal const string enableEdit = "enableEdit";

        internal const string equalAverage = "equalAverage";

        internal const string error = "error";

        internal const string errorStyle = "errorStyle";

        internal const string errorTitle = "errorTitle";

        internal const string evalError = "evalError";

        internal const string fillDownLabels = "fillDownLabels";

        internal const string fillDownLabelsDefault = "fillDownLabelsDefault";

        internal const string first = "first";

        internal const string firstButton = "firstButton";

        internal const string flattenHierarchies = "flattenHierarchies";

        internal const string fmlaGroup = "fmlaGroup";

        internal const string fmlaLink = "fmlaLink";

        internal const string fmlaRange = "fmlaRange";

        internal const string fmlaTxbx = "fmlaTxbx";

        /// <summary>
        /// formula is a prefix of formulaRange, so matching must compare whole names, not starts,
        /// to tell them apart.
        /// </summary>
        internal const string formula = "formula";

        internal const string formulaRange = "formulaRange";

        internal const string gradient = "gradient";

        internal const string gte = "gte";

        internal const string hashValue = "hashValue";

        internal const string hideValuesRow = "hideValuesRow";

        internal const string hierarchizeDistinct = "hierarchizeDistinct";

        internal const string hierarchy = "hierarchy";

        internal const string hierarchyName = "hierarchyName";

        internal const string high = "high";

        internal const string horiz = "horiz";

        internal const string icon = "icon";

        internal const string iconId = "iconId";

        internal const string iconSet = "iconSet";

        internal const string id = "id";

        internal const string ignore = "ignore";

        internal const string imeMode = "imeMode";

        internal const string inc = "inc";

        internal const string justLastX = "justLastX";

        internal const string last = "last";

        internal const string level = "level";

        internal const string lineWeight = "lineWeight";

        internal const string listDataValidation = "listDataValidation";

        internal const string lockedPosition = "lockedPosition";

        internal const string lockText = "lockText";

        internal const string low = "low";

        internal const string manualMax = "manualMax";

        internal const string manualMin = "manualMin";

        internal const string markers = "markers";

        internal const string max = "max";

        internal const string maxAxisType = "maxAxisType";

        internal const string maxLength = "maxLength";

        internal const string mdxLong = "mdxLong";

        internal const string measuresSet = "measuresSet";

        internal const string min = "min";

        internal const string minAxisType = "minAxisType";

        internal const string minLength = "minLength";

        internal const string multiLine = "multiLine";

        internal const string multiSel = "multiSel";

        internal const string n = "n";

        internal const string name = "name";

        internal const string nd = "nd";

        internal const string negative = "negative";

        /// <summary>
        /// Names are stored with exact casing because XML attribute names are case-sensitive; a
        /// comparison against this text will not match a differently cased spelling.
        /// </summary>
        internal const string negativeBarBorderColorSameAsPositive = "negativeBarBorderColorSameAsPositive";

        internal const string negativeBarColorSameAsPositive = "negativeBarColorSameAsPositive";

        internal const string noThreeD = "noThreeD";

        /// <summary>
        /// Distinct from noThreeD above; a comparison against "noThreeD" will not match this one.
        /// </summary>
        internal const string noThreeD2 = "noThreeD2";

        internal const string numberStoredAsText = "numberStoredAsText";

        internal const string objectType = "objectType";

        /// <summary>
        /// operator is a C# keyword, hence the @; CT_CustomFilter compares against
        /// SMLAttributes.@operator instead, which is a separate field with the same text.
        /// </summary>
        internal const string @operator = "operator";

        internal const string page = "page";

        internal const string password = "password";

        internal const string passwordEdit = "passwordEdit";

        internal const string percent = "percent";

        internal const string pivot = "pivot";

        internal const string pivotCacheId = "pivotCacheId";

        internal const string pivotShowAs = "pivotShowAs";

        internal const string preferPic = "preferPic";

        internal const string priority = "priority";

        internal const string prompt = "prompt";

        internal const string promptTitle = "promptTitle";

        internal const string rank = "rank";

        /// <summary>
        /// Holds just the text ref; Excel2006Elements.@ref is a different constant containing a
        /// full URI.
        /// </summary>
        internal const string @ref = "ref";

        internal const string reverse = "reverse";

        internal const string rightToLeft = "rightToLeft";

        internal const string rowCount = "rowCount";

        internal const string rowHeight = "rowHeight";

        internal const string s = "s";

        internal const string saltValue = "saltValue";

        internal const string scope = "scope";

        internal const string securityDescriptor = "securityDescriptor";

        internal const string sel = "sel";

        /// <summary>
        /// Spelled all in lower case, unlike camel-cased neighbours such as showCaption; the casing
        /// must stay as written to match.
        /// </summary>
        internal const string seltype = "seltype";

        internal const string showCaption = "showCaption";

        internal const string showDropDown = "showDropDown";

        internal const string showErrorMessage = "showErrorMessage";

        internal const string showInputMessage = "showInputMessage";

        internal const string showMissing = "showMissing";

        internal const string showValue = "showValue";

        internal const string slicerData = "slicerData";

        internal const string sortBy = "sortBy";

        internal const string sortOrder = "sortOrder";

        internal const string sourceCaption = "sourceCaption";

        internal const string sourceField = "sourceField";

        internal const string sourceName = "sourceName";

        internal const string spinCount = "spinCount";

        internal const string startItem = "startItem";

        internal const string stdDev = "stdDev";

        internal const string stopIfTrue = "stopIfTrue";

        internal const string style = "style";

        internal const string supportAddCalcMems = "supportAddCalcMems";

        internal const string supportSubqueryCalcMem = "supportSubqueryCalcMem";

        internal const string supportSubqueryNonVisual = "supportSubqueryNonVisual";

        internal const string tabId = "tabId";

        internal const string text = "text";

        internal const string textHAlign = "textHAlign";

        internal const string textVAlign = "textVAlign";

        internal const string timePeriod = "timePeriod";

        internal const string twoDigitTextYear = "twoDigitTextYear";

        internal const string type = "type";

        internal const string u = "u";

        internal const string uniqueName = "uniqueName";

        internal const string unlockedFormula = "unlockedFormula";

        /// <summary>
        /// CT_CustomFilter.Read and Write use SMLAttributes.val, so changing this value does not
        /// affect them.
        /// </summary>
        internal const string val = "val";

        internal const string verticalBar = "verticalBar";

        internal const string visualTotalsForSets = "visualTotalsForSets";

        internal const string weightExpression = "weightExpression";

        internal const string widthMin = "widthMin";

        /// <summary>
        /// x, xWindow and yWindow are compared as whole strings, so the lone x never matches
        /// xWindow.
        /// </summary>
        internal const string x = "x";

        internal const string xWindow = "xWindow";

        /// <summary>
        /// Last in the sorted order, so a name beginning with a later letter goes after this line.
        /// </summary>
        internal const string yWindow = "yWindow";
    }

	#endregion //SML2009Attributes
}
