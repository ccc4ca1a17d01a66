/*
 * Registers element handlers for chart XML parts on an ObjectModelChartPartManager, so that while
 * the manager reads a chart part each recognised element is routed to a loader method of this
 * partial class. Each key is one of four namespace constants joined to an element's local name.
 * The same local name can therefore sit in two namespaces, such as pt, extLst, ext, layout or f,
 * and map to two separate handlers. Nearly every registration is an element-loaded callback. The
 * ChartML chartSpace element alone also gets a children-loaded callback, giving it a start handler
 * and an end handler.
 */
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
    internal partial class ChartDeserializer
    {
        #region Constants

        /// <summary>
        /// Key prefix used only for the ChartEx chartSpace key, which goes to
        /// LoadChartSpace_ChartEx. Every prefix here ends in a slash, so plain string concatenation
        /// yields a full key. For example, ChartExNamespace + "chartSpace" and ChartMLNamespace +
        /// "chartSpace" are two different strings with the same local name at the end. Changing a
        /// prefix changes every key built from it at once.
        /// </summary>
        private const string ChartExNamespace = "http://schemas.microsoft.com/office/drawing/2014/chartex/";
        /// <summary>
        /// ChartML prefix, used by most of the keys in the method, for chart structure such as
        /// chart, plotArea, ser and the axis elements. Like DrawingMLMainNamespace it is written in
        /// the ooxml Strict-form URI. An element only lines up with a key here if its namespace
        /// string and local name together equal the concatenation exactly.
        /// </summary>
        private const string ChartMLNamespace = "http://purl.oclc.org/ooxml/drawingml/chart/";
        /// <summary>
        /// DrawingML main prefix for the text, color, fill, line, effect, 3D and geometry elements
        /// registered below. Every local name under this prefix has to differ from the others under
        /// it, because a repeated local name would produce the very same key string.
        /// </summary>
        private const string DrawingMLMainNamespace = "http://purl.oclc.org/ooxml/drawingml/main/";
        /// <summary>
        /// Prefix for the six Chart2012 keys registered at the end of the method. Four of their
        /// local names (showLeaderLines, leaderLines, layout, f) also appear under
        /// ChartMLNamespace, and only this prefix keeps the two sets of keys apart.
        /// </summary>
        private const string Chart2012Namespace = "http://schemas.microsoft.com/office/drawing/2012/chart/";

        #endregion//Constants

        #region Methods

        #region Public Methods

        #region RegisterElementCallbacks

        /// <summary>
        /// Adds the whole handler table to pm in one pass and returns nothing. The handlers are
        /// passed as method groups from a static method, so each one is a static method of
        /// ChartDeserializer and no delegate carries an instance. Any state the loaders share has
        /// to reach them through their parameters or static members. Nothing here checks pm for
        /// null. Every registration passes the same literal true as its third argument, so no key
        /// is set up differently from another in that respect.
        /// </summary>
        public static void RegisterElementCallbacks(ObjectModelChartPartManager pm)
        {
            
            // The ChartEx chartSpace key gets only an element-loaded handler and no end handler,
            // unlike the ChartML chartSpace key that follows. Both keys end in chartSpace, so
            // which root handler runs depends only on the element's namespace:
            // LoadChartSpace_ChartEx for the ChartEx form and LoadChartSpace for the ChartML form.
            pm.RegisterOnElementLoadedCallback(ChartExNamespace + "chartSpace", LoadChartSpace_ChartEx, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "chartSpace", LoadChartSpace, true);
            // The same ChartML chartSpace key is registered a second time, through
            // RegisterOnChildrenLoadedCallback, to LoadChartSpace_End. It is the only key in the
            // method with such a registration. Work that has to wait until the nested chart
            // content has been handled has this pair as its one hook in the table.
            pm.RegisterOnChildrenLoadedCallback(ChartMLNamespace + "chartSpace", LoadChartSpace_End, true);
            // Top-level ChartML settings from date1904 through userShapes each get a single
            // handler of the matching name. Every one of them is keyed on ChartMLNamespace, so no
            // DrawingML element of the same local name can reach these handlers.
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "date1904", LoadDate1904, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "lang", LoadLang, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "roundedCorners", LoadRoundedCorners, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "style", LoadStyle, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "clrMapOvr", LoadClrMapOvr, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "pivotSource", LoadPivotSource, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "protection", LoadProtection, true);
            // The chart key and the chartSpace key differ in their local names, so LoadChart
            // handles the nested chart element and is never invoked for the root element.
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "chart", LoadChart, true);
            // spPr and txPr are each registered once under ChartMLNamespace. The one handler
            // therefore serves them wherever they appear among chart elements: title, legend,
            // axes, series, walls and so on. The key alone does not tell the handler which parent
            // element it belongs to.
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "spPr", LoadSpPr, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "txPr", LoadTxPr, true); 
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "externalData", LoadExternalData, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "printSettings", LoadPrintSettings, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "userShapes", LoadUserShapes, true);
            // extLst is registered under both ChartMLNamespace and DrawingMLMainNamespace. The
            // _Chart and _DML suffixes on the handler names record which prefix each one serves:
            // ChartMLNamespace + "extLst" goes to LoadExtLst_Chart, and DrawingMLMainNamespace +
            // "extLst" goes to LoadExtLst_DML.
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "extLst", LoadExtLst_Chart, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "extLst", LoadExtLst_DML, true);
            // Only the DrawingML ext key is registered here. The ChartML ext key is registered at
            // the end of the list, to LoadExt_Chart, so the two ext handlers are split by prefix
            // just as the extLst pair is.
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "ext", LoadExt_DML, true);
            // name, fmtId, chartObject, data, formatting, selection and userInterface are plain
            // ChartML keys. Each has exactly one handler, named after its local name.
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "name", LoadName, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "fmtId", LoadFmtId, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "chartObject", LoadChartObject, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "data", LoadData, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "formatting", LoadFormatting, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "selection", LoadSelection, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "userInterface", LoadUserInterface, true);
            // Elements found inside chart, from title through showDLblsOverMax, are registered one
            // by one. The wall keys floor, sideWall and backWall are three separate keys with
            // three separate handlers, even though they sit side by side.
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "title", LoadTitle, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "autoTitleDeleted", LoadAutoTitleDeleted, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "pivotFmts", LoadPivotFmts, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "view3D", LoadView3D, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "floor", LoadFloor, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "sideWall", LoadSideWall, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "backWall", LoadBackWall, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "plotArea", LoadPlotArea, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "legend", LoadLegend, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "plotVisOnly", LoadPlotVisOnly, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "dispBlanksAs", LoadDispBlanksAs, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "showDLblsOverMax", LoadShowDLblsOverMax, true);
            // Text and reference keys. tx, layout, f and the rest here carry the ChartML prefix.
            // The Chart2012 layout and f keys at the end of the method go to LoadLayout_Chart2012
            // and LoadF_Chart2012 instead, so LoadLayout and LoadF only ever see the ChartML
            // forms.
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "tx", LoadTx, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "layout", LoadLayout, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "overlay", LoadOverlay, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "strRef", LoadStrRef, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "rich", LoadRich, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "f", LoadF, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "strCache", LoadStrCache, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "ptCount", LoadPtCount, true);
            // ChartMLNamespace + "pt" goes to LoadPt_Chart, while DrawingMLMainNamespace + "pt"
            // further down goes to LoadPt_DML. The two keys differ only in their prefix. The
            // suffix on the handler name is what tells a reader which of the two forms a handler
            // serves.
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "pt", LoadPt_Chart, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "v", LoadV, true);
            // DrawingML text-body keys begin here: bodyPr, lstStyle and p, followed by the
            // text-fit and 3D keys. They share DrawingMLMainNamespace with the color, fill, line
            // and geometry keys below.
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "bodyPr", LoadBodyPr, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "lstStyle", LoadLstStyle, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "p", LoadP, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "prstTxWarp", LoadPrstTxWarp, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "noAutofit", LoadNoAutofit, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "normAutofit", LoadNormAutofit, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "spAutoFit", LoadSpAutoFit, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "scene3d", LoadScene3d, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "sp3d", LoadSp3d, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "flatTx", LoadFlatTx, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "avLst", LoadAvLst, true);
            // gd is keyed separately from gdLst, which is registered with the geometry keys
            // further down. A gd element reaches LoadGd on its own rather than through LoadGdLst.
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "gd", LoadGd, true);          
            // camera, lightRig, backdrop, rot, anchor, norm and up follow scene3d, and the bevel
            // and contour keys follow sp3d. Each is its own key. The DrawingML rot key is distinct
            // from the ChartML rotX and rotY keys registered further down.
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "camera", LoadCamera, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "lightRig", LoadLightRig, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "backdrop", LoadBackdrop, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "rot", LoadRot, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "anchor", LoadAnchor, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "norm", LoadNorm, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "up", LoadUp, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "bevelT", LoadBevelT, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "bevelB", LoadBevelB, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "extrusionClr", LoadExtrusionClr, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "contourClr", LoadContourClr, true);
            // The six color keys, scrgbClr through prstClr, each have their own handler. The
            // entries after them, tint through invGamma, are registered as keys of their own as
            // well. A color element and each of its child elements are therefore dispatched one at
            // a time, not handed over as one unit.
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "scrgbClr", LoadScrgbClr, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "srgbClr", LoadSrgbClr, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "hslClr", LoadHslClr, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "sysClr", LoadSysClr, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "schemeClr", LoadSchemeClr, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "prstClr", LoadPrstClr, true);
            // Each of these local names is its own key with its own handler, including the plain,
            // Off and Mod variants such as red, redOff and redMod. No two of them share a handler.
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "tint", LoadTint, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "shade", LoadShade, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "comp", LoadComp, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "inv", LoadInv, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "gray", LoadGray, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "alpha", LoadAlpha, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "alphaOff", LoadAlphaOff, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "alphaMod", LoadAlphaMod, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "hue", LoadHue, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "hueOff", LoadHueOff, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "hueMod", LoadHueMod, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "sat", LoadSat, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "satOff", LoadSatOff, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "satMod", LoadSatMod, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "lum", LoadLum, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "lumOff", LoadLumOff, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "lumMod", LoadLumMod, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "red", LoadRed, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "redOff", LoadRedOff, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "redMod", LoadRedMod, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "green", LoadGreen, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "greenOff", LoadGreenOff, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "greenMod", LoadGreenMod, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "blue", LoadBlue, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "blueOff", LoadBlueOff, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "blueMod", LoadBlueMod, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "gamma", LoadGamma, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "invGamma", LoadInvGamma, true);
            // defPPr and lvl1pPr through lvl9pPr are ten separate keys, each with its own handler.
            // The level keys are written out one per line, not built in a loop, so a further level
            // would need a line of its own.
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "defPPr", LoadDefPPr, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "lvl1pPr", LoadLvl1pPr, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "lvl2pPr", LoadLvl2pPr, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "lvl3pPr", LoadLvl3pPr, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "lvl4pPr", LoadLvl4pPr, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "lvl5pPr", LoadLvl5pPr, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "lvl6pPr", LoadLvl6pPr, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "lvl7pPr", LoadLvl7pPr, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "lvl8pPr", LoadLvl8pPr, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "lvl9pPr", LoadLvl9pPr, true);
            // lnSpc, spcBef and spcAft are keyed here, while spcPct and spcPts are keyed after
            // defRPr. Each of the five reaches a different handler.
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "lnSpc", LoadLnSpc, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "spcBef", LoadSpcBef, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "spcAft", LoadSpcAft, true);
            // The Tx and explicit bullet variants are registered separately: buClrTx and buClr,
            // buSzTx with buSzPct and buSzPts, buFontTx and buFont. Each variant reaches its own
            // handler.
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "buClrTx", LoadBuClrTx, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "buClr", LoadBuClr, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "buSzTx", LoadBuSzTx, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "buSzPct", LoadBuSzPct, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "buSzPts", LoadBuSzPts, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "buFontTx", LoadBuFontTx, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "buFont", LoadBuFont, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "buNone", LoadBuNone, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "buAutoNum", LoadBuAutoNum, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "buChar", LoadBuChar, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "buBlip", LoadBuBlip, true);
            // tabLst and the tab key, registered further down, are distinct keys. A tab element
            // goes to LoadTab whether or not it sits inside a tabLst.
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "tabLst", LoadTabLst, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "defRPr", LoadDefRPr, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "spcPct", LoadSpcPct, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "spcPts", LoadSpcPts, true);
            // blip and the keys from alphaBiLevel to softEdge are registered individually. Each of
            // these elements reaches its own handler by its local name, rather than being read as
            // a unit through LoadBlip.
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "blip", LoadBlip, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "alphaBiLevel", LoadAlphaBiLevel, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "alphaCeiling", LoadAlphaCeiling, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "alphaFloor", LoadAlphaFloor, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "alphaInv", LoadAlphaInv, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "alphaModFix", LoadAlphaModFix, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "alphaRepl", LoadAlphaRepl, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "biLevel", LoadBiLevel, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "blur", LoadBlur, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "clrChange", LoadClrChange, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "clrRepl", LoadClrRepl, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "duotone", LoadDuotone, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "fillOverlay", LoadFillOverlay, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "grayscl", LoadGrayscl, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "hsl", LoadHsl, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "cont", LoadCont, true);
            // effect is a key of its own, separate from effectLst and effectDag, which are
            // registered with the line keys below. The three local names never share a handler.
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "effect", LoadEffect, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "alphaOutset", LoadAlphaOutset, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "blend", LoadBlend, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "fill", LoadFill, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "glow", LoadGlow, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "innerShdw", LoadInnerShdw, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "outerShdw", LoadOuterShdw, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "prstShdw", LoadPrstShdw, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "reflection", LoadReflection, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "relOff", LoadRelOff, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "softEdge", LoadSoftEdge, true);
            // xfrm has one DrawingML key. The off key registered with the geometry keys reaches
            // LoadOff separately.
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "xfrm", LoadXfrm, true);
            // noFill, solidFill, gradFill, blipFill, pattFill and grpFill are six separate keys.
            // The inner keys from gsLst through bgClr are registered one by one as well. Each
            // inner element is dispatched by its own local name and not by the fill around it.
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "noFill", LoadNoFill, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "solidFill", LoadSolidFill, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "gradFill", LoadGradFill, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "blipFill", LoadBlipFill, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "pattFill", LoadPattFill, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "grpFill", LoadGrpFill, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "gsLst", LoadGsLst, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "lin", LoadLin, true);
            // path is registered once under DrawingMLMainNamespace. LoadPath therefore receives
            // every DrawingML path element, whichever parent it sits under, since no second path
            // key exists for the geometry section.
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "path", LoadPath, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "tileRect", LoadTileRect, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "gs", LoadGs, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "fillToRect", LoadFillToRect, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "srcRect", LoadSrcRect, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "tile", LoadTile, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "stretch", LoadStretch, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "fillRect", LoadFillRect, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "fgClr", LoadFgClr, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "bgClr", LoadBgClr, true);
            // clrFrom and clrTo get their own keys, apart from the color keys above. The color
            // element nested inside each still reaches its own color handler.
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "clrFrom", LoadClrFrom, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "clrTo", LoadClrTo, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "tab", LoadTab, true);
            // ln, effectLst and effectDag, and the text keys highlight through uFill, are each a
            // single DrawingML key with one handler.
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "ln", LoadLn, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "effectLst", LoadEffectLst, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "effectDag", LoadEffectDag, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "highlight", LoadHighlight, true);
            // uLnTx and uLn, and uFillTx and uFill, are registered as separate pairs. As with the
            // bullet keys, each Tx variant and each explicit variant reaches a different handler.
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "uLnTx", LoadULnTx, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "uLn", LoadULn, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "uFillTx", LoadUFillTx, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "uFill", LoadUFill, true);
            // latin, ea, cs and sym are four separate keys. They are followed by the hlinkClick
            // and hlinkMouseOver keys.
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "latin", LoadLatin, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "ea", LoadEa, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "cs", LoadCs, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "sym", LoadSym, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "hlinkClick", LoadHlinkClick, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "hlinkMouseOver", LoadHlinkMouseOver, true);
            // prstDash and custDash, the three join keys round, bevel and miter, the headEnd and
            // tailEnd keys, and ds and snd are all single DrawingML keys. bevel here is distinct
            // from the bevelT and bevelB keys registered above.
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "prstDash", LoadPrstDash, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "custDash", LoadCustDash, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "round", LoadRound, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "bevel", LoadBevel, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "miter", LoadMiter, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "headEnd", LoadHeadEnd, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "tailEnd", LoadTailEnd, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "ds", LoadDs, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "snd", LoadSnd, true);
            // Paragraph and run keys pPr, r, br, fld, endParaRPr, rPr and t. defRPr, rPr and
            // endParaRPr are three distinct keys, each reaching its own handler.
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "pPr", LoadPPr, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "r", LoadR, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "br", LoadBr, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "fld", LoadFld, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "endParaRPr", LoadEndParaRPr, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "rPr", LoadRPr, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "t", LoadT, true);
            // Back to ChartMLNamespace: manualLayout, layoutTarget and the four mode keys. Each of
            // these is a separate key.
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "manualLayout", LoadManualLayout, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "layoutTarget", LoadLayoutTarget, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "xMode", LoadXMode, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "yMode", LoadYMode, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "wMode", LoadWMode, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "hMode", LoadHMode, true);
            // x, y, w and h are registered only under the ChartML prefix. A DrawingML element with
            // one of these local names would build a different key string from any of these.
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "x", LoadX, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "y", LoadY, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "w", LoadW, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "h", LoadH, true);
            // pivotFmt and the keys after it, idx through separator, are single ChartML keys. dLbl
            // is registered here and dLbls is registered with the series keys. The singular and
            // plural forms are different strings and reach different handlers.
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "pivotFmt", LoadPivotFmt, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "idx", LoadIdx, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "marker", LoadMarker, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "dLbl", LoadDLbl, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "symbol", LoadSymbol, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "size", LoadSize, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "delete", LoadDelete, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "numFmt", LoadNumFmt, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "dLblPos", LoadDLblPos, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "showLegendKey", LoadShowLegendKey, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "showVal", LoadShowVal, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "showCatName", LoadShowCatName, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "showSerName", LoadShowSerName, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "showPercent", LoadShowPercent, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "showBubbleSize", LoadShowBubbleSize, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "separator", LoadSeparator, true);
            // rotX, hPercent, rotY, depthPercent, rAngAx and perspective are each a ChartML key
            // with one handler.
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "rotX", LoadRotX, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "hPercent", LoadHPercent, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "rotY", LoadRotY, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "depthPercent", LoadDepthPercent, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "rAngAx", LoadRAngAx, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "perspective", LoadPerspective, true);
            // thickness and the picture keys from pictureOptions to pictureStackUnit each map to
            // one handler of the same name.
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "thickness", LoadThickness, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "pictureOptions", LoadPictureOptions, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "applyToFront", LoadApplyToFront, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "applyToSides", LoadApplyToSides, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "applyToEnd", LoadApplyToEnd, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "pictureFormat", LoadPictureFormat, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "pictureStackUnit", LoadPictureStackUnit, true);
            // The sixteen plot-type keys, areaChart through bubbleChart, each have their own
            // handler. Their shared child keys, such as ser, dLbls, axId and grouping, are
            // registered once below. A child element goes to the same handler under any of the
            // sixteen plot types.
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "areaChart", LoadAreaChart, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "area3DChart", LoadArea3DChart, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "lineChart", LoadLineChart, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "line3DChart", LoadLine3DChart, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "stockChart", LoadStockChart, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "radarChart", LoadRadarChart, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "scatterChart", LoadScatterChart, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "pieChart", LoadPieChart, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "pie3DChart", LoadPie3DChart, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "doughnutChart", LoadDoughnutChart, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "barChart", LoadBarChart, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "bar3DChart", LoadBar3DChart, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "ofPieChart", LoadOfPieChart, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "surfaceChart", LoadSurfaceChart, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "surface3DChart", LoadSurface3DChart, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "bubbleChart", LoadBubbleChart, true);
            // The four axis keys valAx, catAx, dateAx and serAx have separate handlers. Their
            // shared child keys, from scaling to noMultiLvlLbl, are registered once further down.
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "valAx", LoadValAx, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "catAx", LoadCatAx, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "dateAx", LoadDateAx, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "serAx", LoadSerAx, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "dTable", LoadDTable, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "grouping", LoadGrouping, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "varyColors", LoadVaryColors, true);
            // ser is one key for series of every plot type, so LoadSer is invoked for series under
            // any of the sixteen plot-type keys. Per-type series children such as xVal, yVal,
            // bubbleSize and explosion have keys of their own.
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "ser", LoadSer, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "dLbls", LoadDLbls, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "dropLines", LoadDropLines, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "axId", LoadAxId, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "order", LoadOrder, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "dPt", LoadDPt, true);
            // trendline and its children, trendlineType through trendlineLbl, are registered
            // individually. Each trendline setting reaches its own handler.
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "trendline", LoadTrendline, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "errBars", LoadErrBars, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "cat", LoadCat, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "val", LoadVal, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "invertIfNegative", LoadInvertIfNegative, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "bubble3D", LoadBubble3D, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "explosion", LoadExplosion, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "trendlineType", LoadTrendlineType, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "period", LoadPeriod, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "forward", LoadForward, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "backward", LoadBackward, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "intercept", LoadIntercept, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "dispRSqr", LoadDispRSqr, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "dispEq", LoadDispEq, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "trendlineLbl", LoadTrendlineLbl, true);
            // errDir, errBarType, errValType, noEndCap, plus and minus are each a key of their
            // own, registered after errBars.
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "errDir", LoadErrDir, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "errBarType", LoadErrBarType, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "errValType", LoadErrValType, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "noEndCap", LoadNoEndCap, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "plus", LoadPlus, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "minus", LoadMinus, true);
            // Numeric and string data keys, numRef through lvl. The ChartML lvl key is a different
            // string from the DrawingML keys lvl1pPr through lvl9pPr. The two only share a leading
            // part of the local name and carry different prefixes.
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "numRef", LoadNumRef, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "numLit", LoadNumLit, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "numCache", LoadNumCache, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "formatCode", LoadFormatCode, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "multiLvlStrRef", LoadMultiLvlStrRef, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "strLit", LoadStrLit, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "multiLvlStrCache", LoadMultiLvlStrCache, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "lvl", LoadLvl, true);
            // showLeaderLines and leaderLines are registered here under ChartMLNamespace. They are
            // registered again under Chart2012Namespace at the end of the method, to
            // LoadShowLeaderLines_Chart2012 and LoadLeaderLines_Chart2012, so each form reaches a
            // different handler.
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "showLeaderLines", LoadShowLeaderLines, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "leaderLines", LoadLeaderLines, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "gapDepth", LoadGapDepth, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "hiLowLines", LoadHiLowLines, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "upDownBars", LoadUpDownBars, true);
            // Keys from smooth through yVal are used under various plot types. Each is registered
            // only once, so a key such as gapWidth reaches LoadGapWidth whichever plot-type
            // element contains it.
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "smooth", LoadSmooth, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "gapWidth", LoadGapWidth, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "upBars", LoadUpBars, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "downBars", LoadDownBars, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "radarStyle", LoadRadarStyle, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "scatterStyle", LoadScatterStyle, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "xVal", LoadXVal, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "yVal", LoadYVal, true);
            // firstSliceAng, holeSize, barDir, overlap, serLines, shape and the ofPie split keys
            // each have one ChartML handler.
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "firstSliceAng", LoadFirstSliceAng, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "holeSize", LoadHoleSize, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "barDir", LoadBarDir, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "overlap", LoadOverlap, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "serLines", LoadSerLines, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "shape", LoadShape, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "ofPieType", LoadOfPieType, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "splitType", LoadSplitType, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "splitPos", LoadSplitPos, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "custSplit", LoadCustSplit, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "secondPieSize", LoadSecondPieSize, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "secondPiePt", LoadSecondPiePt, true);
            // wireframe, bandFmts and bandFmt are separate keys, followed by bubbleScale,
            // showNegBubbles, sizeRepresents and bubbleSize. bandFmts and bandFmt differ by one
            // letter and reach different handlers.
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "wireframe", LoadWireframe, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "bandFmts", LoadBandFmts, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "bandFmt", LoadBandFmt, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "bubbleScale", LoadBubbleScale, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "showNegBubbles", LoadShowNegBubbles, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "sizeRepresents", LoadSizeRepresents, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "bubbleSize", LoadBubbleSize, true);
            // Axis child keys, scaling through noMultiLvlLbl. crosses and crossesAt are distinct
            // keys, as are majorUnit and minorUnit and the gridline and tick-mark pairs.
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "scaling", LoadScaling, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "axPos", LoadAxPos, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "majorGridlines", LoadMajorGridlines, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "minorGridlines", LoadMinorGridlines, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "majorTickMark", LoadMajorTickMark, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "minorTickMark", LoadMinorTickMark, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "tickLblPos", LoadTickLblPos, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "crossAx", LoadCrossAx, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "crosses", LoadCrosses, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "crossesAt", LoadCrossesAt, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "crossBetween", LoadCrossBetween, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "majorUnit", LoadMajorUnit, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "minorUnit", LoadMinorUnit, true);
            // dispUnits, custUnit, builtInUnit and dispUnitsLbl are four separate keys. max, min
            // and orientation are registered as plain ChartML local names.
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "dispUnits", LoadDispUnits, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "logBase", LoadLogBase, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "orientation", LoadOrientation, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "max", LoadMax, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "min", LoadMin, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "custUnit", LoadCustUnit, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "builtInUnit", LoadBuiltInUnit, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "dispUnitsLbl", LoadDispUnitsLbl, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "auto", LoadAuto, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "lblAlgn", LoadLblAlgn, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "lblOffset", LoadLblOffset, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "tickLblSkip", LoadTickLblSkip, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "tickMarkSkip", LoadTickMarkSkip, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "noMultiLvlLbl", LoadNoMultiLvlLbl, true);
            // baseTimeUnit, majorTimeUnit and minorTimeUnit are three keys. They are followed by
            // showHorzBorder, showVertBorder, showOutline and showKeys, each with its own handler.
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "baseTimeUnit", LoadBaseTimeUnit, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "majorTimeUnit", LoadMajorTimeUnit, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "minorTimeUnit", LoadMinorTimeUnit, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "showHorzBorder", LoadShowHorzBorder, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "showVertBorder", LoadShowVertBorder, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "showOutline", LoadShowOutline, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "showKeys", LoadShowKeys, true);
            // legendPos and legendEntry are separate ChartML keys from legend, which was
            // registered earlier.
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "legendPos", LoadLegendPos, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "legendEntry", LoadLegendEntry, true);
            // DrawingML geometry keys, custGeom through cubicBezTo. They use the same prefix as
            // the text and fill keys above, so the DrawingML path key registered earlier also
            // serves path elements here.
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "custGeom", LoadCustGeom, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "prstGeom", LoadPrstGeom, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "off", LoadOff, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "gdLst", LoadGdLst, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "ahLst", LoadAhLst, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "cxnLst", LoadCxnLst, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "rect", LoadRect, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "pathLst", LoadPathLst, true);
            // ahXY and ahPolar, pos and cxn, and the path commands close, moveTo, lnTo, arcTo,
            // quadBezTo and cubicBezTo each get their own key.
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "ahXY", LoadAhXY, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "ahPolar", LoadAhPolar, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "pos", LoadPos, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "cxn", LoadCxn, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "close", LoadClose, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "moveTo", LoadMoveTo, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "lnTo", LoadLnTo, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "arcTo", LoadArcTo, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "quadBezTo", LoadQuadBezTo, true);
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "cubicBezTo", LoadCubicBezTo, true);
            // The DrawingML pt key goes to LoadPt_DML, apart from the ChartML pt key handled by
            // LoadPt_Chart.
            pm.RegisterOnElementLoadedCallback(DrawingMLMainNamespace + "pt", LoadPt_DML, true);
            // Keys from autoUpdate through firstFooter, registered under ChartMLNamespace.
            // headerFooter and the six header and footer parts, oddHeader through firstFooter,
            // each have their own handler.
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "autoUpdate", LoadAutoUpdate, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "headerFooter", LoadHeaderFooter, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "pageMargins", LoadPageMargins, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "pageSetup", LoadPageSetup, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "legacyDrawingHF", LoadLegacyDrawingHF, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "oddHeader", LoadOddHeader, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "oddFooter", LoadOddFooter, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "evenHeader", LoadEvenHeader, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "evenFooter", LoadEvenFooter, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "firstHeader", LoadFirstHeader, true);
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "firstFooter", LoadFirstFooter, true);
            // The ChartML ext key goes to LoadExt_Chart. Together with LoadExt_DML, each ext
            // element reaches one of two handlers chosen by its prefix.
            pm.RegisterOnElementLoadedCallback(ChartMLNamespace + "ext", LoadExt_Chart, true);

            // The Chart2012 group, six registrations. Handler names carry the _Chart2012 suffix
            // wherever the same local name is also a ChartML key.
            pm.RegisterOnElementLoadedCallback(Chart2012Namespace + "showLeaderLines", LoadShowLeaderLines_Chart2012, true);
            pm.RegisterOnElementLoadedCallback(Chart2012Namespace + "showDataLabelsRange", LoadShowDataLabelsRange_Chart2012, true);
            pm.RegisterOnElementLoadedCallback(Chart2012Namespace + "leaderLines", LoadLeaderLines_Chart2012, true);
            pm.RegisterOnElementLoadedCallback(Chart2012Namespace + "layout", LoadLayout_Chart2012, true);
            // The registered local name is datalabelsRange exactly as written here. The
            // capitalisation in the handler name LoadDataLabelsRange plays no part in the key.
            pm.RegisterOnElementLoadedCallback(Chart2012Namespace + "datalabelsRange", LoadDataLabelsRange, true);
            // Chart2012Namespace + "f" goes to LoadF_Chart2012, separate from the ChartML f key
            // that LoadF handles.
            pm.RegisterOnElementLoadedCallback(Chart2012Namespace + "f", LoadF_Chart2012, true);


        }

        #endregion//RegisterElementCallbacks

        #endregion//Public Methods
        #endregion//Methods
    }
}
