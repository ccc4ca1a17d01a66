/*
 * Registers the chartex part's element handlers with a part manager. The method hands the manager
 * one static Load handler per namespace-qualified XML element name, and elements are routed to
 * handlers by that name. Each key joins a namespace URI and a local name, which is either the
 * chartex namespace or the Strict DrawingML main namespace. So a local name shared by both
 * namespaces can go to different handlers (ext and extLst) or to one handler (pt). The chartSpace
 * element is the only one that also gets a children-loaded callback.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
    internal partial class ChartExDeserializer
    {

        #region ChartExInfo
        /// <summary>
        /// Touches nothing but pm and keeps no state of its own, so calling it twice on one manager
        /// repeats every registration, and the manager decides how repeats are handled. This is a
        /// static method, so each method group passed below must be a static method reachable from
        /// ChartExDeserializer, and its signature must fit the manager's callback delegate. Every
        /// call passes true as the third argument, so a new entry should do the same to match its
        /// neighbours.
        /// </summary>
        public static void RegisterElementCallbacks(ObjectModelChartExPartManager pm)
        {
            // chartSpace is the one element registered twice: here for the element itself, and on
            // the next line for the point after its children are loaded.
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/chartSpace", LoadChartSpace, true);
            // This is the only RegisterOnChildrenLoadedCallback call in the method. Work that
            // needs the whole chartSpace subtree already read belongs in LoadChartSpace_End rather
            // than LoadChartSpace. Moving that work into the element-loaded handler would run it
            // before the nested data, chart and formatting elements have reached their own
            // handlers.
            pm.RegisterOnChildrenLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/chartSpace", LoadChartSpace_End, true);
            // chartData and chart open the two main chartex subtrees, the data definitions and the
            // chart description, and each has its own entry point.
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/chartData", LoadChartData, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/chart", LoadChart, true);
            // A key holds only a qualified name, not a path. So this one handler receives every
            // chartex spPr, whether it sits under a title, an axis, a series, a data point or the
            // chart space. The same holds for txPr on the next line, so these handlers cannot rely
            // on a fixed parent.
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/spPr", LoadSpPr, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/txPr", LoadTxPr, true);
            // clrMapOvr and fmtOvrs sit in the chartex namespace, while their content handlers, if
            // any, are keyed under the DrawingML namespace further down.
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/clrMapOvr", LoadClrMapOvr, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/fmtOvrs", LoadFmtOvrs, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/printSettings", LoadPrintSettings, true);
            // The same local name, extLst, appears here twice with two namespaces and two
            // handlers. The _DML handler receives the Strict DrawingML list, and the next line
            // receives the chartex one. A handler keyed under one namespace never sees an element
            // from the other.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/extLst", LoadExtLst_DML, true);
            // The chartex-namespace extension list goes to LoadExtLst. Its entries go to LoadExt,
            // which is registered at the very end of this method.
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/extLst", LoadExtLst, true);
            
            // The data section starts here. externalData, data, numDim and strDim describe the
            // data sets, and f, nf, lvl and pt hold a formula, a number format, a level and a
            // point inside a dimension.
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/externalData", LoadExternalData, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/data", LoadData, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/numDim", LoadNumDim, true);
            // Numeric and string dimensions get separate handlers, so each can interpret its own
            // child levels and points without testing the kind of its parent.
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/strDim", LoadStrDim, true);
            // f and nf are one- and two-letter chartex local names. Because keys must equal the
            // element's namespace and name exactly, and XML names are case-sensitive, a change in
            // either part would stop these handlers being called.
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/f", LoadF, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/nf", LoadNf, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/lvl", LoadLvl, true);
            // The chartex pt element goes to LoadPt. The DrawingML pt element, registered near the
            // end, goes to the same LoadPt. One handler therefore serves both a chartex data point
            // and a DrawingML path point, and any change to it affects both.
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/pt", LoadPt, true);
            // Title, plot area and legend each get their own handler. The text pieces that follow
            // (tx, txData, rich, v) can appear under several of them, and they too are keyed by
            // name only.
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/title", LoadTitle, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/plotArea", LoadPlotArea, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/legend", LoadLegend, true);
            // tx, txData, rich and v are shared text carriers. A title's text and a series' text
            // both arrive at the same handlers, so any owner-specific handling has to come from
            // state the handlers track themselves.
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/tx", LoadTx, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/txData", LoadTxData, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/rich", LoadRich, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/v", LoadV, true);
            // The Strict DrawingML text body elements start here. bodyPr, lstStyle and p come from
            // the text body, and prstTxWarp plus the three autofit forms come from body
            // properties.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/bodyPr", LoadBodyPr, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/lstStyle", LoadLstStyle, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/p", LoadP, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/prstTxWarp", LoadPrstTxWarp, true);
            // noAutofit, normAutofit and spAutoFit are alternative children of a body-properties
            // element, and each alternative has its own handler.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/noAutofit", LoadNoAutofit, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/normAutofit", LoadNormAutofit, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/spAutoFit", LoadSpAutoFit, true);
            // scene3d and sp3d carry 3D scene and shape settings. Their children camera, lightRig,
            // backdrop, rot, anchor, norm, up, bevelT, bevelB and the extrusion and contour colors
            // follow in the lines below.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/scene3d", LoadScene3d, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/sp3d", LoadSp3d, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/flatTx", LoadFlatTx, true);
            // avLst and gd carry shape adjustment values, and they recur under preset geometry,
            // preset text warp and custom geometry alike.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/avLst", LoadAvLst, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/gd", LoadGd, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/camera", LoadCamera, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/lightRig", LoadLightRig, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/backdrop", LoadBackdrop, true);
            // rot, anchor, norm and up are all short DrawingML local names under the 3D branch.
            // anchor here is the DrawingML element, not an attribute.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/rot", LoadRot, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/anchor", LoadAnchor, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/norm", LoadNorm, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/up", LoadUp, true);
            // bevelT and bevelB are the 3D top and bottom bevels. The similarly named bevel
            // registered later is a different element, a line join, and has its own handler.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/bevelT", LoadBevelT, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/bevelB", LoadBevelB, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/extrusionClr", LoadExtrusionClr, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/contourClr", LoadContourClr, true);
            // These six lines register the six base color forms: scRGB, sRGB, HSL, system, scheme
            // and preset. Any of them can appear wherever a color is allowed.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/scrgbClr", LoadScrgbClr, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/srgbClr", LoadSrgbClr, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/hslClr", LoadHslClr, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/sysClr", LoadSysClr, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/schemeClr", LoadSchemeClr, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/prstClr", LoadPrstClr, true);
            // Every color transform child, from tint through invGamma, has its own handler.
            // Several transforms can stack under a single base color, and each one reaches its
            // handler in document order.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/tint", LoadTint, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/shade", LoadShade, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/comp", LoadComp, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/inv", LoadInv, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/gray", LoadGray, true);
            // Alpha, hue, saturation and luminance each come in an absolute form, an Off form and
            // a Mod form, and each variant is registered separately.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/alpha", LoadAlpha, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/alphaOff", LoadAlphaOff, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/alphaMod", LoadAlphaMod, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/hue", LoadHue, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/hueOff", LoadHueOff, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/hueMod", LoadHueMod, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/sat", LoadSat, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/satOff", LoadSatOff, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/satMod", LoadSatMod, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/lum", LoadLum, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/lumOff", LoadLumOff, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/lumMod", LoadLumMod, true);
            // The red, green and blue channels follow the same pattern, each with a plain, an Off
            // and a Mod variant.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/red", LoadRed, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/redOff", LoadRedOff, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/redMod", LoadRedMod, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/green", LoadGreen, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/greenOff", LoadGreenOff, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/greenMod", LoadGreenMod, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/blue", LoadBlue, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/blueOff", LoadBlueOff, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/blueMod", LoadBlueMod, true);
            // gamma and invGamma close the transform set. Each is a separate element name with its
            // own handler.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/gamma", LoadGamma, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/invGamma", LoadInvGamma, true);
            // In Strict DrawingML the local name ext serves both as an extension entry inside
            // extLst and as the extents element inside xfrm. Both reach LoadExt_DML, which cannot
            // assume which one it has.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/ext", LoadExt_DML, true);
            // defPPr and lvl1pPr through lvl9pPr are the list-style paragraph property levels, and
            // each level has its own handler.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/defPPr", LoadDefPPr, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/lvl1pPr", LoadLvl1pPr, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/lvl2pPr", LoadLvl2pPr, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/lvl3pPr", LoadLvl3pPr, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/lvl4pPr", LoadLvl4pPr, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/lvl5pPr", LoadLvl5pPr, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/lvl6pPr", LoadLvl6pPr, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/lvl7pPr", LoadLvl7pPr, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/lvl8pPr", LoadLvl8pPr, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/lvl9pPr", LoadLvl9pPr, true);
            // lnSpc, spcBef and spcAft are spacing containers. Their spcPct and spcPts children
            // are registered separately further down.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/lnSpc", LoadLnSpc, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/spcBef", LoadSpcBef, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/spcAft", LoadSpcAft, true);
            // Each bullet property comes in pairs or groups of alternatives: color follows text or
            // is explicit, size follows text, is a percentage or is points, and the font follows
            // text or is explicit. The bullet kind is none, auto-number, character or picture.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/buClrTx", LoadBuClrTx, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/buClr", LoadBuClr, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/buSzTx", LoadBuSzTx, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/buSzPct", LoadBuSzPct, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/buSzPts", LoadBuSzPts, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/buFontTx", LoadBuFontTx, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/buFont", LoadBuFont, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/buNone", LoadBuNone, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/buAutoNum", LoadBuAutoNum, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/buChar", LoadBuChar, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/buBlip", LoadBuBlip, true);
            // tabLst holds tab stops, and its tab children are registered separately lower down.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/tabLst", LoadTabLst, true);
            // defRPr holds default run properties. Unlike pPr and rPr, it sits inside a
            // paragraph-level properties element.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/defRPr", LoadDefRPr, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/spcPct", LoadSpcPct, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/spcPts", LoadSpcPts, true);
            // blip and the image effects that can nest inside it start here: alpha bi-level
            // through soft edge.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/blip", LoadBlip, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/alphaBiLevel", LoadAlphaBiLevel, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/alphaCeiling", LoadAlphaCeiling, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/alphaFloor", LoadAlphaFloor, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/alphaInv", LoadAlphaInv, true);
            // alphaModFix and alphaMod share a prefix but are distinct element names. The earlier
            // alphaMod is a color transform, while this one is an image effect.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/alphaModFix", LoadAlphaModFix, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/alphaRepl", LoadAlphaRepl, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/biLevel", LoadBiLevel, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/blur", LoadBlur, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/clrChange", LoadClrChange, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/clrRepl", LoadClrRepl, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/duotone", LoadDuotone, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/fillOverlay", LoadFillOverlay, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/grayscl", LoadGrayscl, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/hsl", LoadHsl, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/cont", LoadCont, true);
            // effect, alphaOutset, blend, fill and cont are effect-container elements. fill here
            // is the fill effect, not a shape fill kind like solidFill.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/effect", LoadEffect, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/alphaOutset", LoadAlphaOutset, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/blend", LoadBlend, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/fill", LoadFill, true);
            // glow, innerShdw, outerShdw, prstShdw, reflection, relOff and softEdge are the
            // individual visual effects, each with its own handler.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/glow", LoadGlow, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/innerShdw", LoadInnerShdw, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/outerShdw", LoadOuterShdw, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/prstShdw", LoadPrstShdw, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/reflection", LoadReflection, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/relOff", LoadRelOff, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/softEdge", LoadSoftEdge, true);
            // xfrm is the DrawingML transform. Its off child has its own key, and its size child
            // shares LoadExt_DML with the extension entries.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/xfrm", LoadXfrm, true);
            // The six fill kinds are mutually exclusive in a shape's properties, and each gets its
            // own handler.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/noFill", LoadNoFill, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/solidFill", LoadSolidFill, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/gradFill", LoadGradFill, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/blipFill", LoadBlipFill, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/pattFill", LoadPattFill, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/grpFill", LoadGrpFill, true);
            // Gradient fill parts (gsLst, gs, lin, path, tileRect, fillToRect) and picture fill
            // parts (srcRect, tile, stretch, fillRect) follow.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/gsLst", LoadGsLst, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/lin", LoadLin, true);
            // path here is the gradient path element. Custom geometry also uses a path element,
            // but both arrive at LoadPath because the key holds only the qualified name.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/path", LoadPath, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/tileRect", LoadTileRect, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/gs", LoadGs, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/fillToRect", LoadFillToRect, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/srcRect", LoadSrcRect, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/tile", LoadTile, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/stretch", LoadStretch, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/fillRect", LoadFillRect, true);
            // fgClr and bgClr are the pattern fill colors. clrFrom and clrTo belong to the
            // color-change image effect.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/fgClr", LoadFgClr, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/bgClr", LoadBgClr, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/clrFrom", LoadClrFrom, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/clrTo", LoadClrTo, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/tab", LoadTab, true);
            // ln, effectLst and effectDag are the outline and effect containers that shape
            // properties can hold.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/ln", LoadLn, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/effectLst", LoadEffectLst, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/effectDag", LoadEffectDag, true);
            // highlight, the underline alternatives (uLnTx or uLn, uFillTx or uFill) and the font
            // slots below are run-property children.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/highlight", LoadHighlight, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/uLnTx", LoadULnTx, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/uLn", LoadULn, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/uFillTx", LoadUFillTx, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/uFill", LoadUFill, true);
            // latin, ea, cs and sym are separate font slots for Latin, East Asian, complex-script
            // and symbol text.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/latin", LoadLatin, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/ea", LoadEa, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/cs", LoadCs, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/sym", LoadSym, true);
            // hlinkClick and hlinkMouseOver are the two run-level hyperlink actions.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/hlinkClick", LoadHlinkClick, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/hlinkMouseOver", LoadHlinkMouseOver, true);
            // prstDash and custDash are alternative dash styles. The ds entry below is a dash stop
            // inside a custom dash.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/prstDash", LoadPrstDash, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/custDash", LoadCustDash, true);
            // round, bevel and miter are the three alternative line joins.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/round", LoadRound, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/bevel", LoadBevel, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/miter", LoadMiter, true);
            // headEnd and tailEnd are line-end decorations.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/headEnd", LoadHeadEnd, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/tailEnd", LoadTailEnd, true);
            // ds and snd are two-and three-letter DrawingML local names. Like every key here, they
            // must match the element's namespace and name exactly.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/ds", LoadDs, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/snd", LoadSnd, true);
            // pPr, r, br, fld, endParaRPr, rPr and t make up the content of a DrawingML paragraph:
            // properties, runs, breaks, fields, end-of-paragraph run properties, run properties
            // and text.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/pPr", LoadPPr, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/r", LoadR, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/br", LoadBr, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/fld", LoadFld, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/endParaRPr", LoadEndParaRPr, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/rPr", LoadRPr, true);
            // t ends the DrawingML text group, and registration returns to the chartex namespace
            // below.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/t", LoadT, true);

            // plotAreaRegion, axis and plotSurface sit under the chartex plot area. series and its
            // children follow.
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/plotAreaRegion", LoadPlotAreaRegion, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/axis", LoadAxis, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/plotSurface", LoadPlotSurface, true);
            // Everything a series can hold starts here: value colors, data points, data labels,
            // data id, layout properties and axis id.
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/series", LoadSeries, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/valueColors", LoadValueColors, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/valueColorPositions", LoadValueColorPositions, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/dataPt", LoadDataPt, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/dataLabels", LoadDataLabels, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/dataId", LoadDataId, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/layoutPr", LoadLayoutPr, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/axisId", LoadAxisId, true);
            // minColor, midColor and maxColor pair with the min, mid and max position elements on
            // the next lines, and all six have separate handlers.
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/minColor", LoadMinColor, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/midColor", LoadMidColor, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/maxColor", LoadMaxColor, true);
            // min, mid and max are the chartex elements. None of these local names is registered
            // for the DrawingML namespace, so only chartex elements reach these handlers.
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/min", LoadMin, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/mid", LoadMid, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/max", LoadMax, true);
            // extremeValue, number and percent are alternative ways to give a value color
            // position.
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/extremeValue", LoadExtremeValue, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/number", LoadNumber, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/percent", LoadPercent, true);
            // numFmt, visibility and separator are data label settings, next to the individual and
            // hidden data label entries.
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/numFmt", LoadNumFmt, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/visibility", LoadVisibility, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/separator", LoadSeparator, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/dataLabel", LoadDataLabel, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/dataLabelHidden", LoadDataLabelHidden, true);
            // parentLabelLayout and regionLabelLayout are layout properties, along with
            // aggregation, binning, geography, statistics and subtotals below.
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/parentLabelLayout", LoadParentLabelLayout, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/regionLabelLayout", LoadRegionLabelLayout, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/aggregation", LoadAggregation, true);
            // binning has binSize and binCount as alternatives, and each is registered separately.
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/binning", LoadBinning, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/geography", LoadGeography, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/statistics", LoadStatistics, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/subtotals", LoadSubtotals, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/binSize", LoadBinSize, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/binCount", LoadBinCount, true);
            // The geography cache section starts here: geoCache, clear, the query-result lists and
            // their individual results, queries and payloads.
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/geoCache", LoadGeoCache, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/clear", LoadClear, true);
            // Each query kind comes as a results list, a single result and the query itself, and
            // each level has its own handler. That covers location queries, data-entity queries,
            // data-point-to-entity queries and child-entity queries.
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/geoLocationQueryResults", LoadGeoLocationQueryResults, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/geoDataEntityQueryResults", LoadGeoDataEntityQueryResults, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/geoDataPointToEntityQueryResults", LoadGeoDataPointToEntityQueryResults, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/geoChildEntitiesQueryResults", LoadGeoChildEntitiesQueryResults, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/geoLocationQueryResult", LoadGeoLocationQueryResult, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/geoLocationQuery", LoadGeoLocationQuery, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/geoLocations", LoadGeoLocations, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/geoLocation", LoadGeoLocation, true);
            // address sits inside a geographic location. Like every chartex name here, it is
            // registered only under the chartex namespace.
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/address", LoadAddress, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/geoDataEntityQueryResult", LoadGeoDataEntityQueryResult, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/geoDataEntityQuery", LoadGeoDataEntityQuery, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/geoData", LoadGeoData, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/geoPolygons", LoadGeoPolygons, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/copyrights", LoadCopyrights, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/geoPolygon", LoadGeoPolygon, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/copyright", LoadCopyright, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/geoDataPointToEntityQueryResult", LoadGeoDataPointToEntityQueryResult, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/geoDataPointQuery", LoadGeoDataPointQuery, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/geoDataPointToEntityQuery", LoadGeoDataPointToEntityQuery, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/geoChildEntitiesQueryResult", LoadGeoChildEntitiesQueryResult, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/geoChildEntitiesQuery", LoadGeoChildEntitiesQuery, true);
            // geoChildEntities, geoChildTypes, entityType, geoHierarchyEntity and idx close out
            // the geography entries.
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/geoChildEntities", LoadGeoChildEntities, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/geoChildTypes", LoadGeoChildTypes, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/entityType", LoadEntityType, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/geoHierarchyEntity", LoadGeoHierarchyEntity, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/idx", LoadIdx, true);
            // catScaling and valScaling are alternative axis scalings. units, the gridlines, the
            // tick marks, tickLabels and unitsLabel follow as further axis children.
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/catScaling", LoadCatScaling, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/valScaling", LoadValScaling, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/units", LoadUnits, true);
            // Major and minor gridlines and tick marks each have their own handler, so the
            // handler, not a parameter, tells which one is being loaded.
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/majorGridlines", LoadMajorGridlines, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/minorGridlines", LoadMinorGridlines, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/majorTickMarks", LoadMajorTickMarks, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/minorTickMarks", LoadMinorTickMarks, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/tickLabels", LoadTickLabels, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/unitsLabel", LoadUnitsLabel, true);
            // custGeom and prstGeom are the two geometry alternatives in shape properties. The
            // custom geometry parts follow: off, the guide, handle and connection lists, rect and
            // pathLst.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/custGeom", LoadCustGeom, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/prstGeom", LoadPrstGeom, true);
            // off is the xfrm offset. The matching size element reaches LoadExt_DML, not a handler
            // of its own.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/off", LoadOff, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/gdLst", LoadGdLst, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/ahLst", LoadAhLst, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/cxnLst", LoadCxnLst, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/rect", LoadRect, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/pathLst", LoadPathLst, true);
            // ahXY and ahPolar are the two adjust-handle forms. pos is shared by handles and
            // connection sites.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/ahXY", LoadAhXY, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/ahPolar", LoadAhPolar, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/pos", LoadPos, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/cxn", LoadCxn, true);
            // close, moveTo, lnTo, arcTo, quadBezTo and cubicBezTo are the path drawing commands.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/close", LoadClose, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/moveTo", LoadMoveTo, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/lnTo", LoadLnTo, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/arcTo", LoadArcTo, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/quadBezTo", LoadQuadBezTo, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/cubicBezTo", LoadCubicBezTo, true);
            // Unlike the chartex pt registered earlier, this key uses the DrawingML namespace but
            // points to the same LoadPt. Both path points and chartex data points therefore run
            // through one method.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/pt", LoadPt, true);
            // fmtOvr is the single entry inside the fmtOvrs list registered near the top.
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/fmtOvr", LoadFmtOvr, true);
            // headerFooter, pageMargins and pageSetup are the children of printSettings. The six
            // header and footer variants below each have their own handler.
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/headerFooter", LoadHeaderFooter, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/pageMargins", LoadPageMargins, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/pageSetup", LoadPageSetup, true);
            // Odd, even and first-page headers and footers are separate elements with separate
            // handlers.
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/oddHeader", LoadOddHeader, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/oddFooter", LoadOddFooter, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/evenHeader", LoadEvenHeader, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/evenFooter", LoadEvenFooter, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/firstHeader", LoadFirstHeader, true);
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/firstFooter", LoadFirstFooter, true);
            // ext in the chartex namespace goes to LoadExt. The DrawingML ext goes to LoadExt_DML,
            // so the two handlers never see each other's elements.
            pm.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/drawing/2014/chartex/ext", LoadExt, true);
        }

        #endregion ChartExInfo


    }
}
