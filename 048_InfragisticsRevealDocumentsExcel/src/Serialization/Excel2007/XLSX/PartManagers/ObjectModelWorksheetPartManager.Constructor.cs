/*
 * Builds the dispatch table this worksheet part manager uses to read a worksheet XML part. The
 * private constructor resets one piece of row state, then binds each namespace-qualified element
 * name to the method that handles it. Every name gets an element-loaded handler. Container
 * elements such as autoFilter, conditionalFormatting, cfRule, sheetData, is and worksheet also get
 * a second, "End" handler through the children-loaded registration. Handlers are instance methods
 * of this partial class, static methods of ObjectModelTablePartManager, or lambdas that forward to
 * LoadBorderSideElement with extra arguments, and helper classes add the sparkline,
 * formatted-string and shape-anchor names last.
 */
using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers
{
	internal sealed partial class ObjectModelWorksheetPartManager : WorksheetPartManager
	{
		#region Constructor

		/// <summary>
		/// Being private, this constructor can only be called from inside this class, and every
		/// registration below runs each time an instance is built.
		/// </summary>
		private ObjectModelWorksheetPartManager()
		{
			// Set to -1 before any callback is registered, so any code reading this field has to
			// allow for -1 as the value it holds until a row index is stored in it.
			_firstCustomHeightRowIndex = -1;

			// Each key is a namespace URI followed by the local element name. The same local name
			// under another namespace, such as color, cfRule, dataValidation or f, is therefore a
			// separate registration with its own handler. Every registration in this constructor
			// passes true as the last argument.
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/autoFilter", LoadAutoFilterElement, true);
			// autoFilter is bound twice under one key: LoadAutoFilterElement through the
			// element-loaded hook and LoadAutoFilterEndElement through the children-loaded hook,
			// so a change to either half should be checked against the other.
			RegisterOnChildrenLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/autoFilter", LoadAutoFilterEndElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/brk", LoadBrkElement, true);
			// Cell elements are registered in scattered places: c here, and further down
			// sheetData, row, v, f and is, so the line order in this constructor does not follow
			// the XML nesting.
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/c", LoadCElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/colBreaks", LoadColBreaksElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/col", LoadColElement, true);
			// colorFilter, customFilter, customFilters, dateGroupItem, dynamicFilter, filter,
			// filterColumn, filters, iconFilter and top10 go to static handlers on
			// ObjectModelTablePartManager rather than methods of this class.
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/colorFilter", ObjectModelTablePartManager.LoadColorFilterElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/cols", LoadColsElement, true);
			// In the main namespace, conditionalFormatting and cfRule each have an element-loaded
			// and a children-loaded handler. Their inner elements formula, cfvo, color,
			// colorScale, iconSet and dataBar have element-loaded handlers only.
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/conditionalFormatting", LoadConditionalFormattingElement, true);
			RegisterOnChildrenLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/conditionalFormatting", LoadConditionalFormattingEndElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/cfRule", LoadCfRuleElement, true);
			RegisterOnChildrenLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/cfRule", LoadCfRuleEndElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/formula", LoadFormulaElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/cfvo", LoadCfvoElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/color", LoadColorElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/colorScale", LoadColorScaleElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/iconSet", LoadIconSetElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/dataBar", LoadDatabarElement, true);
			// alignment through fgColor are style element names bound one-to-one to methods of
			// this class, unlike the border side names that follow, which all funnel into
			// LoadBorderSideElement.
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/alignment", LoadAlignmentElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/border", LoadBorderElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/fill", LoadFillElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/patternFill", LoadPatternFillElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/gradientFill", LoadGradientFillElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/numFmt", LoadNumFmtElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/protection", LoadProtectionElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/font", LoadFontElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/bgColor", LoadBgColorElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/fgColor", LoadFgColorElement, true);
			// Each border side lambda wraps the matching SpreadsheetMLMain reader in a
			// ReadCT_BorderElement delegate and passes a selector for the side to fill. For
			// example, bottom is read with ReadBottomElement and targets b.Bottom.
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/bottom", p => LoadBorderSideElement(p, new ObjectModelStylesPartManager.ReadCT_BorderElement(SpreadsheetMLMain.ReadBottomElement), b => b.Bottom), true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/diagonal", p => LoadBorderSideElement(p, new ObjectModelStylesPartManager.ReadCT_BorderElement(SpreadsheetMLMain.ReadDiagonalElement), b => b.Diagonal), true);
			// end and start pass a fourth argument of ST_ConformanceClass.Strict, while left and
			// right pass ST_ConformanceClass.Transitional. Since end and right both select
			// b.Right, and start and left both select b.Left, either spelling fills the same side.
			// bottom, diagonal, horizontal, top and vertical pass no fourth argument.
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/end", 
											p => LoadBorderSideElement(p, new ObjectModelStylesPartManager.ReadCT_BorderElement(SpreadsheetMLMain.ReadEndElement), b => b.Right, ST_ConformanceClass.Strict), true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/horizontal", p => LoadBorderSideElement(p, new ObjectModelStylesPartManager.ReadCT_BorderElement(SpreadsheetMLMain.ReadHorizontalElement), b => b.Horizontal), true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/left", 
											p => LoadBorderSideElement(p, new ObjectModelStylesPartManager.ReadCT_BorderElement(SpreadsheetMLMain.ReadLeftElement), b => b.Left, ST_ConformanceClass.Transitional), true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/right", 
											p => LoadBorderSideElement(p, new ObjectModelStylesPartManager.ReadCT_BorderElement(SpreadsheetMLMain.ReadRightElement), b => b.Right, ST_ConformanceClass.Transitional), true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/start", 
											p => LoadBorderSideElement(p, new ObjectModelStylesPartManager.ReadCT_BorderElement(SpreadsheetMLMain.ReadStartElement), b => b.Left, ST_ConformanceClass.Strict), true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/top", p => LoadBorderSideElement(p, new ObjectModelStylesPartManager.ReadCT_BorderElement(SpreadsheetMLMain.ReadTopElement), b => b.Top), true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/vertical", p => LoadBorderSideElement(p, new ObjectModelStylesPartManager.ReadCT_BorderElement(SpreadsheetMLMain.ReadVerticalElement), b => b.Vertical), true);
			// From here through dxf the names are in the 2009/9 main namespace. Several share a
			// local name with main-namespace entries above, such as cfRule, iconSet, dataBar,
			// cfvo, colorScale, color and conditionalFormatting, but they go to separate handlers
			// ending in 2009.
			RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/id", LoadIdElement2009, true);
			RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/conditionalFormattings", LoadConditionalFormattingsElement2009, true);
			RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/conditionalFormatting", LoadConditionalFormattingElement2009, true);
			RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/cfRule", LoadCfRuleElement2009, true);
			RegisterOnChildrenLoadedCallback("http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/cfRule", LoadCfRuleEndElement2009, true);
			RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/iconSet", LoadIconSetElement2009, true);
			RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/dataBar", LoadDatabarElement2009, true);
			RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/cfvo", LoadCfvoElement2009, true);
			// cfvo has a children-loaded handler only in the 2009/9 namespace; the main-namespace
			// cfvo above has just its element-loaded handler.
			RegisterOnChildrenLoadedCallback("http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/cfvo", LoadCfvoEndElement2009, true);
			RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/axisColor", LoadAxisColorElement2009, true);
			RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/borderColor", LoadBorderColorElement2009, true);
			RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/fillColor", LoadFillColorElement2009, true);
			RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/negativeFillColor", LoadNegativeFillColorElement2009, true);
			RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/negativeBorderColor", LoadNegativeBorderColorElement2009, true);
			RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/cfIcon", LoadCfIconElement2009, true);
			RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/colorScale", LoadColorScaleElement2009, true);
			RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/color", LoadColorElement2009, true);
			// The element-loaded counterpart for this 2009/9 conditionalFormatting key is
			// registered further up, and the two are tied together only by the shared key, not by
			// being adjacent here.
			RegisterOnChildrenLoadedCallback("http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/conditionalFormatting", LoadConditionalFormattingEndElement2009, true);
			// dxf exists here only in the 2009/9 namespace and, like cfRule, has both an
			// element-loaded and a children-loaded handler.
			RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/dxf", LoadDxfElement2009, true);
			RegisterOnChildrenLoadedCallback("http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/dxf", LoadDxfEndElement2009, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/control", LoadControlElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/controlPr", LoadControlPrElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/controls", LoadControlsElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/customFilter", ObjectModelTablePartManager.LoadCustomFilterElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/customFilters", ObjectModelTablePartManager.LoadCustomFiltersElement, true);
			RegisterOnChildrenLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/customFilters", ObjectModelTablePartManager.LoadCustomFiltersEndElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/customSheetView", LoadCustomSheetViewElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/customSheetViews", LoadCustomSheetViewsElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/dateGroupItem", ObjectModelTablePartManager.LoadDateGroupItemElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/dataValidation", LoadDataValidationElement, true);
			RegisterOnChildrenLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/dataValidation", LoadDataValidationEndElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/dataValidations", LoadDataValidationsElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/dimension", LoadDimensionElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/drawing", LoadDrawingElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/dynamicFilter", ObjectModelTablePartManager.LoadDynamicFilterElement, true);
			// ext and extLst have only element-loaded handlers, and only under the main namespace.
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/ext", LoadExtElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/extLst", LoadExtLstElement, true);
			// f in the main namespace goes to LoadFElement, while f in the excel/2006 namespace,
			// registered near the end, goes to LoadFElement_XM.
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/f", LoadFElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/filter", ObjectModelTablePartManager.LoadFilterElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/filterColumn", ObjectModelTablePartManager.LoadFilterColumnElement, true);
			// filterColumn is split across two classes: ObjectModelTablePartManager handles the
			// element itself, while the children-loaded handler LoadFilterColumnEndElement belongs
			// to this class.
			RegisterOnChildrenLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/filterColumn", LoadFilterColumnEndElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/filters", ObjectModelTablePartManager.LoadFiltersElement, true);
			// Main-namespace formula1 and formula2 use LoadFormula1Element and
			// LoadFormula2Element, whereas their 2009/9 counterparts further down use
			// LoadFormula1_ExtElement and LoadFormula2_ExtElement.
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/formula1", LoadFormula1Element, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/formula2", LoadFormula2Element, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/headerFooter", LoadHeaderFooterElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/hyperlink", LoadHyperlinkElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/hyperlinks", LoadHyperlinksElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/iconFilter", ObjectModelTablePartManager.LoadIconFilterElement, true);
			// is has an element-loaded and a children-loaded handler, while its parent c and
			// sibling v each have only an element-loaded one.
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/is", LoadIsElement, true);
			RegisterOnChildrenLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/is", LoadIsEndElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/legacyDrawing", LoadLegacyDrawingElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/legacyDrawingHF", LoadLegacyDrawingHFElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/mergeCell", LoadMergeCellElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/mergeCells", LoadMergeCellsElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/oddFooter", LoadOddFooterElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/oddHeader", LoadOddHeaderElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/outlinePr", LoadOutlinePrElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/pageMargins", LoadPageMarginsElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/pageSetup", LoadPageSetupElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/pageSetUpPr", LoadPageSetUpPrElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/pane", LoadPaneElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/picture", LoadPictureElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/printOptions", LoadPrintOptionsElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/protectedRange", LoadProtectedRangeElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/protectedRanges", LoadProtectedRangesElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/row", LoadRowElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/rowBreaks", LoadRowBreaksElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/selection", LoadSelectionElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/sheetCalcPr", LoadSheetCalcPrElement, true);
			// sheetData has a children-loaded handler, LoadSheetDataEndElement, that no row or c
			// registration has.
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/sheetData", LoadSheetDataElement, true);
			RegisterOnChildrenLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/sheetData", LoadSheetDataEndElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/sheetFormatPr", LoadSheetFormatPrElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/sheetPr", LoadSheetPrElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/sheetProtection", LoadSheetProtectionElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/sheetView", LoadSheetViewElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/sheetViews", LoadSheetViewsElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/sortCondition", LoadSortConditionElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/sortState", LoadSortStateElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/tabColor", LoadTabColorElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/tablePart", LoadTablePartElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/tableParts", LoadTablePartsElement, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/top10", ObjectModelTablePartManager.LoadTop10Element, true);
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/v", LoadVElement, true);
			// worksheet, the root element of a worksheet part, has both an element-loaded and a
			// children-loaded handler.
			RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/worksheet", LoadWorksheetElement, true);
			RegisterOnChildrenLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/worksheet", LoadWorksheetEndElement, true);
			// The 2009/9 dataValidation, dataValidations and sortCondition keys reuse the same
			// handlers as the main-namespace names. Editing LoadDataValidationElement,
			// LoadDataValidationEndElement, LoadDataValidationsElement or LoadSortConditionElement
			// therefore changes how both namespaces are read.
			RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/dataValidation", LoadDataValidationElement, true);
			RegisterOnChildrenLoadedCallback("http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/dataValidation", LoadDataValidationEndElement, true);
			RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/dataValidations", LoadDataValidationsElement, true);
			// These two are the only formula1 and formula2 registrations that use the _Ext
			// handlers.
			RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/formula1", LoadFormula1_ExtElement, true);
			RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/formula2", LoadFormula2_ExtElement, true);
			// The 2009/9 iconFilter also reuses ObjectModelTablePartManager.LoadIconFilterElement,
			// the same handler as the main-namespace iconFilter.
			RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/iconFilter", ObjectModelTablePartManager.LoadIconFilterElement, true);
			// slicer and slicerList are registered only in the 2009/9 namespace.
			RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/slicer", LoadSlicerElement, true);
			RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/slicerList", LoadSlicerListElement, true);
			RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/sortCondition", LoadSortConditionElement, true);
			// The two excel/2006 names wrap their handlers in an explicit
			// Action<XmlPartManagerBase>. This shows that a callback can be an action taking an
			// XmlPartManagerBase, the same p that the border side lambdas pass on.
			RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/excel/2006/main/sqref", new Action<XmlPartManagerBase>(LoadSqrefElement), true);
			RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/excel/2006/main/f", new Action<XmlPartManagerBase>(LoadFElement_XM), true);

			//sparklines
			SparklinesDeserializer.RegisterElementCallbacks(this);

			// shared
			ObjectModelCommonPartHelpers.RegisterFormattedStringElementCallbacks(this);
			// Like the sparkline registration just above, this helper receives this manager and
			// adds its own element callbacks after every name registered directly in this
			// constructor.
			ObjectModelCommonPartHelpers.RegisterShapeAnchorElementCallbacks(this);
		}

		#endregion //Constructor
	}
}
