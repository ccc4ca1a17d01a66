namespace Infragistics.Reveal.Documents.OfficeOpenXml.Word.NamespaceDefinitions
{
    internal sealed partial class WordProcessingMLMain :
        Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.XmlNamespaceDefinitionBase
    {
        private const string NamespaceTransitional = "http://schemas.openxmlformats.org/wordprocessingml/2006/main";
        private const string NamespaceStrict = "http://purl.oclc.org/ooxml/wordprocessingml/main";
        private const string _NamespacePrefix = @"w";
        // m.abstractNum
        public const string abstractNum = NamespaceStrict + ("/" + "abstractNum");
        // m.adjustRightInd
        public const string adjustRightInd = NamespaceStrict + ("/" + "adjustRightInd");
        // m.aliases
        public const string aliases = NamespaceStrict + ("/" + "aliases");
        // a.autoRedefine
        public const string autoRedefine = NamespaceStrict + ("/" + "autoRedefine");
        // m.b
        public const string b = NamespaceStrict + ("/" + "b");
        // CT_Background <background>
        public const string background = NamespaceStrict + ("/" + "background");
        // a.basedOn
        public const string basedOn = NamespaceStrict + ("/" + "basedOn");
        // m.bdr
        public const string bdr = NamespaceStrict + ("/" + "bdr");
        // m.bCs
        public const string bCs = NamespaceStrict + ("/" + "bCs");
        // m.between
        public const string between = NamespaceStrict + ("/" + "between");
        // m.bidiVisual
        public const string bidiVisual = NamespaceStrict + ("/" + "bidiVisual");
        // m.body
        public const string body = NamespaceStrict + ("/" + "body");
        // m.bottom
        public const string bottom = NamespaceStrict + ("/" + "bottom");
        // CT_Empty <br>
        public const string br = NamespaceStrict + ("/" + "br");
        // m.cantSplit
        public const string cantSplit = NamespaceStrict + ("/" + "cantSplit");
        // m.caps
        public const string caps = NamespaceStrict + ("/" + "caps");
        // CT_MarkupRange <commentRangeEnd>
        public const string commentRangeEnd = NamespaceStrict + ("/" + "commentRangeEnd");
        // CT_MarkupRange <commentRangeStart>
        public const string commentRangeStart = NamespaceStrict + ("/" + "commentRangeStart");
        // m.contextualSpacing
        public const string contextualSpacing = NamespaceStrict + ("/" + "contextualSpacing");
        // CT_TrackChange <customXmlInsRangeEnd>
        public const string customXmlInsRangeEnd = NamespaceStrict + ("/" + "customXmlInsRangeEnd");
        // CT_TrackChange <customXmlInsRangeStart>
        public const string customXmlInsRangeStart = NamespaceStrict + ("/" + "customXmlInsRangeStart");
        // a.defaultTabStop
        public const string defaultTabStop = NamespaceStrict + ("/" + "defaultTabStop");
        // m.docDefaults
        public const string docDefaults = NamespaceStrict + ("/" + "docDefaults");
        // CT_Document <document>
        public const string document = NamespaceStrict + ("/" + "document");
        // m.drawing
        public const string drawing = NamespaceStrict + ("/" + "drawing");
        // m.dstrike
        public const string dstrike = NamespaceStrict + ("/" + "dstrike");
        // m.em
        public const string em = NamespaceStrict + ("/" + "em");
        // m.emboss
        public const string emboss = NamespaceStrict + ("/" + "emboss");
        // m.fldChar
        public const string fldChar = NamespaceStrict + ("/" + "fldChar");
        // CT_FramePr <framePr>
        public const string framePr = NamespaceStrict + ("/" + "framePr");
        // m.gridAfter
        public const string gridAfter = NamespaceStrict + ("/" + "gridAfter");
        // m.gridBefore
        public const string gridBefore = NamespaceStrict + ("/" + "gridBefore");
        // m.gridCol
        public const string gridCol = NamespaceStrict + ("/" + "gridCol");
        // m.gridSpan
        public const string gridSpan = NamespaceStrict + ("/" + "gridSpan");
        // CT_HdrFtr <header>
        public const string header = NamespaceStrict + ("/" + "header");
        // CT_THdrFtr <headers>
        public const string headers = NamespaceStrict + ("/" + "headers");
        // m.hidden
        public const string hidden = NamespaceStrict + ("/" + "hidden");
        // CT_OnOff <hideMark>
        public const string hideMark = NamespaceStrict + ("/" + "hideMark");
        // m.highlight
        public const string highlight = NamespaceStrict + ("/" + "highlight");
        // CT_Hyperlink <hyperlink>
        public const string hyperlink = NamespaceStrict + ("/" + "hyperlink");
        // m.i
        public const string i = NamespaceStrict + ("/" + "i");
        // m.iCs
        public const string iCs = NamespaceStrict + ("/" + "iCs");
        // m.imprint
        public const string imprint = NamespaceStrict + ("/" + "imprint");
        // CT_Ind <ind>
        public const string ind = NamespaceStrict + ("/" + "ind");
        // m.ins
        public const string ins = NamespaceStrict + ("/" + "ins");
        // m.insideH
        public const string insideH = NamespaceStrict + ("/" + "insideH");
        // m.insideV
        public const string insideV = NamespaceStrict + ("/" + "insideV");
        // CT_Text <instrText>
        public const string instrText = NamespaceStrict + ("/" + "instrText");
        // CT_OnOff <isLgl>
        public const string isLgl = NamespaceStrict + ("/" + "isLgl");
        // m.jc
        public const string jc = NamespaceStrict + ("/" + "jc");
        // m.keepLines
        public const string keepLines = NamespaceStrict + ("/" + "keepLines");
        // m.keepNext
        public const string keepNext = NamespaceStrict + ("/" + "keepNext");
        // m.kern
        public const string kern = NamespaceStrict + ("/" + "kern");
        // m.lang
        public const string lang = NamespaceStrict + ("/" + "lang");
        // m.link
        public const string link = NamespaceStrict + ("/" + "link");
        // m.locked
        public const string locked = NamespaceStrict + ("/" + "locked");
        // m.lvl
        public const string lvl = NamespaceStrict + ("/" + "lvl");
        // m.lvlJc
        public const string lvlJc = NamespaceStrict + ("/" + "lvlJc");
        // CT_NumLvl <lvlOverride>
        public const string lvlOverride = NamespaceStrict + ("/" + "lvlOverride");
        // m.lvlRestart
        public const string lvlRestart = NamespaceStrict + ("/" + "lvlRestart");
        // CT_LevelText <lvlText>
        public const string lvlText = NamespaceStrict + ("/" + "lvlText");
        // m.mirrorIndents
        public const string mirrorIndents = NamespaceStrict + ("/" + "mirrorIndents");
        // m.multiLevelType
        public const string multiLevelType = NamespaceStrict + ("/" + "multiLevelType");
        // CT_String <name>
        public const string name = NamespaceStrict + ("/" + "name");
        // m.next
        public const string next = NamespaceStrict + ("/" + "next");
        // m.noProof
        public const string noProof = NamespaceStrict + ("/" + "noProof");
        // m.noWrap
        public const string noWrap = NamespaceStrict + ("/" + "noWrap");
        // CT_Num <num>
        public const string num = NamespaceStrict + ("/" + "num");
        // CT_Numbering <numbering>
        public const string numbering = NamespaceStrict + ("/" + "numbering");
        // m.numFmt
        public const string numFmt = NamespaceStrict + ("/" + "numFmt");
        // CT_NumPr <numPr>
        public const string numPr = NamespaceStrict + ("/" + "numPr");
        // CT_String <numStyleLink>
        public const string numStyleLink = NamespaceStrict + ("/" + "numStyleLink");
        // CT_Object <object>
        public const string _object = NamespaceStrict + ("/" + "object");
        // CT_OMath <oMath>
        public const string oMath = NamespaceStrict + ("/" + "oMath");
        // m.outline
        public const string outline = NamespaceStrict + ("/" + "outline");
        // m.overflowPunct
        public const string overflowPunct = NamespaceStrict + ("/" + "overflowPunct");
        // CT_P <p>
        public const string p = NamespaceStrict + ("/" + "p");
        // m.pageBreakBefore
        public const string pageBreakBefore = NamespaceStrict + ("/" + "pageBreakBefore");
        // m.pBdr
        public const string pBdr = NamespaceStrict + ("/" + "pBdr");
        // CT_Picture <pict>
        public const string pict = NamespaceStrict + ("/" + "pict");
        // CT_SignedHpsMeasure <position>
        public const string position = NamespaceStrict + ("/" + "position");
        // CT_PPr <pPr>
        public const string pPr = NamespaceStrict + ("/" + "pPr");
        // CT_PPrDefault <pPrDefault>
        public const string pPrDefault = NamespaceStrict + ("/" + "pPrDefault");
        // m.pStyle
        public const string pStyle = NamespaceStrict + ("/" + "pStyle");
        // CT_OnOff <qFormat>
        public const string qFormat = NamespaceStrict + ("/" + "qFormat");
        // CT_R <r>
        public const string r = NamespaceStrict + ("/" + "r");
        // m.rFonts
        public const string rFonts = NamespaceStrict + ("/" + "rFonts");
        // CT_RPr <rPr>
        public const string rPr = NamespaceStrict + ("/" + "rPr");
        // CT_RPrDefault <rPrDefault>
        public const string rPrDefault = NamespaceStrict + ("/" + "rPrDefault");
        // m.rStyle
        public const string rStyle = NamespaceStrict + ("/" + "rStyle");
        // m.rtl
        public const string rtl = NamespaceStrict + ("/" + "rtl");
        // CT_SdtBlock <sdt>
        public const string sdt = NamespaceStrict + ("/" + "sdt");
        // CT_SdtContentBlock <sdtContent>
        public const string sdtContent = NamespaceStrict + ("/" + "sdtContent");
        // CT_SectPr <sectPr>
        public const string sectPr = NamespaceStrict + ("/" + "sectPr");
        // m.semiHidden
        public const string semiHidden = NamespaceStrict + ("/" + "semiHidden");
        // CT_Settings <settings>
        public const string settings = NamespaceStrict + ("/" + "settings");
        // CT_Shd <shd>
        public const string shd = NamespaceStrict + ("/" + "shd");
        // m.smallCaps
        public const string smallCaps = NamespaceStrict + ("/" + "smallCaps");
        // m.snapToGrid
        public const string snapToGrid = NamespaceStrict + ("/" + "snapToGrid");
        // m.spacing
        public const string spacing = NamespaceStrict + ("/" + "spacing");
        // m.specVanish
        public const string specVanish = NamespaceStrict + ("/" + "specVanish");
        // CT_NumLvl <startOverride>
        public const string startOverride = NamespaceStrict + ("/" + "startOverride");
        // m.strike
        public const string strike = NamespaceStrict + ("/" + "strike");
        // CT_Style <style>
        public const string style = NamespaceStrict + ("/" + "style");
        // m.styleLink
        public const string styleLink = NamespaceStrict + ("/" + "styleLink");
        // CT_Styles <styles>
        public const string styles = NamespaceStrict + ("/" + "styles");
        // CT_String <suff>
        public const string suff = NamespaceStrict + ("/" + "suff");
        // CT_OnOff <suppressAutoHyphens>
        public const string suppressAutoHyphens = NamespaceStrict + ("/" + "suppressAutoHyphens");
        // m.suppressLineNumbers
        public const string suppressLineNumbers = NamespaceStrict + ("/" + "suppressLineNumbers");
        // CT_OnOff <suppressOverlap>
        public const string suppressOverlap = NamespaceStrict + ("/" + "suppressOverlap");
        // m.szCs
        public const string szCs = NamespaceStrict + ("/" + "szCs");
        // CT_Text <t>
        public const string t = NamespaceStrict + ("/" + "t");
        // CT_Empty <tab>
        public const string tab = NamespaceStrict + ("/" + "tab");
        // m.tabs
        public const string tabs = NamespaceStrict + ("/" + "tabs");
        // CT_Tbl <tbl>
        public const string tbl = NamespaceStrict + ("/" + "tbl");
        // CT_TblBorders <tblBorders>
        public const string tblBorders = NamespaceStrict + ("/" + "tblBorders");
        // CT_TblCellMar <tblCellMar>
        public const string tblCellMar = NamespaceStrict + ("/" + "tblCellMar");
        // CT_TblWidth <tblCellSpacing>
        public const string tblCellSpacing = NamespaceStrict + ("/" + "tblCellSpacing");
        // CT_TblGrid <tblGrid>
        public const string tblGrid = NamespaceStrict + ("/" + "tblGrid");
        // m.tblInd
        public const string tblInd = NamespaceStrict + ("/" + "tblInd");
        // m.tblLayout
        public const string tblLayout = NamespaceStrict + ("/" + "tblLayout");
        // m.tblLook
        public const string tblLook = NamespaceStrict + ("/" + "tblLook");
        // m.tblOverlap
        public const string tblOverlap = NamespaceStrict + ("/" + "tblOverlap");
        // CT_TblPPr <tblpPr>
        public const string tblpPr = NamespaceStrict + ("/" + "tblpPr");
        // CT_TblPr <tblPr>
        public const string tblPr = NamespaceStrict + ("/" + "tblPr");
        // CT_TblPrEx <tblPrEx>
        public const string tblPrEx = NamespaceStrict + ("/" + "tblPrEx");
        // m.tblStyle
        public const string tblStyle = NamespaceStrict + ("/" + "tblStyle");
        // m.tblStyleColBandSize
        public const string tblStyleColBandSize = NamespaceStrict + ("/" + "tblStyleColBandSize");
        // CT_TblStylePr <tblStylePr>
        public const string tblStylePr = NamespaceStrict + ("/" + "tblStylePr");
        // m.tblStyleRowBandSize
        public const string tblStyleRowBandSize = NamespaceStrict + ("/" + "tblStyleRowBandSize");
        // CT_TblWidth <tblW>
        public const string tblW = NamespaceStrict + ("/" + "tblW");
        // CT_Tc <tc>
        public const string tc = NamespaceStrict + ("/" + "tc");
        // CT_TcBorders <tcBorders>
        public const string tcBorders = NamespaceStrict + ("/" + "tcBorders");
        // m.tcFitText
        public const string tcFitText = NamespaceStrict + ("/" + "tcFitText");
        // CT_TcMar <tcMar>
        public const string tcMar = NamespaceStrict + ("/" + "tcMar");
        // CT_TcPr <tcPr>
        public const string tcPr = NamespaceStrict + ("/" + "tcPr");
        // CT_TblWidth <tcW>
        public const string tcW = NamespaceStrict + ("/" + "tcW");
        // CT_VerticalJc <textAlignment>
        public const string textAlignment = NamespaceStrict + ("/" + "textAlignment");
        // m.textDirection
        public const string textDirection = NamespaceStrict + ("/" + "textDirection");
        // CT_Language <themeFontLang>
        public const string themeFontLang = NamespaceStrict + ("/" + "themeFontLang");
        // CT_OnOff <tl2br>
        public const string tl2br = NamespaceStrict + ("/" + "tl2br");
        // m.top
        public const string top = NamespaceStrict + ("/" + "top");
        // CT_OnOff <topLinePunct>
        public const string topLinePunct = NamespaceStrict + ("/" + "topLinePunct");
        // m.tr
        public const string tr = NamespaceStrict + ("/" + "tr");
        // CT_OnOff <tr2bl>
        public const string tr2bl = NamespaceStrict + ("/" + "tr2bl");
        // CT_TrHeight <trHeight>
        public const string trHeight = NamespaceStrict + ("/" + "trHeight");
        // CT_TrPr <trPr>
        public const string trPr = NamespaceStrict + ("/" + "trPr");
        // m.u
        public const string u = NamespaceStrict + ("/" + "u");
        // m.uiPriority
        public const string uiPriority = NamespaceStrict + ("/" + "uiPriority");
        // m.unhideWhenUsed
        public const string unhideWhenUsed = NamespaceStrict + ("/" + "unhideWhenUsed");
        // CT_VerticalJc <vAlign>
        public const string vAlign = NamespaceStrict + ("/" + "vAlign");
        // m.vanish
        public const string vanish = NamespaceStrict + ("/" + "vanish");
        // m.vertAlign
        public const string vertAlign = NamespaceStrict + ("/" + "vertAlign");
        // m.vMerge
        public const string vMerge = NamespaceStrict + ("/" + "vMerge");
        // m.wAfter
        public const string wAfter = NamespaceStrict + ("/" + "wAfter");
        // m.wBefore
        public const string wBefore = NamespaceStrict + ("/" + "wBefore");
        // m.webHidden
        public const string webHidden = NamespaceStrict + ("/" + "webHidden");
        // m.widowControl
        public const string widowControl = NamespaceStrict + ("/" + "widowControl");
        // m.wordWrap
        public const string wordWrap = NamespaceStrict + ("/" + "wordWrap");
        // a.abstractNumId
        public const string abstractNumId = NamespaceStrict + ("/" + "abstractNumId");
        // a.after
        public const string after = NamespaceStrict + ("/" + "after");
        // a.afterAutospacing
        public const string afterAutospacing = NamespaceStrict + ("/" + "afterAutospacing");
        // a.afterLines
        public const string afterLines = NamespaceStrict + ("/" + "afterLines");
        // a.anchor
        public const string anchor = NamespaceStrict + ("/" + "anchor");
        // a.anchorLock
        public const string anchorLock = NamespaceStrict + ("/" + "anchor");
        // a.ascii
        public const string ascii = NamespaceStrict + ("/" + "ascii");
        // a.asciiTheme
        public const string asciiTheme = NamespaceStrict + ("/" + "asciiTheme");
        // a.author
        public const string author = NamespaceStrict + ("/" + "author");
        // a.before
        public const string before = NamespaceStrict + ("/" + "before");
        // a.beforeAutospacing
        public const string beforeAutospacing = NamespaceStrict + ("/" + "beforeAutospacing");
        // a.beforeLines
        public const string beforeLines = NamespaceStrict + ("/" + "beforeLines");
        // a.bottomFromText
        public const string bottomFromText = NamespaceStrict + ("/" + "bottomFromText");
        // a.clear
        public const string clear = NamespaceStrict + ("/" + "clear");
        // a.conformance
        public const string conformance = NamespaceStrict + ("/" + "conformance");
        // a.conformance default value
        public const Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_ConformanceClass conformanceDefault = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_ConformanceClass.transitional;
        // a.cstheme
        public const string cstheme = NamespaceStrict + ("/" + "cstheme");
        // a.customStyle
        public const string customStyle = NamespaceStrict + ("/" + "customStyle");
        // a.date
        public const string date = NamespaceStrict + ("/" + "date");
        // a.default
        public const string _default = NamespaceStrict + ("/" + "default");
        // a.dirty
        public const string dirty = NamespaceStrict + ("/" + "dirty");
        // a.docLocation
        public const string docLocation = NamespaceStrict + ("/" + "docLocation");
        // a.dropCap
        public const string dropCap = NamespaceStrict + ("/" + "dropCap");
        // a.dxaOrig
        public const string dxaOrig = NamespaceStrict + ("/" + "dxaOrig");
        // a.dyaOrig
        public const string dyaOrig = NamespaceStrict + ("/" + "dyaOrig");
        // a.eastAsia
        public const string eastAsia = NamespaceStrict + ("/" + "eastAsia");
        // a.eastAsiaTheme
        public const string eastAsiaTheme = NamespaceStrict + ("/" + "eastAsiaTheme");
        // a.endChars
        public const string endChars = NamespaceStrict + ("/" + "endChars");
        // a.fill
        public const string fill = NamespaceStrict + ("/" + "fill");
        // a.firstColumn
        public const string firstColumn = NamespaceStrict + ("/" + "firstColumn");
        // a.firstLine
        public const string firstLine = NamespaceStrict + ("/" + "firstLine");
        // a.firstLineChars
        public const string firstLineChars = NamespaceStrict + ("/" + "firstLineChars");
        // a.firstRow
        public const string firstRow = NamespaceStrict + ("/" + "firstRow");
        // a.fldCharType
        public const string fldCharType = NamespaceStrict + ("/" + "fldCharType");
        // a.fldLock
        public const string fldLock = NamespaceStrict + ("/" + "fldLock");
        // a.format
        public const string format = NamespaceStrict + ("/" + "format");
        // a.frame
        public const string frame = NamespaceStrict + ("/" + "frame");
        // a.h
        public const string h = NamespaceStrict + ("/" + "h");
        // a.hAnchor
        public const string hAnchor = NamespaceStrict + ("/" + "hAnchor");
        // a.hanging
        public const string hanging = NamespaceStrict + ("/" + "hanging");
        // a.hangingChars
        public const string hangingChars = NamespaceStrict + ("/" + "hangingChars");
        // a.hAnsi
        public const string hAnsi = NamespaceStrict + ("/" + "hAnsi");
        // a.hAnsiTheme
        public const string hAnsiTheme = NamespaceStrict + ("/" + "hAnsiTheme");
        // a.hint
        public const string hint = NamespaceStrict + ("/" + "hint");
        // a.history
        public const string history = NamespaceStrict + ("/" + "history");
        // a.horzAnchor
        public const string horzAnchor = NamespaceStrict + ("/" + "horzAnchor");
        // a.hRule
        public const string hRule = NamespaceStrict + ("/" + "hRule");
        // a.hSpace
        public const string hSpace = NamespaceStrict + ("/" + "hSpace");
        // a.id
        public const string id = NamespaceStrict + ("/" + "id");
        // a.lastColumn
        public const string lastColumn = NamespaceStrict + ("/" + "lastColumn");
        // a.lastRow
        public const string lastRow = NamespaceStrict + ("/" + "lastRow");
        // a.leader
        public const string leader = NamespaceStrict + ("/" + "leader");
        // a.left
        public const string left = NamespaceStrict + ("/" + "left");
        // a.leftChars
        public const string leftChars = NamespaceStrict + ("/" + "leftChars");
        // a.leftFromText
        public const string leftFromText = NamespaceStrict + ("/" + "leftFromText");
        // a.line
        public const string line = NamespaceStrict + ("/" + "line");
        // a.lineRule
        public const string lineRule = NamespaceStrict + ("/" + "lineRule");
        // a.lines
        public const string lines = NamespaceStrict + ("/" + "lines");
        // a.noHBand
        public const string noHBand = NamespaceStrict + ("/" + "noHBand");
        // a.noVBand
        public const string noVBand = NamespaceStrict + ("/" + "noVBand");
        // a.null
        public const string _null = NamespaceStrict + ("/" + "null");
        // a.pos
        public const string pos = NamespaceStrict + ("/" + "pos");
        // a.right
        public const string right = NamespaceStrict + ("/" + "right");
        // a.rightChars
        public const string rightChars = NamespaceStrict + ("/" + "rightChars");
        // a.rightFromText
        public const string rightFromText = NamespaceStrict + ("/" + "rightFromText");
        // a.rsidDel
        public const string rsidDel = NamespaceStrict + ("/" + "rsidDel");
        // a.rsidP
        public const string rsidP = NamespaceStrict + ("/" + "rsidP");
        // a.rsidR
        public const string rsidR = NamespaceStrict + ("/" + "rsidR");
        // a.rsidRDefault
        public const string rsidRDefault = NamespaceStrict + ("/" + "rsidRDefault");
        // a.rsidRPr
        public const string rsidRPr = NamespaceStrict + ("/" + "rsidRPr");
        // a.rsidTr
        public const string rsidTr = NamespaceStrict + ("/" + "rsidTr");
        // a.space
        public const string space = NamespaceStrict + ("/" + "space");
        // a.startChars
        public const string startChars = NamespaceStrict + ("/" + "startChars");
        // a.styleId
        public const string styleId = NamespaceStrict + ("/" + "styleId");
        // a.tblpX
        public const string tblpX = NamespaceStrict + ("/" + "tblpX");
        // a.tblpXSpec
        public const string tblpXSpec = NamespaceStrict + ("/" + "tblpXSpec");
        // a.tblpY
        public const string tblpY = NamespaceStrict + ("/" + "tblpY");
        // a.tblpYSpec
        public const string tblpYSpec = NamespaceStrict + ("/" + "tblpYSpec");
        // a.tentative
        public const string tentative = NamespaceStrict + ("/" + "tentative");
        // a.tgtFrame
        public const string tgtFrame = NamespaceStrict + ("/" + "tgtFrame");
        // a.themeColor
        public const string themeColor = NamespaceStrict + ("/" + "themeColor");
        // a.themeFill
        public const string themeFill = NamespaceStrict + ("/" + "themeFill");
        // a.themeFillShade
        public const string themeFillShade = NamespaceStrict + ("/" + "themeFillShade");
        // a.themeFillTint
        public const string themeFillTint = NamespaceStrict + ("/" + "themeFillTint");
        // a.themeShade
        public const string themeShade = NamespaceStrict + ("/" + "themeShade");
        // a.themeTint
        public const string themeTint = NamespaceStrict + ("/" + "themeTint");
        // a.tooltip
        public const string tooltip = NamespaceStrict + ("/" + "tooltip");
        // a.topFromText
        public const string topFromText = NamespaceStrict + ("/" + "topFromText");
        // a.tplc
        public const string tplc = NamespaceStrict + ("/" + "tplc");
        // a.type
        public const string type = NamespaceStrict + ("/" + "type");
        // a.val
        public const string val = NamespaceStrict + ("/" + "val");
        // a.vAnchor
        public const string vAnchor = NamespaceStrict + ("/" + "vAnchor");
        // a.vertAnchor
        public const string vertAnchor = NamespaceStrict + ("/" + "vertAnchor");
        // a.vSpace
        public const string vSpace = NamespaceStrict + ("/" + "vSpace");
        // a.wrap
        public const string wrap = NamespaceStrict + ("/" + "wrap");
        // a.x
        public const string x = NamespaceStrict + ("/" + "x");
        // a.xAlign
        public const string xAlign = NamespaceStrict + ("/" + "xAlign");
        // a.y
        public const string y = NamespaceStrict + ("/" + "y");
        // a.yAlign
        public const string yAlign = NamespaceStrict + ("/" + "yAlign");
        // CT_OnOff <bidi>
        public const string bidi = NamespaceStrict + ("/" + "bidi");
        // CT_Color <color>
        public const string color = NamespaceStrict + ("/" + "color");
        // m.cs
        public const string cs = NamespaceStrict + ("/" + "cs");
        // a.end
        public const string end = NamespaceStrict + ("/" + "end");
        // m.ilvl
        public const string ilvl = NamespaceStrict + ("/" + "ilvl");
        // m.numId
        public const string numId = NamespaceStrict + ("/" + "numId");
        // m.shadow
        public const string shadow = NamespaceStrict + ("/" + "shadow");
        // a.start
        public const string start = NamespaceStrict + ("/" + "start");
        // m.sz
        public const string sz = NamespaceStrict + ("/" + "sz");
        // a.w
        public const string w = NamespaceStrict + ("/" + "w");

        private WordProcessingMLMain() { }

        public override string GetNamespaceUri(Core.ST_ConformanceClass conformance)
        {
            switch (conformance)
            {
                case Core.ST_ConformanceClass.transitional:
                    return WordProcessingMLMain.NamespaceTransitional;
                case Core.ST_ConformanceClass.strict:
                    return WordProcessingMLMain.NamespaceStrict;
                default:
                    return WordProcessingMLMain.NamespaceTransitional;
            }
        }
        public override string NamespacePrefix { get { return _NamespacePrefix; } }
        
        // utilities
        private static string GetST_JcTableText(Core.PartManagers.XmlPartManagerBase partManager, ST_JcTable value)
        {
            switch (value)
            {
                case ST_JcTable.start:
                    if (partManager.DocumentManager.Conformance == Core.ST_ConformanceClass.transitional)
                        return "left";
                    else
                        return value.ToString();
                case ST_JcTable.end:
                    if (partManager.DocumentManager.Conformance == Core.ST_ConformanceClass.transitional)
                        return "right";
                    else
                        return value.ToString();
                default:
                    return value.ToString();
            }
        }
        private static ST_JcTable ParseST_JcTableText(string value, ST_JcTable defaultValue, Core.PartManagers.XmlPartManagerBase partManager)
        {
            if (string.IsNullOrEmpty(value))
                return defaultValue;
            switch (value)
            {
                case "center": // CT_JcTable.center in transitional and strict
                    return ST_JcTable.center;
                case "left": // CT_JcTable.start in transitional only aka CT_JcEnd.left
                    return ST_JcTable.start;
                case "start": // CT_JcTable.start in strict only
                    return ST_JcTable.start;
                case "right": // CT_JcTable.end in transitional only aka CT_JcEnd.right
                    return ST_JcTable.end;
                case "end": // CT_JcTable.end in strict only
                    return ST_JcTable.end;
                default:
                    return defaultValue;
            }
        }
        private static string GetST_JcText(Core.PartManagers.XmlPartManagerBase partManager, ST_Jc value)
        {
            switch (value)
            {
                case ST_Jc.end:
                    if (partManager.DocumentManager.Conformance == Core.ST_ConformanceClass.transitional)
                        return "right";
                    else
                        return value.ToString();
                case ST_Jc.start:
                    if (partManager.DocumentManager.Conformance == Core.ST_ConformanceClass.transitional)
                        return "left";
                    else
                        return value.ToString();
                default:
                    return value.ToString();
            }
        }
        private static ST_Jc ParseST_JcText(string value, ST_Jc defaultValue, Core.PartManagers.XmlPartManagerBase partManager)
        {
            if (string.IsNullOrEmpty(value))
                return defaultValue;
            switch (value)
            {
                case "both": // CT_Jc.both in transitional and strict
                    return ST_Jc.both;
                case "center": // CT_Jc.center in transitional and strict
                    return ST_Jc.center;
                case "distribute": // CT_Jc.distribute in transitional and strict
                    return ST_Jc.distribute;
                case "mediumKashida": // CT_Jc.mediumKashida in transitional and strict
                    return ST_Jc.mediumKashida;
                case "numTab": // CT_Jc.numTab in transitional and strict
                    return ST_Jc.numTab;
                case "highKashida": // CT_Jc.highKashida in transitional only
                    return ST_Jc.highKashida;
                case "lowKashida": // CT_Jc.lowKashida in transitional only
                    return ST_Jc.lowKashida;
                case "thaiDistribute": // CT_Jc.thaiDistribute in transitional only
                    return ST_Jc.thaiDistribute;
                case "left": // CT_Jc.start in transitional only aka CT_JcEnd.left
                    return ST_Jc.start;
                case "start": // CT_Jc.start in strict only
                    return ST_Jc.start;
                case "right": // CT_Jc.end in transitional only aka CT_JcEnd.right
                    return ST_Jc.end;
                case "end": // CT_Jc.end in strict only
                    return ST_Jc.end;
                default:
                    return defaultValue;
            }
        }
        private static string GetST_TabJcText(Core.PartManagers.XmlPartManagerBase partManager, ST_TabJc value)
        {
            switch (value)
            {
                case ST_TabJc.start:
                    if (partManager.DocumentManager.Conformance == Core.ST_ConformanceClass.transitional)
                        return "left";
                    else
                        return value.ToString();
                case ST_TabJc.end:
                    if (partManager.DocumentManager.Conformance == Core.ST_ConformanceClass.transitional)
                        return "right";
                    else
                        return value.ToString();
                case ST_TabJc._decimal: // CT_JcEnd.decimal
                    return "decimal";
                default:
                    return value.ToString();
            }
        }
    }
}
