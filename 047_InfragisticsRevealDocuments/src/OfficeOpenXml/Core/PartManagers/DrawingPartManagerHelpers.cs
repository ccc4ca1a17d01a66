using DWP = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.DrawingNamespaceDefinitionBase;
using A = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.DrawingMLMain;
using C = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.DrawingMLChart;
using Cx = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.DrawingMLChart2014;
using Slicer = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.Drawing2010Slicer;
using System;
using System.Linq;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers
{
    /// <summary>
    /// All members are static and take the part manager as a parameter. The Save methods are
    /// private extension methods on XmlPartManagerBase. The public entry points are
    /// RegisterLoadCallbacks, SaveGraphicDataContent, SaveGraphicElement and
    /// SaveGraphicalObjectContent. The reader, writer, context stack and DocumentManager all come
    /// from the part manager passed in, so the class itself holds no per-document state apart from
    /// the shared visitor instance.
    /// </summary>
    internal static class DrawingPartManagerHelpers
    {
        /// <summary>
        /// A visitor with no fields that turns double dispatch into XML output. A model object's
        /// Accept call reaches the Visit method for its concrete type, and that method forwards to
        /// the matching Save method, with the part manager passed as the visitor argument. The
        /// interfaces are implemented explicitly, so these Visit methods can only be reached
        /// through the interfaces, which in practice means through Accept.
        /// </summary>
        class DrawingSerializationHelper :
            IEG_ColorChoiceVisitor<XmlPartManagerBase, bool>,
            IEG_ColorTransformVisitor<XmlPartManagerBase, bool>,
            IEG_FillModePropertiesVisitor<XmlPartManagerBase, bool>,
            IEG_FillPropertiesVisitor<XmlPartManagerBase, bool>,
            IEG_GeometryVisitor<XmlPartManagerBase, bool>,
            IEG_LineDashPropertiesVisitor<XmlPartManagerBase, bool>,
            IEG_LineFillPropertiesVisitor<XmlPartManagerBase, bool>,
            IEG_LineJoinPropertiesVisitor<XmlPartManagerBase, bool>,
            IEG_TextRunVisitor<XmlPartManagerBase, bool>,
            IGraphicalObjectContentVisitor<XmlPartManagerBase, bool>
        {
            /// <summary>
            /// The constructor is private so that Instance is the only object of this type. Because
            /// the visitor has no fields, one shared instance can serve every part manager and
            /// every nested Accept call.
            /// </summary>
            private DrawingSerializationHelper() { }

            /// <summary>
            /// This instance is passed to every Accept call in this class, including nested calls
            /// made while a parent element is still open, such as a color inside solidFill or a
            /// shape inside grpSp.
            /// </summary>
            public static readonly DrawingSerializationHelper Instance = new DrawingSerializationHelper();

            #region IEG_ColorChoiceVisitor<XmlPartManagerBase,bool> Members

            /// <summary>
            /// A color choice writes its own element and then its ColorTransforms as children. For
            /// example, a scheme color with a lumMod transform is written as schemeClr containing
            /// lumMod.
            /// </summary>
            bool IEG_ColorChoiceVisitor<XmlPartManagerBase, bool>.VisitCT_SchemeColor(CT_SchemeColor value, XmlPartManagerBase partManager)
            {
                DrawingPartManagerHelpers.SaveSchemeClrElement(partManager, value);
                return true;
            }

            bool IEG_ColorChoiceVisitor<XmlPartManagerBase, bool>.VisitCT_SRgbColor(CT_SRgbColor value, XmlPartManagerBase partManager)
            {
                DrawingPartManagerHelpers.SaveSrgbClrElement(partManager, value);
                return true;
            }

            /// <summary>
            /// A system color carries both its value and LastColor. SaveSysClrElement writes both
            /// as attributes before any transform children.
            /// </summary>
            bool IEG_ColorChoiceVisitor<XmlPartManagerBase, bool>.VisitCT_SysColor(CT_SysColor value, XmlPartManagerBase partManager)
            {
                DrawingPartManagerHelpers.SaveSysClrElement(partManager, value);
                return true;
            }

            /// <summary>
            /// The preset color model type is CT_PresetColor_Core. LoadPrstClrElement builds this
            /// same type, so a preset color that was loaded comes back through this method on save.
            /// </summary>
            bool IEG_ColorChoiceVisitor<XmlPartManagerBase, bool>.VisitCT_PresetColor(CT_PresetColor_Core value, XmlPartManagerBase partManager)
            {
                DrawingPartManagerHelpers.SavePrstClrElement(partManager, value);
                return true;
            }

            #endregion

            #region IEG_ColorTransformVisitor<XmlPartManagerBase,bool> Members

            /// <summary>
            /// Each color transform is written as one element with at most one value, closed at
            /// once. Transforms are written in the order of the owning color's ColorTransforms
            /// list, which is the order in which LoadAlphaElement and its sibling methods appended
            /// them during loading.
            /// </summary>
            bool IEG_ColorTransformVisitor<XmlPartManagerBase, bool>.VisitColorTransform_Alpha(ColorTransform_Alpha value, XmlPartManagerBase partManager)
            {
                DrawingPartManagerHelpers.SaveAlphaElement(partManager, value);
                return false;
            }

            bool IEG_ColorTransformVisitor<XmlPartManagerBase, bool>.VisitColorTransform_AlphaMod(ColorTransform_AlphaMod value, XmlPartManagerBase partManager)
            {
                DrawingPartManagerHelpers.SaveAlphaModElement(partManager, value);
                return false;
            }

            bool IEG_ColorTransformVisitor<XmlPartManagerBase, bool>.VisitColorTransform_AlphaOff(ColorTransform_AlphaOff value, XmlPartManagerBase partManager)
            {
                DrawingPartManagerHelpers.SaveAlphaOffElement(partManager, value);
                return false;
            }

            bool IEG_ColorTransformVisitor<XmlPartManagerBase, bool>.VisitColorTransform_Blue(ColorTransform_Blue value, XmlPartManagerBase partManager)
            {
                DrawingPartManagerHelpers.SaveBlueElement(partManager, value);
                return false;
            }

            bool IEG_ColorTransformVisitor<XmlPartManagerBase, bool>.VisitColorTransform_BlueMod(ColorTransform_BlueMod value, XmlPartManagerBase partManager)
            {
                DrawingPartManagerHelpers.SaveBlueModElement(partManager, value);
                return false;
            }

            bool IEG_ColorTransformVisitor<XmlPartManagerBase, bool>.VisitColorTransform_BlueOff(ColorTransform_BlueOff value, XmlPartManagerBase partManager)
            {
                DrawingPartManagerHelpers.SaveBlueOffElement(partManager, value);
                return false;
            }

            /// <summary>
            /// Comp, Gray and Inv carry no value, so their Save methods write the bare element with
            /// no attributes.
            /// </summary>
            bool IEG_ColorTransformVisitor<XmlPartManagerBase, bool>.VisitColorTransform_Comp(ColorTransform_Comp value, XmlPartManagerBase partManager)
            {
                DrawingPartManagerHelpers.SaveCompElement(partManager, value);
                return false;
            }

            bool IEG_ColorTransformVisitor<XmlPartManagerBase, bool>.VisitColorTransform_Gray(ColorTransform_Gray value, XmlPartManagerBase partManager)
            {
                DrawingPartManagerHelpers.SaveGrayElement(partManager, value);
                return false;
            }

            bool IEG_ColorTransformVisitor<XmlPartManagerBase, bool>.VisitColorTransform_Green(ColorTransform_Green value, XmlPartManagerBase partManager)
            {
                DrawingPartManagerHelpers.SaveGreenElement(partManager, value);
                return false;
            }

            bool IEG_ColorTransformVisitor<XmlPartManagerBase, bool>.VisitColorTransform_GreenMod(ColorTransform_GreenMod value, XmlPartManagerBase partManager)
            {
                DrawingPartManagerHelpers.SaveGreenModElement(partManager, value);
                return false;
            }

            bool IEG_ColorTransformVisitor<XmlPartManagerBase, bool>.VisitColorTransform_GreenOff(ColorTransform_GreenOff value, XmlPartManagerBase partManager)
            {
                DrawingPartManagerHelpers.SaveGreenOffElement(partManager, value);
                return false;
            }

            bool IEG_ColorTransformVisitor<XmlPartManagerBase, bool>.VisitColorTransform_Hue(ColorTransform_Hue value, XmlPartManagerBase partManager)
            {
                DrawingPartManagerHelpers.SaveHueElement(partManager, value);
                return false;
            }

            bool IEG_ColorTransformVisitor<XmlPartManagerBase, bool>.VisitColorTransform_HueMod(ColorTransform_HueMod value, XmlPartManagerBase partManager)
            {
                DrawingPartManagerHelpers.SaveHueModElement(partManager, value);
                return false;
            }

            bool IEG_ColorTransformVisitor<XmlPartManagerBase, bool>.VisitColorTransform_HueOff(ColorTransform_HueOff value, XmlPartManagerBase partManager)
            {
                DrawingPartManagerHelpers.SaveHueOffElement(partManager, value);
                return false;
            }

            bool IEG_ColorTransformVisitor<XmlPartManagerBase, bool>.VisitColorTransform_Inv(ColorTransform_Inv value, XmlPartManagerBase partManager)
            {
                DrawingPartManagerHelpers.SaveInvElement(partManager, value);
                return false;
            }

            bool IEG_ColorTransformVisitor<XmlPartManagerBase, bool>.VisitColorTransform_Lum(ColorTransform_Lum value, XmlPartManagerBase partManager)
            {
                DrawingPartManagerHelpers.SaveLumElement(partManager, value);
                return false;
            }

            bool IEG_ColorTransformVisitor<XmlPartManagerBase, bool>.VisitColorTransform_LumMod(ColorTransform_LumMod value, XmlPartManagerBase partManager)
            {
                DrawingPartManagerHelpers.SaveLumModElement(partManager, value);
                return false;
            }

            bool IEG_ColorTransformVisitor<XmlPartManagerBase, bool>.VisitColorTransform_LumOff(ColorTransform_LumOff value, XmlPartManagerBase partManager)
            {
                DrawingPartManagerHelpers.SaveLumOffElement(partManager, value);
                return false;
            }

            bool IEG_ColorTransformVisitor<XmlPartManagerBase, bool>.VisitColorTransform_Red(ColorTransform_Red value, XmlPartManagerBase partManager)
            {
                DrawingPartManagerHelpers.SaveRedElement(partManager, value);
                return false;
            }

            bool IEG_ColorTransformVisitor<XmlPartManagerBase, bool>.VisitColorTransform_RedMod(ColorTransform_RedMod value, XmlPartManagerBase partManager)
            {
                DrawingPartManagerHelpers.SaveRedModElement(partManager, value);
                return false;
            }

            bool IEG_ColorTransformVisitor<XmlPartManagerBase, bool>.VisitColorTransform_RedOff(ColorTransform_RedOff value, XmlPartManagerBase partManager)
            {
                DrawingPartManagerHelpers.SaveRedOffElement(partManager, value);
                return false;
            }

            bool IEG_ColorTransformVisitor<XmlPartManagerBase, bool>.VisitColorTransform_Sat(ColorTransform_Sat value, XmlPartManagerBase partManager)
            {
                DrawingPartManagerHelpers.SaveSatElement(partManager, value);
                return false;
            }

            bool IEG_ColorTransformVisitor<XmlPartManagerBase, bool>.VisitColorTransform_SatMod(ColorTransform_SatMod value, XmlPartManagerBase partManager)
            {
                DrawingPartManagerHelpers.SaveSatModElement(partManager, value);
                return false;
            }

            bool IEG_ColorTransformVisitor<XmlPartManagerBase, bool>.VisitColorTransform_SatOff(ColorTransform_SatOff value, XmlPartManagerBase partManager)
            {
                DrawingPartManagerHelpers.SaveSatOffElement(partManager, value);
                return false;
            }

            bool IEG_ColorTransformVisitor<XmlPartManagerBase, bool>.VisitColorTransform_Shade(ColorTransform_Shade value, XmlPartManagerBase partManager)
            {
                DrawingPartManagerHelpers.SaveShadeElement(partManager, value);
                return false;
            }

            bool IEG_ColorTransformVisitor<XmlPartManagerBase, bool>.VisitColorTransform_Tint(ColorTransform_Tint value, XmlPartManagerBase partManager)
            {
                DrawingPartManagerHelpers.SaveTintElement(partManager, value);
                return false;
            }

            #endregion

            #region IEG_FillModePropertiesVisitor<XmlPartManagerBase,bool> Members

            /// <summary>
            /// This is reached from SaveBlipFillElement through FillMode.Accept, after blip and
            /// srcRect have already been written inside blipFill, so stretch comes last among the
            /// fill's children.
            /// </summary>
            bool IEG_FillModePropertiesVisitor<XmlPartManagerBase, bool>.VisitCT_StretchInfoProperties(CT_StretchInfoProperties value, XmlPartManagerBase partManager)
            {
                DrawingPartManagerHelpers.SaveStretchElement(partManager, value);
                return true;
            }

            bool IEG_FillModePropertiesVisitor<XmlPartManagerBase, bool>.VisitCT_TileInfoProperties(CT_TileInfoProperties value, XmlPartManagerBase partManager)
            {
                return true;
            }

            #endregion

            #region IEG_FillPropertiesVisitor<XmlPartManagerBase,bool> Members

            /// <summary>
            /// This path uses the default isForCT_Picture = false, so blipFill is written with the
            /// main drawing namespace writer. Pictures do not use this path; SavePicElement calls
            /// SaveBlipFillElement with true directly.
            /// </summary>
            bool IEG_FillPropertiesVisitor<XmlPartManagerBase, bool>.VisitCT_BlipFillProperties(CT_BlipFillProperties value, XmlPartManagerBase partManager)
            {
                DrawingPartManagerHelpers.SaveBlipFillElement(partManager, value);
                return true;
            }

            bool IEG_FillPropertiesVisitor<XmlPartManagerBase, bool>.VisitCT_GroupFillProperties(CT_GroupFillProperties value, XmlPartManagerBase partManager)
            {
                return true;
            }

            bool IEG_FillPropertiesVisitor<XmlPartManagerBase, bool>.VisitCT_NoFillProperties(CT_NoFillProperties value, XmlPartManagerBase partManager)
            {
                DrawingPartManagerHelpers.SaveNoFillElement(partManager, value);
                return true;
            }

            bool IEG_FillPropertiesVisitor<XmlPartManagerBase, bool>.VisitCT_SolidFillProperties(CT_SolidFillProperties value, XmlPartManagerBase partManager)
            {
                // Shape fills and text-run fills both arrive here. Line fills below reuse the same
                // Save method, because the element written is the same solidFill.
                DrawingPartManagerHelpers.SaveSolidFillElement(partManager, value);
                return true;
            }
            #endregion

            #region IEG_GeometryVisitor<XmlPartManagerBase,bool> Members

            /// <summary>
            /// A preset geometry writes prstGeom, followed by its avLst guide list when one was
            /// loaded.
            /// </summary>
            bool IEG_GeometryVisitor<XmlPartManagerBase, bool>.VisitCT_PresetGeometry2D(CT_PresetGeometry2D value, XmlPartManagerBase partManager)
            {
                DrawingPartManagerHelpers.SavePrstGeomElement(partManager, value);
                return true;
            }

            /// <summary>
            /// A custom geometry is not rebuilt from its fields. Only its XmlCache is written,
            /// verbatim, as raw XML.
            /// </summary>
            bool IEG_GeometryVisitor<XmlPartManagerBase, bool>.VisitCT_CustomGeometry2D(CT_CustomGeometry2D value, XmlPartManagerBase partManager)
            {
                DrawingPartManagerHelpers.SaveCustGeomElement(partManager, value);
                return true;
            }

            #endregion

            #region IEG_LineDashPropertiesVisitor<XmlPartManagerBase,bool> Members

            bool IEG_LineDashPropertiesVisitor<XmlPartManagerBase, bool>.VisitCT_DashStopList(CT_DashStopList value, XmlPartManagerBase partManager)
            {
                return true;
            }

            bool IEG_LineDashPropertiesVisitor<XmlPartManagerBase, bool>.VisitCT_PresetLineDashProperties(CT_PresetLineDashProperties value, XmlPartManagerBase partManager)
            {
                return true;
            }

            #endregion

            #region IEG_LineFillPropertiesVisitor<XmlPartManagerBase,bool> Members

            /// <summary>
            /// This is reached when a line's Fill accepts the visitor in SaveLnElement. The same
            /// Save methods used for shape fills write the noFill or solidFill element inside ln.
            /// </summary>
            bool IEG_LineFillPropertiesVisitor<XmlPartManagerBase, bool>.VisitCT_NoFillProperties(CT_NoFillProperties value, XmlPartManagerBase partManager)
            {
                DrawingPartManagerHelpers.SaveNoFillElement(partManager, value);
                return true;
            }

            bool IEG_LineFillPropertiesVisitor<XmlPartManagerBase, bool>.VisitCT_SolidFillProperties(CT_SolidFillProperties value, XmlPartManagerBase partManager)
            {
                DrawingPartManagerHelpers.SaveSolidFillElement(partManager, value);
                return true;
            }
            #endregion

            #region IEG_LineJoinPropertiesVisitor<XmlPartManagerBase,bool> Members

            bool IEG_LineJoinPropertiesVisitor<XmlPartManagerBase, bool>.VisitCT_LineJoinBevel(CT_LineJoinBevel value, XmlPartManagerBase partManager)
            {
                return true;
            }

            bool IEG_LineJoinPropertiesVisitor<XmlPartManagerBase, bool>.VisitCT_LineJoinMiterProperties(CT_LineJoinMiterProperties value, XmlPartManagerBase partManager)
            {
                return true;
            }

            bool IEG_LineJoinPropertiesVisitor<XmlPartManagerBase, bool>.VisitCT_LineJoinRound(CT_LineJoinRound value, XmlPartManagerBase partManager)
            {
                return true;
            }

            #endregion

            #region IEG_TextRunVisitor<XmlPartManagerBase,bool> Members

            /// <summary>
            /// Each run in a paragraph's R list arrives here from SavePElement. LoadFldElement
            /// stores fld elements as regular runs, so they are written back as r.
            /// </summary>
            bool IEG_TextRunVisitor<XmlPartManagerBase, bool>.VisitCT_RegularTextRun(CT_RegularTextRun value, XmlPartManagerBase partManager)
            {
                DrawingPartManagerHelpers.SaveRElement(partManager, value);
                return true;
            }

            #endregion

            #region IGraphicalObjectContentVisitor<XmlPartManagerBase,bool> Members

            /// <summary>
            /// Alternate content holds several candidate contents, each tied to the namespaces it
            /// requires, plus an optional fallback. SaveAlternateContentElement writes all of them.
            /// </summary>
            bool IGraphicalObjectContentVisitor<XmlPartManagerBase, bool>.VisitAlternateGraphicalObjectContent(AlternateGraphicalObjectContent value, XmlPartManagerBase partManager)
            {
                DrawingPartManagerHelpers.SaveAlternateContentElement(partManager, value);
                return true;
            }

            /// <summary>
            /// Drawing objects arrive here from SaveGraphicalObjectContent, from
            /// SaveGraphicDataContent, or from a group shape's Shapes list. As a result, a nested
            /// group recurses through this visitor.
            /// </summary>
            bool IGraphicalObjectContentVisitor<XmlPartManagerBase, bool>.VisitCT_Connector(CT_Connector value, XmlPartManagerBase partManager)
            {
                DrawingPartManagerHelpers.SaveCxnSpElement(partManager, value);
                return true;
            }

            bool IGraphicalObjectContentVisitor<XmlPartManagerBase, bool>.VisitCT_GraphicalObjectFrame(CT_GraphicalObjectFrame value, XmlPartManagerBase partManager)
            {
                DrawingPartManagerHelpers.SaveGraphicFrameElement(partManager, value);
                return true;
            }

            bool IGraphicalObjectContentVisitor<XmlPartManagerBase, bool>.VisitCT_GroupShape(CT_GroupShape value, XmlPartManagerBase partManager)
            {
                DrawingPartManagerHelpers.SaveGrpSpElement(partManager, value);
                return true;
            }

            bool IGraphicalObjectContentVisitor<XmlPartManagerBase, bool>.VisitCT_Picture(CT_Picture value, XmlPartManagerBase partManager)
            {
                DrawingPartManagerHelpers.SavePicElement(partManager, value);
                return true;
            }

            bool IGraphicalObjectContentVisitor<XmlPartManagerBase, bool>.VisitCT_Shape(CT_Shape value, XmlPartManagerBase partManager)
            {
                DrawingPartManagerHelpers.SaveSpElement(partManager, value);
                return true;
            }
            #endregion
        }

        /// <summary>
        /// Attaches a newly loaded color to the first color owner found on the context stack,
        /// checking in a fixed priority: a CT_Color (a blip's clrFrom or clrTo), then a solid fill,
        /// then a style matrix reference (lnRef, fillRef or effectRef), then a font reference. The
        /// first match wins and the remaining owners are not checked. For example, srgbClr inside
        /// clrFrom lands in the CT_Color even if a solidFill is also found. When no owner is found,
        /// the color stays pushed, so its transforms still load into it, but the model never links
        /// to it.
        /// </summary>
        private static void ApplyColoChoiceToCurrent(XmlPartManagerBase partManager, EG_ColorChoice colorChoice)
        {
            CT_Color curColor = partManager.ContextStack.Get<CT_Color>();
            if (curColor != null)
            {
                curColor.Value = colorChoice;
                return;
            }

            CT_SolidFillProperties curSolidFill = partManager.ContextStack.Get<CT_SolidFillProperties>();
            if (curSolidFill != null)
            {
                curSolidFill.Value = colorChoice;
                return;
            }

            CT_StyleMatrixReference curStyleMatrixRef = partManager.ContextStack.Get<CT_StyleMatrixReference>();
            if (curStyleMatrixRef != null)
            {
                curStyleMatrixRef.Color = colorChoice;
                return;
            }

            CT_FontReference curFontRef = partManager.ContextStack.Get<CT_FontReference>();
            if (curFontRef != null)
            {
                curFontRef.Color = colorChoice;
                return;
            }
        }

        /// <summary>
        /// Places a fill that both shapes and lines accept (noFill, solidFill) on the object at the
        /// top of the stack, which is the element whose child is being loaded. It tries line
        /// properties, then shape properties, then text character properties. Checking only Current
        /// is what separates the cases: for solidFill under ln under spPr, Current is the
        /// CT_LineProperties that LoadLnElement pushed, so the fill becomes the line's fill, not
        /// the shape's. When the top object is none of these, the fill is not attached anywhere.
        /// </summary>
        private static void ApplyFillOrLineFillProperties<T>(XmlPartManagerBase partManager, T fillProperties)
            where T : IEG_FillProperties, IEG_LineFillProperties
        {
            CT_LineProperties curLine = partManager.ContextStack.Current as CT_LineProperties;
            if (curLine != null)
            {
                curLine.Fill = fillProperties;
                return;
            }

            CT_ShapePropertiesBase curShapeProps = partManager.ContextStack.Current as CT_ShapePropertiesBase;
            if (curShapeProps != null)
            {
                curShapeProps.Fill = fillProperties;
                return;
            }

            CT_TextCharacterProperties curCharProps = partManager.ContextStack.Current as CT_TextCharacterProperties;
            if (curCharProps != null)
            {
                curCharProps.Fill = fillProperties;
                return;
            }
        }

        /// <summary>
        /// This is the shape-only branch of ApplyFillOrLineFillProperties, used for fills that only
        /// shapes accept here (blipFill outside a picture, and grpFill). When Current is not a
        /// CT_ShapePropertiesBase, the fill is dropped, although the caller still pushes it.
        /// </summary>
        private static void ApplyFillProperties<T>(XmlPartManagerBase partManager, T fillProperties)
            where T : IEG_FillProperties
        {
            CT_ShapePropertiesBase curShapeProps = partManager.ContextStack.Current as CT_ShapePropertiesBase;
            if (curShapeProps != null)
            {
                curShapeProps.Fill = fillProperties;
                return;
            }
        }

        /// <summary>
        /// Only a preset geometry can own adjust values here. The empty guide list is pushed so
        /// that each gd child appends to it through LoadGdElement. Without a preset geometry on the
        /// stack, the avLst and its guides are ignored.
        /// </summary>
        private static void LoadAvLstElement(XmlPartManagerBase partManager)
        {
            CT_PresetGeometry2D presetGeometry2D = partManager.ContextStack.Get<CT_PresetGeometry2D>();
            if (presetGeometry2D == null)
                return;

            CT_GeomGuideList geomGuideList = new CT_GeomGuideList();
            presetGeometry2D.AvLst = geomGuideList;
            partManager.ContextStack.Push(geomGuideList);
        }

        /// <summary>
        /// Color transforms are leaves. The value is read and appended to the ColorTransforms of
        /// the color choice found on the stack, and nothing is pushed, because the element has no
        /// children to receive. Appending keeps document order: lumMod followed by lumOff loads as
        /// [LumMod, LumOff] and is saved in that same order.
        /// </summary>
        private static void LoadAlphaElement(XmlPartManagerBase partManager)
        {
            EG_ColorChoice colorChoice = partManager.ContextStack.Get<EG_ColorChoice>();
            if (colorChoice == null)
                return;

            ST_PositiveFixedPercentage value;
            A.ReadAlphaElement(partManager, out value);
            colorChoice.ColorTransforms.Add(new ColorTransform_Alpha { Value = value });
        }

        /// <summary>
        /// The value type differs between transforms: alpha uses a positive fixed percentage,
        /// alphaMod a positive percentage, and alphaOff a signed fixed percentage. Each
        /// main-namespace reader fills the type its transform class expects.
        /// </summary>
        private static void LoadAlphaModElement(XmlPartManagerBase partManager)
        {
            EG_ColorChoice colorChoice = partManager.ContextStack.Get<EG_ColorChoice>();
            if (colorChoice == null)
                return;

            ST_PositivePercentage value;
            A.ReadAlphaModElement(partManager, out value);
            colorChoice.ColorTransforms.Add(new ColorTransform_AlphaMod { Value = value });
        }

        private static void LoadAlphaOffElement(XmlPartManagerBase partManager)
        {
            EG_ColorChoice colorChoice = partManager.ContextStack.Get<EG_ColorChoice>();
            if (colorChoice == null)
                return;

            ST_FixedPercentage value;
            A.ReadAlphaOffElement(partManager, out value);
            colorChoice.ColorTransforms.Add(new ColorTransform_AlphaOff { Value = value });
        }

        /// <summary>
        /// A blip is kept only under a blip fill and is stored in the fill's Blip.
        /// LoadClrFromElement and LoadClrToElement read the blip from that property rather than
        /// from the stack, so the blip must be loaded before any clrChange children.
        /// </summary>
        private static void LoadBlipElement(XmlPartManagerBase partManager)
        {
            CT_BlipFillProperties blipFillProperties = partManager.ContextStack.Get<CT_BlipFillProperties>();
            if (blipFillProperties == null)
                return;

            string embed, link;
            ST_BlipCompression? cState;
            A.ReadBlipElement(partManager, out embed, out link, out cState, true);
            CT_Blip blip = new CT_Blip { Embed = embed, Link = link, CState = cState.Value };
            blipFillProperties.Blip = blip;
            partManager.ContextStack.Push(blip);
        }

        /// <summary>
        /// Chooses the reader from context. When a picture is found, the blipFill belongs to that
        /// picture: it is read through DrawingPropertiesNamespace, the same namespace used to
        /// register pic, and stored as the picture's BlipFill. Otherwise it is a shape fill, read
        /// with the main drawing reader and attached through ApplyFillProperties. In both cases the
        /// new fill is pushed so that blip, srcRect and stretch can attach to it.
        /// </summary>
        private static void LoadBlipFillElement(XmlPartManagerBase partManager)
        {
            CT_Picture picture = partManager.ContextStack.Get<CT_Picture>();
            uint? dpi;
            bool? rotWithShape;

            if (picture != null)
            {
                partManager.DocumentManager.DrawingPropertiesNamespace.ReadBlipFillElement(partManager, out dpi, out rotWithShape);
                CT_BlipFillProperties pictureBlipFill = new CT_BlipFillProperties { Dpi = dpi, RotWithShape = rotWithShape };
                picture.BlipFill = pictureBlipFill;
                partManager.ContextStack.Push(pictureBlipFill);
                return;
            }

            A.ReadBlipFillElement(partManager, out dpi, out rotWithShape);
            CT_BlipFillProperties blipFillProperties = new CT_BlipFillProperties { Dpi = dpi, RotWithShape = rotWithShape };
            ApplyFillProperties(partManager, blipFillProperties);
            partManager.ContextStack.Push(blipFillProperties);
        }

        private static void LoadClrChangeElement(XmlPartManagerBase partManager)
        {
        }

        /// <summary>
        /// clrFrom is attached only once the fill's Blip has been set by an earlier blip element.
        /// The pushed CT_Color is the first owner ApplyColoChoiceToCurrent checks, so the color
        /// child lands in ClrFrom rather than in an outer solid fill or style reference.
        /// </summary>
        private static void LoadClrFromElement(XmlPartManagerBase partManager)
        {
            CT_BlipFillProperties blipFillProperties = partManager.ContextStack.Get<CT_BlipFillProperties>();
            if (blipFillProperties == null)
                return;

            CT_Blip blip = blipFillProperties.Blip;
            if (blip == null)
                return;

            CT_Color color = new CT_Color();
            blip.ClrFrom = color;
            partManager.ContextStack.Push(color);
        }

        /// <summary>
        /// This mirrors LoadClrFromElement but stores into ClrTo. It also needs the blip to be
        /// loaded first, and it is ignored when the fill has no Blip.
        /// </summary>
        private static void LoadClrToElement(XmlPartManagerBase partManager)
        {
            CT_BlipFillProperties blipFillProperties = partManager.ContextStack.Get<CT_BlipFillProperties>();
            if (blipFillProperties == null)
                return;

            CT_Blip blip = blipFillProperties.Blip;
            if (blip == null)
                return;

            CT_Color color = new CT_Color();
            blip.ClrTo = color;
            partManager.ContextStack.Push(color);
        }

        /// <summary>
        /// Red, green and blue transforms, together with their Mod and Off variants, all carry an
        /// ST_Percentage, read by the matching main-namespace reader and appended to the color's
        /// transform list.
        /// </summary>
        private static void LoadBlueElement(XmlPartManagerBase partManager)
        {
            EG_ColorChoice colorChoice = partManager.ContextStack.Get<EG_ColorChoice>();
            if (colorChoice == null)
                return;

            ST_Percentage value;
            A.ReadBlueElement(partManager, out value);
            colorChoice.ColorTransforms.Add(new ColorTransform_Blue { Value = value });
        }

        private static void LoadBlueModElement(XmlPartManagerBase partManager)
        {
            EG_ColorChoice colorChoice = partManager.ContextStack.Get<EG_ColorChoice>();
            if (colorChoice == null)
                return;

            ST_Percentage value;
            A.ReadBlueModElement(partManager, out value);
            colorChoice.ColorTransforms.Add(new ColorTransform_BlueMod { Value = value });
        }

        private static void LoadBlueOffElement(XmlPartManagerBase partManager)
        {
            EG_ColorChoice colorChoice = partManager.ContextStack.Get<EG_ColorChoice>();
            if (colorChoice == null)
                return;

            ST_Percentage value;
            A.ReadBlueOffElement(partManager, out value);
            colorChoice.ColorTransforms.Add(new ColorTransform_BlueOff { Value = value });
        }

        /// <summary>
        /// Every bodyPr attribute is read into a local and copied one-to-one into a new
        /// CT_TextBodyProperties. Nullable locals keep an absent attribute distinct from one set to
        /// a default, and SaveBodyPrElement passes the same fields back in the same order.
        /// TextUpright is the only non-nullable flag, so after loading it always holds a value.
        /// </summary>
        private static void LoadBodyPrElement(XmlPartManagerBase partManager)
        {
            CT_TextBody textBody = partManager.ContextStack.Get<CT_TextBody>();
            if (textBody == null)
                return;

            int? rotation;
            bool? paragraphSpacing;
            ST_TextVertOverflowType? textVerticalOverflow;
            ST_TextHorzOverflowType? textHorizontalOverflow;
            ST_TextVerticalType? verticalText;
            ST_TextWrappingType? textWrappingType;
            ST_Coordinate32? leftInset, topInset, rightInset, bottomInset;
            int? numberOfColumns, spaceBetweenColumns;
            bool? columnsRightToLeft, fromWordArt;
            ST_TextAnchoringType? anchor;
            bool? anchorCenter, forceAntiAlias;
            bool textUpright;
            bool? compatibleLineSpacing;

            A.ReadBodyPrElement(partManager,
                out rotation,
                out paragraphSpacing,
                out textVerticalOverflow,
                out textHorizontalOverflow,
                out verticalText,
                out textWrappingType,
                out leftInset,
                out topInset,
                out rightInset,
                out bottomInset,
                out numberOfColumns,
                out spaceBetweenColumns,
                out columnsRightToLeft,
                out fromWordArt,
                out anchor,
                out anchorCenter,
                out forceAntiAlias,
                out textUpright,
                out compatibleLineSpacing);

            textBody.BodyProperties = new CT_TextBodyProperties
            {
                Rotation = rotation,
                ParagraphSpacing = paragraphSpacing,
                TextVerticalOverflow = textVerticalOverflow,
                TextHorizontalOverflow = textHorizontalOverflow,
                VerticalText = verticalText,
                TextWrappingType = textWrappingType,
                LeftInset = leftInset,
                TopInset = topInset,
                RightInset = rightInset,
                BottomInset = bottomInset,
                NumberOfColumns = numberOfColumns,
                SpaceBetweenColumns = spaceBetweenColumns,
                ColumnsRightToLeft = columnsRightToLeft,
                FromWordArt = fromWordArt,
                Anchor = anchor,
                AnchorCenter = anchorCenter,
                ForceAntiAlias = forceAntiAlias,
                TextUpright = textUpright,
                CompatibleLineSpacing = compatibleLineSpacing
            };
            partManager.ContextStack.Push(textBody.BodyProperties);
        }

        /// <summary>
        /// Stores a chart as a (strict element name, CT_RelId) pair in graphicData. Only the
        /// relationship id is kept, not the chart content. The name is chosen from the enclosing
        /// graphicData's Uri. Under the 2014 chartex Uri, this classic chart element is recorded
        /// under the chartex name, so SaveGraphicDataContent later writes it with
        /// Cx.WriteChartElement. Under any other Uri it keeps the classic chart name and is written
        /// with C.WriteChartElement.
        /// </summary>
        private static void LoadChartElement(XmlPartManagerBase partManager)
        {
            CT_GraphicalObjectData graphicalObjectData = partManager.ContextStack.Get<CT_GraphicalObjectData>();
            if (graphicalObjectData == null)
                return;

            string id;
            C.ReadChartElement(partManager, out id);

            string strictElementName = "http://purl.oclc.org/ooxml/drawingml/chart/chart";
            if (graphicalObjectData.Uri == "http://schemas.microsoft.com/office/drawing/2014/chartex")
                strictElementName = "http://schemas.microsoft.com/office/drawing/2014/chartex/chart";

            graphicalObjectData.ContentByStrictElementName.Add(Tuple.Create<string, object>(strictElementName, new CT_RelId { Id = id }));
        }

        /// <summary>
        /// Handles the chart element of the 2014 chartex namespace. It always records the chartex
        /// name, whatever the Uri, so the entry is written back by Cx.WriteChartElement.
        /// </summary>
        private static void LoadChartElementEx(XmlPartManagerBase partManager)
        {
            CT_GraphicalObjectData graphicalObjectData = partManager.ContextStack.Get<CT_GraphicalObjectData>();
            if (graphicalObjectData == null)
                return;

            string id;
            Cx.ReadChartElement(partManager, out id);
            graphicalObjectData.ContentByStrictElementName.Add(Tuple.Create<string, object>("http://schemas.microsoft.com/office/drawing/2014/chartex/chart", new CT_RelId { Id = id }));
        }

        /// <summary>
        /// chExt and chOff are stored only on a group transform. LoadXfrmElement creates one when
        /// the xfrm sits in group shape properties. When no CT_GroupTransform2D is found, these
        /// elements are ignored.
        /// </summary>
        private static void LoadChExtElement(XmlPartManagerBase partManager)
        {
            CT_GroupTransform2D groupTransform2D = partManager.ContextStack.Get<CT_GroupTransform2D>();
            if (groupTransform2D == null)
                return;

            ST_PositiveCoordinate cx, cy;
            A.ReadChExtElement(partManager, out cx, out cy);
            CT_PositiveSize2D positiveSize2D = new CT_PositiveSize2D { CX = cx, CY = cy };
            groupTransform2D.ChildExtents = positiveSize2D;
            partManager.ContextStack.Push(positiveSize2D);
        }

        private static void LoadChOffElement(XmlPartManagerBase partManager)
        {
            CT_GroupTransform2D groupTransform2D = partManager.ContextStack.Get<CT_GroupTransform2D>();
            if (groupTransform2D == null)
                return;

            ST_Coordinate x, y;
            A.ReadChOffElement(partManager, out x, out y);
            CT_Point2D point2D = new CT_Point2D { X = x, Y = y };
            groupTransform2D.ChildOffset = point2D;
            partManager.ContextStack.Push(point2D);
        }

        /// <summary>
        /// The cNv*Pr callbacks each build the non-visual properties for one kind of drawing object
        /// and attach them to its nv*Pr container. Lock elements and connection references later
        /// look these up on the stack, so each new object is pushed.
        /// </summary>
        private static void LoadCNvCxnSpPrElement(XmlPartManagerBase partManager)
        {
            CT_ConnectorNonVisual connectorNonVisual = partManager.ContextStack.Get<CT_ConnectorNonVisual>();
            if (connectorNonVisual == null)
                return;

            CT_NonVisualConnectorProperties nonVisualConnectorProperties = new CT_NonVisualConnectorProperties();
            connectorNonVisual.CNvCxnSpPr = nonVisualConnectorProperties;
            partManager.ContextStack.Push(nonVisualConnectorProperties);
        }

        private static void LoadCNvGraphicFramePrElement(XmlPartManagerBase partManager)
        {
            CT_GraphicalObjectFrameNonVisual graphicalObjectFrameNonVisual = partManager.ContextStack.Get<CT_GraphicalObjectFrameNonVisual>();
            if (graphicalObjectFrameNonVisual == null)
                return;

            CT_NonVisualGraphicFrameProperties nonVisualGraphicFrameProperties = new CT_NonVisualGraphicFrameProperties();
            graphicalObjectFrameNonVisual.CNvGraphicFramePr = nonVisualGraphicFrameProperties;
            partManager.ContextStack.Push(nonVisualGraphicFrameProperties);
        }

        private static void LoadCNvGrpSpPrElement(XmlPartManagerBase partManager)
        {
            CT_GroupShapeNonVisual groupShapeNonVisual = partManager.ContextStack.Get<CT_GroupShapeNonVisual>();
            if (groupShapeNonVisual == null)
                return;

            CT_NonVisualGroupDrawingShapeProps nonVisualGroupDrawingShapeProps = new CT_NonVisualGroupDrawingShapeProps();
            groupShapeNonVisual.CNvGrpSpPr = nonVisualGroupDrawingShapeProps;
            partManager.ContextStack.Push(nonVisualGroupDrawingShapeProps);
        }

        /// <summary>
        /// PreferRelativeResize is read through DrawingPropertiesNamespace, the same namespace that
        /// owns the surrounding nvPicPr. The pushed object is the owner that picLocks looks for.
        /// </summary>
        private static void LoadCNvPicPrElement(XmlPartManagerBase partManager)
        {
            CT_PictureNonVisual pictureNonVisual = partManager.ContextStack.Get<CT_PictureNonVisual>();
            if (pictureNonVisual == null)
                return;

            bool preferRelativeResize;
            partManager.DocumentManager.DrawingPropertiesNamespace.ReadCNvPicPrElement(partManager, out preferRelativeResize);
            CT_NonVisualPictureProperties nonVisualPictureProperties = new CT_NonVisualPictureProperties { PreferRelativeResize = preferRelativeResize };
            pictureNonVisual.CNvPicPr = nonVisualPictureProperties;
            partManager.ContextStack.Push(nonVisualPictureProperties);
        }

        /// <summary>
        /// The lookup uses the common type CT_NonVisualBase, so one callback serves every nv
        /// container that derives from it. It stores id, name, description, hidden flag and title.
        /// SaveCNvPrElement writes those five fields in the same order.
        /// </summary>
        private static void LoadCNvPrElement(XmlPartManagerBase partManager)
        {
            CT_NonVisualBase nonVisual = partManager.ContextStack.Get<CT_NonVisualBase>();
            if (nonVisual == null)
                return;

            ST_DrawingElementId id;
            string name, descr;
            bool hidden;
            string title;
            partManager.DocumentManager.DrawingPropertiesNamespace.ReadCNvPrElement(partManager, out id, out name, out descr, out hidden, out title);
            CT_NonVisualDrawingProps nonVisualDrawingProps = new CT_NonVisualDrawingProps { Id = id, Name = name, Descr = descr, Hidden = hidden, Title = title };
            nonVisual.CNvPr = nonVisualDrawingProps;
            partManager.ContextStack.Push(nonVisualDrawingProps);
        }

        /// <summary>
        /// Only the txBox flag is read. The pushed object is what spLocks attaches to.
        /// </summary>
        private static void LoadCNvSpPrElement(XmlPartManagerBase partManager)
        {
            CT_ShapeNonVisual shapeNonVisual = partManager.ContextStack.Get<CT_ShapeNonVisual>();
            if (shapeNonVisual == null)
                return;

            bool txBox;
            partManager.DocumentManager.DrawingPropertiesNamespace.ReadCNvSpPrElement(partManager, out txBox);
            CT_NonVisualDrawingShapeProps nonVisualDrawingShapeProps = new CT_NonVisualDrawingShapeProps { TxBox = txBox };
            shapeNonVisual.CNvSpPr = nonVisualDrawingShapeProps;
            partManager.ContextStack.Push(nonVisualDrawingShapeProps);
        }

        /// <summary>
        /// A connector is created and pushed even when no IShapesOwner is found, so its subtree
        /// still loads. Without an owner, the connector simply is not linked into the model.
        /// AddShape also receives the DocumentManager, so the owner can use document-level state
        /// when it adds the shape.
        /// </summary>
        private static void LoadCxnSpElement(XmlPartManagerBase partManager)
        {
            IShapesOwner shapesOwner = partManager.ContextStack.Get<IShapesOwner>();

            string macro;
            bool fPublished;
            partManager.DocumentManager.DrawingPropertiesNamespace.ReadCxnSpElement(partManager, out macro, out fPublished);
            CT_Connector connector = new CT_Connector { Macro = macro, FPublished = fPublished };

            if (shapesOwner != null)
                shapesOwner.AddShape(partManager.DocumentManager, connector);

            partManager.ContextStack.Push(connector);
        }

        /// <summary>
        /// comp, gray and inv have no attributes, so no reader is called. Only the presence of the
        /// transform is recorded, as an entry in the color's list.
        /// </summary>
        private static void LoadCompElement(XmlPartManagerBase partManager)
        {
            EG_ColorChoice colorChoice = partManager.ContextStack.Get<EG_ColorChoice>();
            if (colorChoice == null)
                return;

            colorChoice.ColorTransforms.Add(new ColorTransform_Comp());
        }

        /// <summary>
        /// The font slots cs, ea and latin each build a CT_TextFont on the character properties
        /// found on the stack (rPr or defRPr). The readers differ in charset: cs returns a nullable
        /// charset, while ea and latin return a plain sbyte. Only cs can therefore record an absent
        /// charset as null, which SaveCsElement later writes as 1.
        /// </summary>
        private static void LoadCsElement(XmlPartManagerBase partManager)
        {
            CT_TextCharacterProperties textCharacterProperties = partManager.ContextStack.Get<CT_TextCharacterProperties>();
            if (textCharacterProperties == null)
                return;

            string typeface;
            ST_Panose panose;
            sbyte? pitchFamily, charset;
            A.ReadCsElement(partManager, out typeface, out panose, out pitchFamily, out charset, true);
            CT_TextFont textFont = new CT_TextFont { Typeface = typeface, Panose = panose, PitchFamily = pitchFamily, Charset = charset };
            textCharacterProperties.Cs = textFont;
            partManager.ContextStack.Push(textFont);
        }

        /// <summary>
        /// Ten lock flags are read and copied into CT_ConnectorLocking. SaveCxnSpLocksElement
        /// writes them back in the same argument order, so both lists must stay aligned whenever a
        /// flag is added or reordered.
        /// </summary>
        private static void LoadCxnSpLocksElement(XmlPartManagerBase partManager)
        {
            CT_NonVisualConnectorProperties nonVisualConnectorProperties = partManager.ContextStack.Get<CT_NonVisualConnectorProperties>();
            if (nonVisualConnectorProperties == null)
                return;

            bool noGrp, noSelect, noRot, noChangeAspect, noMove, noResize, noEditPoints, noAdjustHandles, noChangeArrowheads, noChangeShapeType;
            partManager.DocumentManager.DrawingPropertiesNamespace.ReadCxnSpLocksElement(partManager, out noGrp, out noSelect, out noRot, out noChangeAspect, out noMove, out noResize, out noEditPoints, out noAdjustHandles, out noChangeArrowheads, out noChangeShapeType);
            CT_ConnectorLocking connectorLocking = new CT_ConnectorLocking
            {
                NoGrp = noGrp,
                NoSelect = noSelect,
                NoRot = noRot,
                NoChangeAspect = noChangeAspect,
                NoMove = noMove,
                NoResize = noResize,
                NoEditPoints = noEditPoints,
                NoAdjustHandles = noAdjustHandles,
                NoChangeArrowheads = noChangeArrowheads,
                NoChangeShapeType = noChangeShapeType
            };
            nonVisualConnectorProperties.CxnSpLocks = connectorLocking;
            partManager.ContextStack.Push(connectorLocking);
        }

        /// <summary>
        /// Like cs, but the reader returns a non-nullable charset, so the stored Charset always has
        /// a value after loading ea.
        /// </summary>
        private static void LoadEaElement(XmlPartManagerBase partManager)
        {
            CT_TextCharacterProperties textCharacterProperties = partManager.ContextStack.Get<CT_TextCharacterProperties>();
            if (textCharacterProperties == null)
                return;

            string typeface;
            ST_Panose panose;
            sbyte? pitchFamily;
            sbyte charset;
            A.ReadEaElement(partManager, out typeface, out panose, out pitchFamily, out charset);
            CT_TextFont textFont = new CT_TextFont { Typeface = typeface, Panose = panose, PitchFamily = pitchFamily, Charset = charset };
            textCharacterProperties.Ea = textFont;
            partManager.ContextStack.Push(textFont);
        }

        /// <summary>
        /// lnRef, fillRef and effectRef share CT_StyleMatrixReference and differ only in which
        /// ShapeStyle slot they fill. Pushing the reference lets a color child reach it through
        /// ApplyColoChoiceToCurrent, unless a CT_Color or solid fill is found first.
        /// </summary>
        private static void LoadEffectRefElement(XmlPartManagerBase partManager)
        {
            CT_ShapeStyle shapeStyle = partManager.ContextStack.Get<CT_ShapeStyle>();
            if (shapeStyle == null)
                return;

            uint idx;
            A.ReadEffectRefElement(partManager, out idx);
            CT_StyleMatrixReference styleMatrixReference = new CT_StyleMatrixReference { Idx = idx };
            shapeStyle.EffectRef = styleMatrixReference;
            partManager.ContextStack.Push(styleMatrixReference);
        }

        /// <summary>
        /// stCxn and endCxn each carry the id of the connected object and a connection-site index.
        /// Both attach to the connector properties created by LoadCNvCxnSpPrElement.
        /// </summary>
        private static void LoadEndCxnElement(XmlPartManagerBase partManager)
        {
            CT_NonVisualConnectorProperties nonVisualConnectorProperties = partManager.ContextStack.Get<CT_NonVisualConnectorProperties>();
            if (nonVisualConnectorProperties == null)
                return;

            uint id, idx;
            partManager.DocumentManager.DrawingPropertiesNamespace.ReadEndCxnElement(partManager, out id, out idx);
            CT_Connection connection = new CT_Connection { Id = id, Idx = idx };
            nonVisualConnectorProperties.EndCxn = connection;
            partManager.ContextStack.Push(connection);
        }

        /// <summary>
        /// ext stores width and height in the transform created by LoadXfrmElement. The extents are
        /// pushed as a context object for this element's scope.
        /// </summary>
        private static void LoadExtElement(XmlPartManagerBase partManager)
        {
            CT_Transform2D transform2D = partManager.ContextStack.Get<CT_Transform2D>();
            if (transform2D == null)
                return;

            ST_PositiveCoordinate cx, cy;
            A.ReadExtElement(partManager, out cx, out cy);
            CT_PositiveSize2D positiveSize2D = new CT_PositiveSize2D { CX = cx, CY = cy };
            transform2D.Extents = positiveSize2D;
            partManager.ContextStack.Push(positiveSize2D);
        }

        /// <summary>
        /// Nothing from the extension list is copied into the model. Only the shared marker
        /// instance is pushed for this element's scope.
        /// </summary>
        private static void LoadExtLstElement(XmlPartManagerBase partManager)
        {
            partManager.ContextStack.Push(IgnoreChildrenMarker.Instance);
        }

        /// <summary>
        /// fillRect is taken only inside stretch, whose CT_StretchInfoProperties was pushed by
        /// LoadStretchElement. The four values are stored as the left, top, right and bottom fields
        /// of a CT_RelativeRect.
        /// </summary>
        private static void LoadFillRectElement(XmlPartManagerBase partManager)
        {
            CT_StretchInfoProperties stretchInfoProperties = partManager.ContextStack.Get<CT_StretchInfoProperties>();
            if (stretchInfoProperties == null)
                return;

            ST_Percentage l, t, r, b;
            A.ReadFillRectElement(partManager, out l, out t, out r, out b);
            CT_RelativeRect relativeRect = new CT_RelativeRect { L = l, T = t, R = r, B = b };
            stretchInfoProperties.FillRect = relativeRect;
            partManager.ContextStack.Push(relativeRect);
        }

        private static void LoadFillRefElement(XmlPartManagerBase partManager)
        {
            CT_ShapeStyle shapeStyle = partManager.ContextStack.Get<CT_ShapeStyle>();
            if (shapeStyle == null)
                return;

            uint idx;
            A.ReadFillRefElement(partManager, out idx);
            CT_StyleMatrixReference styleMatrixReference = new CT_StyleMatrixReference { Idx = idx };
            shapeStyle.FillRef = styleMatrixReference;
            partManager.ContextStack.Push(styleMatrixReference);
        }

        /// <summary>
        /// A field element is loaded as a regular text run appended to the paragraph's R list. Its
        /// t child fills the run's text, so on save the field comes out as an ordinary r element.
        /// </summary>
        private static void LoadFldElement(XmlPartManagerBase partManager)
        {
            CT_TextParagraph textParagraph = partManager.ContextStack.Get<CT_TextParagraph>();
            if (textParagraph == null)
                return;

            CT_RegularTextRun regularTextRun = new CT_RegularTextRun();
            textParagraph.R.Add(regularTextRun);
            partManager.ContextStack.Push(regularTextRun);
        }

        /// <summary>
        /// A font reference uses a font collection index instead of a uint. It is the last owner
        /// that ApplyColoChoiceToCurrent checks, so a color under fontRef lands here only when no
        /// CT_Color, solid fill or style matrix reference is found.
        /// </summary>
        private static void LoadFontRefElement(XmlPartManagerBase partManager)
        {
            CT_ShapeStyle shapeStyle = partManager.ContextStack.Get<CT_ShapeStyle>();
            if (shapeStyle == null)
                return;

            ST_FontCollectionIndex idx;
            A.ReadFontRefElement(partManager, out idx);
            CT_FontReference fontReference = new CT_FontReference { Idx = idx };
            shapeStyle.FontRef = fontReference;
            partManager.ContextStack.Push(fontReference);
        }

        /// <summary>
        /// Each guide keeps its name and formula text. Guides are appended in document order, and
        /// SaveAvLstElement writes them back in that order.
        /// </summary>
        private static void LoadGdElement(XmlPartManagerBase partManager)
        {
            CT_GeomGuideList geomGuideList = partManager.ContextStack.Get<CT_GeomGuideList>();
            if (geomGuideList == null)
                return;

            string name, fmla;
            A.ReadGdElement(partManager, out name, out fmla);
            CT_GeomGuide geomGuide = new CT_GeomGuide { Name = name, Fmla = fmla };
            geomGuideList.Gd.Add(geomGuide);
            partManager.ContextStack.Push(geomGuide);
        }

        /// <summary>
        /// The graphic is pushed even when no frame is found, so graphicData below still has a
        /// parent to attach to. In that case the whole subtree is loaded but not linked into the
        /// model.
        /// </summary>
        private static void LoadGraphicElement(XmlPartManagerBase partManager)
        {
            CT_GraphicalObjectFrame graphicalObjectFrame = partManager.ContextStack.Get<CT_GraphicalObjectFrame>();
            CT_GraphicalObject graphicalObject = new CT_GraphicalObject();

            if (graphicalObjectFrame != null)
                graphicalObjectFrame.Graphic = graphicalObject;

            partManager.ContextStack.Push(graphicalObject);
        }

        /// <summary>
        /// The Uri is captured before any content loads. LoadChartElement reads it to decide the
        /// strict name under which a chart reference is recorded.
        /// </summary>
        private static void LoadGraphicDataElement(XmlPartManagerBase partManager)
        {
            CT_GraphicalObject graphicalObject = partManager.ContextStack.Get<CT_GraphicalObject>();
            if (graphicalObject == null)
                return;

            string uri;
            A.ReadGraphicDataElement(partManager, out uri);
            CT_GraphicalObjectData graphicalObjectData = new CT_GraphicalObjectData { Uri = uri };
            graphicalObject.GraphicData = graphicalObjectData;
            partManager.ContextStack.Push(graphicalObjectData);
        }

        /// <summary>
        /// A graphic frame is created and pushed even without an IShapesOwner, so that
        /// nvGraphicFramePr, xfrm and graphic still have a frame to attach to.
        /// </summary>
        private static void LoadGraphicFrameElement(XmlPartManagerBase partManager)
        {
            IShapesOwner shapesOwner = partManager.ContextStack.Get<IShapesOwner>();

            string macro;
            bool fPublished;
            partManager.DocumentManager.DrawingPropertiesNamespace.ReadGraphicFrameElement(partManager, out macro, out fPublished);
            CT_GraphicalObjectFrame graphicalObjectFrame = new CT_GraphicalObjectFrame { Macro = macro, FPublished = fPublished };

            if (shapesOwner != null)
                shapesOwner.AddShape(partManager.DocumentManager, graphicalObjectFrame);

            partManager.ContextStack.Push(graphicalObjectFrame);
        }

        /// <summary>
        /// The lock flags are not stored. Instead, the method scans the element's attributes for an
        /// isSupported extension attribute, matching on strict qualified names so that any
        /// namespace prefix compares equal. When no matching attribute has a value, or its value
        /// parses as false through ST_OnOff, the document manager is told that unsupported content
        /// was found. Only an explicit true suppresses that notification.
        /// </summary>
        private static void LoadGraphicFrameLocksElement(XmlPartManagerBase partManager)
        {
            AttributeValue isSupportedAttribute = partManager.XmlReadManager.CurrentElementAttributes.FirstOrDefault(
                v => v.AttributeName.GetStrictQualifiedName(partManager.DocumentManager) == "http://schemas.Infragistics.Reveal.com/officeExtensions/isSupported");

            if (isSupportedAttribute.Value == null || !ST_OnOff.ParseBool(isSupportedAttribute.Value))
                partManager.DocumentManager.OnUnsupportedContentDetected();
        }

        private static void LoadGrayElement(XmlPartManagerBase partManager)
        {
            EG_ColorChoice colorChoice = partManager.ContextStack.Get<EG_ColorChoice>();
            if (colorChoice == null)
                return;

            colorChoice.ColorTransforms.Add(new ColorTransform_Gray());
        }

        private static void LoadGreenElement(XmlPartManagerBase partManager)
        {
            EG_ColorChoice colorChoice = partManager.ContextStack.Get<EG_ColorChoice>();
            if (colorChoice == null)
                return;

            ST_Percentage value;
            A.ReadGreenElement(partManager, out value);
            colorChoice.ColorTransforms.Add(new ColorTransform_Green { Value = value });
        }

        private static void LoadGreenModElement(XmlPartManagerBase partManager)
        {
            EG_ColorChoice colorChoice = partManager.ContextStack.Get<EG_ColorChoice>();
            if (colorChoice == null)
                return;

            ST_Percentage value;
            A.ReadGreenModElement(partManager, out value);
            colorChoice.ColorTransforms.Add(new ColorTransform_GreenMod { Value = value });
        }

        private static void LoadGreenOffElement(XmlPartManagerBase partManager)
        {
            EG_ColorChoice colorChoice = partManager.ContextStack.Get<EG_ColorChoice>();
            if (colorChoice == null)
                return;

            ST_Percentage value;
            A.ReadGreenOffElement(partManager, out value);
            colorChoice.ColorTransforms.Add(new ColorTransform_GreenOff { Value = value });
        }

        /// <summary>
        /// A group fill is attached only when shape properties are on top of the stack. It is
        /// pushed so that it also acts as the current context for its own scope.
        /// </summary>
        private static void LoadGroupFillElement(XmlPartManagerBase partManager)
        {
            CT_GroupFillProperties groupFillProperties = new CT_GroupFillProperties();
            ApplyFillProperties(partManager, groupFillProperties);
            partManager.ContextStack.Push(groupFillProperties);
        }

        /// <summary>
        /// A group shape is created and pushed even when no IShapesOwner is found. SaveGrpSpElement
        /// writes the group's Shapes list, so the child shapes must end up in that list to be
        /// saved.
        /// </summary>
        private static void LoadGrpSpElement(XmlPartManagerBase partManager)
        {
            IShapesOwner shapesOwner = partManager.ContextStack.Get<IShapesOwner>();
            CT_GroupShape groupShape = new CT_GroupShape();

            if (shapesOwner != null)
                shapesOwner.AddShape(partManager.DocumentManager, groupShape);

            partManager.ContextStack.Push(groupShape);
        }

        /// <summary>
        /// Seven group lock flags are read through DrawingPropertiesNamespace.
        /// SaveGrpSpLocksElement writes them back in the same order.
        /// </summary>
        private static void LoadGrpSpLocksElement(XmlPartManagerBase partManager)
        {
            CT_NonVisualGroupDrawingShapeProps nonVisualGroupDrawingShapeProps = partManager.ContextStack.Get<CT_NonVisualGroupDrawingShapeProps>();
            if (nonVisualGroupDrawingShapeProps == null)
                return;

            bool noGrp, noUngrp, noSelect, noRot, noChangeAspect, noMove, noResize;
            partManager.DocumentManager.DrawingPropertiesNamespace.ReadGrpSpLocksElement(partManager, out noGrp, out noUngrp, out noSelect, out noRot, out noChangeAspect, out noMove, out noResize);
            CT_GroupLocking groupLocking = new CT_GroupLocking
            {
                NoGrp = noGrp,
                NoUngrp = noUngrp,
                NoSelect = noSelect,
                NoRot = noRot,
                NoChangeAspect = noChangeAspect,
                NoMove = noMove,
                NoResize = noResize
            };
            nonVisualGroupDrawingShapeProps.GrpSpLocks = groupLocking;
            partManager.ContextStack.Push(groupLocking);
        }

        /// <summary>
        /// Only the black-and-white mode is read here. The pushed properties are what
        /// LoadXfrmElement's last branch looks for, so an xfrm inside grpSpPr becomes a group
        /// transform.
        /// </summary>
        private static void LoadGrpSpPrElement(XmlPartManagerBase partManager)
        {
            CT_GroupShape groupShape = partManager.ContextStack.Get<CT_GroupShape>();
            if (groupShape == null)
                return;

            ST_BlackWhiteMode? bwMode;
            partManager.DocumentManager.DrawingPropertiesNamespace.ReadGrpSpPrElement(partManager, out bwMode);
            CT_GroupShapeProperties groupShapeProperties = new CT_GroupShapeProperties { BwMode = bwMode };
            groupShape.GrpSpPr = groupShapeProperties;
            partManager.ContextStack.Push(groupShapeProperties);
        }

        /// <summary>
        /// Line ends live under ln. Type, width and length are nullable, so attributes that were
        /// absent stay absent when SaveHeadEndElement writes them back.
        /// </summary>
        private static void LoadHeadEndElement(XmlPartManagerBase partManager)
        {
            CT_LineProperties lineProperties = partManager.ContextStack.Get<CT_LineProperties>();
            if (lineProperties == null)
                return;

            ST_LineEndType? type;
            ST_LineEndWidth? w;
            ST_LineEndLength? len;
            A.ReadHeadEndElement(partManager, out type, out w, out len);
            CT_LineEndProperties lineEndProperties = new CT_LineEndProperties { Type = type, W = w, Len = len };
            lineProperties.HeadEnd = lineEndProperties;
            partManager.ContextStack.Push(lineEndProperties);
        }

        /// <summary>
        /// Hue transforms use angle types: hue takes a positive fixed angle and hueOff a signed
        /// ST_Angle. hueMod, by contrast, is a positive percentage.
        /// </summary>
        private static void LoadHueElement(XmlPartManagerBase partManager)
        {
            EG_ColorChoice colorChoice = partManager.ContextStack.Get<EG_ColorChoice>();
            if (colorChoice == null)
                return;

            ST_PositiveFixedAngle value;
            A.ReadHueElement(partManager, out value);
            colorChoice.ColorTransforms.Add(new ColorTransform_Hue { Value = value });
        }

        private static void LoadHueModElement(XmlPartManagerBase partManager)
        {
            EG_ColorChoice colorChoice = partManager.ContextStack.Get<EG_ColorChoice>();
            if (colorChoice == null)
                return;

            ST_PositivePercentage value;
            A.ReadHueModElement(partManager, out value);
            colorChoice.ColorTransforms.Add(new ColorTransform_HueMod { Value = value });
        }

        private static void LoadHueOffElement(XmlPartManagerBase partManager)
        {
            EG_ColorChoice colorChoice = partManager.ContextStack.Get<EG_ColorChoice>();
            if (colorChoice == null)
                return;

            ST_Angle value;
            A.ReadHueOffElement(partManager, out value);
            colorChoice.ColorTransforms.Add(new ColorTransform_HueOff { Value = value });
        }

        private static void LoadInvElement(XmlPartManagerBase partManager)
        {
            EG_ColorChoice colorChoice = partManager.ContextStack.Get<EG_ColorChoice>();
            if (colorChoice == null)
                return;

            colorChoice.ColorTransforms.Add(new ColorTransform_Inv());
        }

        private static void LoadLatinElement(XmlPartManagerBase partManager)
        {
            CT_TextCharacterProperties textCharacterProperties = partManager.ContextStack.Get<CT_TextCharacterProperties>();
            if (textCharacterProperties == null)
                return;

            string typeface;
            ST_Panose panose;
            sbyte? pitchFamily;
            sbyte charset;
            A.ReadLatinElement(partManager, out typeface, out panose, out pitchFamily, out charset);
            CT_TextFont textFont = new CT_TextFont { Typeface = typeface, Panose = panose, PitchFamily = pitchFamily, Charset = charset };
            textCharacterProperties.Latin = textFont;
            partManager.ContextStack.Push(textFont);
        }

        /// <summary>
        /// An outline belongs to shape properties when those are found. Only when none are found
        /// are text character properties looked up. When neither is found, the ln subtree is
        /// ignored. The new line properties are pushed so that fills, headEnd and tailEnd attach to
        /// the line rather than to its owner.
        /// </summary>
        private static void LoadLnElement(XmlPartManagerBase partManager)
        {
            CT_ShapeProperties shapeProperties = partManager.ContextStack.Get<CT_ShapeProperties>();
            CT_TextCharacterProperties textCharacterProperties = shapeProperties == null ? partManager.ContextStack.Get<CT_TextCharacterProperties>() : null;
            if (shapeProperties == null && textCharacterProperties == null)
                return;

            ST_LineWidth? w;
            ST_LineCap? cap;
            ST_CompoundLine? cmpd;
            ST_PenAlignment? algn;
            A.ReadLnElement(partManager, out w, out cap, out cmpd, out algn);
            CT_LineProperties lineProperties = new CT_LineProperties { W = w, Cap = cap, Cmpd = cmpd, Algn = algn };

            if (shapeProperties != null)
                shapeProperties.Ln = lineProperties;
            else
                textCharacterProperties.Ln = lineProperties;

            partManager.ContextStack.Push(lineProperties);
        }

        private static void LoadLnRefElement(XmlPartManagerBase partManager)
        {
            CT_ShapeStyle shapeStyle = partManager.ContextStack.Get<CT_ShapeStyle>();
            if (shapeStyle == null)
                return;

            uint idx;
            A.ReadLnRefElement(partManager, out idx);
            CT_StyleMatrixReference styleMatrixReference = new CT_StyleMatrixReference { Idx = idx };
            shapeStyle.LnRef = styleMatrixReference;
            partManager.ContextStack.Push(styleMatrixReference);
        }

        /// <summary>
        /// The list style is attached to the text body and pushed, so lvl1pPr can find it.
        /// </summary>
        private static void LoadLstStyleElement(XmlPartManagerBase partManager)
        {
            CT_TextBody textBody = partManager.ContextStack.Get<CT_TextBody>();
            if (textBody == null)
                return;

            CT_TextListStyle textListStyle = new CT_TextListStyle();
            textBody.LstStyle = textListStyle;
            partManager.ContextStack.Push(textListStyle);
        }

        /// <summary>
        /// The level's paragraph properties are read in one call to
        /// CT_TextParagraphProperties.Read_CT_TextParagraphProperties instead of attribute by
        /// attribute. They are then pushed so that a defRPr child attaches to them.
        /// </summary>
        private static void LoadLvl1pPrElement(XmlPartManagerBase partManager)
        {
            CT_TextListStyle textListStyle = partManager.ContextStack.Get<CT_TextListStyle>();
            if (textListStyle == null)
                return;

            CT_TextParagraphProperties textParagraphProperties = CT_TextParagraphProperties.Read_CT_TextParagraphProperties(partManager);
            textListStyle.Lvl1pPr = textParagraphProperties;
            partManager.ContextStack.Push(textParagraphProperties);
        }

        /// <summary>
        /// defRPr reads the same attribute set as rPr, passing the defRPr strict element name to
        /// the shared reader. The font size arrives as ST_TextFontSize and is stored as a plain int
        /// through a cast, and a missing size stays null. The result becomes the paragraph
        /// properties' DefRPr and is pushed so that latin, ea, cs, ln and fills attach to it.
        /// </summary>
        private static void LoadDefRPrElement(XmlPartManagerBase partManager)
        {
            CT_TextParagraphProperties textParagraphProperties = partManager.ContextStack.Get<CT_TextParagraphProperties>();
            if (textParagraphProperties == null)
                return;

            bool? kumimoji;
            string lang, altLang;
            ST_TextFontSize? sz;
            bool? b, i;
            ST_TextUnderlineType? u;
            ST_TextStrikeType? strike;
            int? kern;
            ST_TextCapsType? cap;
            ST_TextPoint? spc;
            bool? normalizeH;
            ST_Percentage? baseline;
            bool? noProof, dirty, err, smtClean;
            uint? smtId;
            string bmk;

            A.ReadRPrElement(partManager, out kumimoji, out lang, out altLang, out sz, out b, out i, out u, out strike,
                out kern, out cap, out spc, out normalizeH, out baseline, out noProof, out dirty, out err,
                out smtClean, out smtId, out bmk, "http://purl.oclc.org/ooxml/drawingml/main/defRPr", true);

            CT_TextCharacterProperties textCharacterProperties = new CT_TextCharacterProperties
            {
                Kumimoji = kumimoji,
                Lang = lang,
                AltLang = altLang,
                Sz = sz == null ? (int?)null : (int)sz.Value,
                B = b,
                I = i,
                U = u,
                Strike = strike,
                Kern = kern,
                Cap = cap,
                Spc = spc,
                NormalizeH = normalizeH,
                Baseline = baseline,
                NoProof = noProof,
                Dirty = dirty,
                Err = err,
                SmtClean = smtClean,
                SmtId = smtId,
                Bmk = bmk
            };
            textParagraphProperties.DefRPr = textCharacterProperties;
            partManager.ContextStack.Push(textCharacterProperties);
        }

        private static void LoadLumElement(XmlPartManagerBase partManager)
        {
            EG_ColorChoice colorChoice = partManager.ContextStack.Get<EG_ColorChoice>();
            if (colorChoice == null)
                return;

            ST_Percentage value;
            A.ReadLumElement(partManager, out value);
            colorChoice.ColorTransforms.Add(new ColorTransform_Lum { Value = value });
        }

        private static void LoadLumModElement(XmlPartManagerBase partManager)
        {
            EG_ColorChoice colorChoice = partManager.ContextStack.Get<EG_ColorChoice>();
            if (colorChoice == null)
                return;

            ST_Percentage value;
            A.ReadLumModElement(partManager, out value);
            colorChoice.ColorTransforms.Add(new ColorTransform_LumMod { Value = value });
        }

        private static void LoadLumOffElement(XmlPartManagerBase partManager)
        {
            EG_ColorChoice colorChoice = partManager.ContextStack.Get<EG_ColorChoice>();
            if (colorChoice == null)
                return;

            ST_Percentage value;
            A.ReadLumOffElement(partManager, out value);
            colorChoice.ColorTransforms.Add(new ColorTransform_LumOff { Value = value });
        }

        /// <summary>
        /// ApplyFillOrLineFillProperties decides whether this fill belongs to a line, a shape or a
        /// text run. The fill is pushed in every case.
        /// </summary>
        private static void LoadNoFillElement(XmlPartManagerBase partManager)
        {
            CT_NoFillProperties noFillProperties = new CT_NoFillProperties();
            ApplyFillOrLineFillProperties(partManager, noFillProperties);
            partManager.ContextStack.Push(noFillProperties);
        }

        /// <summary>
        /// The nv*Pr containers are empty holders. Each is attached to its drawing object and
        /// pushed, so that cNvPr and the type-specific cNv*Pr element can find it.
        /// </summary>
        private static void LoadNvCxnSpPrElement(XmlPartManagerBase partManager)
        {
            CT_Connector connector = partManager.ContextStack.Get<CT_Connector>();
            if (connector == null)
                return;

            CT_ConnectorNonVisual connectorNonVisual = new CT_ConnectorNonVisual();
            connector.NvCxnSpPr = connectorNonVisual;
            partManager.ContextStack.Push(connectorNonVisual);
        }

        private static void LoadNvGraphicFramePrElement(XmlPartManagerBase partManager)
        {
            CT_GraphicalObjectFrame graphicalObjectFrame = partManager.ContextStack.Get<CT_GraphicalObjectFrame>();
            if (graphicalObjectFrame == null)
                return;

            CT_GraphicalObjectFrameNonVisual graphicalObjectFrameNonVisual = new CT_GraphicalObjectFrameNonVisual();
            graphicalObjectFrame.NvGraphicFramePr = graphicalObjectFrameNonVisual;
            partManager.ContextStack.Push(graphicalObjectFrameNonVisual);
        }

        private static void LoadNvGrpSpPrElement(XmlPartManagerBase partManager)
        {
            CT_GroupShape groupShape = partManager.ContextStack.Get<CT_GroupShape>();
            if (groupShape == null)
                return;

            CT_GroupShapeNonVisual groupShapeNonVisual = new CT_GroupShapeNonVisual();
            groupShape.NvGrpSpPr = groupShapeNonVisual;
            partManager.ContextStack.Push(groupShapeNonVisual);
        }

        private static void LoadNvPicPrElement(XmlPartManagerBase partManager)
        {
            CT_Picture picture = partManager.ContextStack.Get<CT_Picture>();
            if (picture == null)
                return;

            CT_PictureNonVisual pictureNonVisual = new CT_PictureNonVisual();
            picture.NvPicPr = pictureNonVisual;
            partManager.ContextStack.Push(pictureNonVisual);
        }

        private static void LoadNvSpPrElement(XmlPartManagerBase partManager)
        {
            CT_Shape shape = partManager.ContextStack.Get<CT_Shape>();
            if (shape == null)
                return;

            CT_ShapeNonVisual shapeNonVisual = new CT_ShapeNonVisual();
            shape.NvSpPr = shapeNonVisual;
            partManager.ContextStack.Push(shapeNonVisual);
        }

        /// <summary>
        /// off stores the x and y position in the transform created by LoadXfrmElement. It is
        /// ignored when no CT_Transform2D is found.
        /// </summary>
        private static void LoadOffElement(XmlPartManagerBase partManager)
        {
            CT_Transform2D transform2D = partManager.ContextStack.Get<CT_Transform2D>();
            if (transform2D == null)
                return;

            ST_Coordinate x, y;
            A.ReadOffElement(partManager, out x, out y);
            CT_Point2D point2D = new CT_Point2D { X = x, Y = y };
            transform2D.Offset = point2D;
            partManager.ContextStack.Push(point2D);
        }

        /// <summary>
        /// Paragraphs are appended to the text body's P list in document order and pushed, so that
        /// pPr, r and fld attach to the current paragraph.
        /// </summary>
        private static void LoadPElement(XmlPartManagerBase partManager)
        {
            CT_TextBody textBody = partManager.ContextStack.Get<CT_TextBody>();
            if (textBody == null)
                return;

            CT_TextParagraph textParagraph = new CT_TextParagraph();
            textBody.P.Add(textParagraph);
            partManager.ContextStack.Push(textParagraph);
        }

        /// <summary>
        /// A picture is created and pushed even without an owner. LoadBlipFillElement relies on
        /// finding this CT_Picture to choose the picture reader for its blipFill.
        /// </summary>
        private static void LoadPicElement(XmlPartManagerBase partManager)
        {
            IShapesOwner shapesOwner = partManager.ContextStack.Get<IShapesOwner>();

            string macro;
            bool fPublished;
            partManager.DocumentManager.DrawingPropertiesNamespace.ReadPicElement(partManager, out macro, out fPublished);
            CT_Picture picture = new CT_Picture { Macro = macro, FPublished = fPublished };

            if (shapesOwner != null)
                shapesOwner.AddShape(partManager.DocumentManager, picture);

            partManager.ContextStack.Push(picture);
        }

        /// <summary>
        /// Unlike connector and group locks, picture locks are read with the main drawing reader.
        /// There are eleven flags, including NoCrop, and SavePicLocksElement writes them back in
        /// the same order.
        /// </summary>
        private static void LoadPicLocksElement(XmlPartManagerBase partManager)
        {
            CT_NonVisualPictureProperties nonVisualPictureProperties = partManager.ContextStack.Get<CT_NonVisualPictureProperties>();
            if (nonVisualPictureProperties == null)
                return;

            bool noGrp, noSelect, noRot, noChangeAspect, noMove, noResize, noEditPoints, noAdjustHandles, noChangeArrowheads, noChangeShapeType, noCrop;
            A.ReadPicLocksElement(partManager, out noGrp, out noSelect, out noRot, out noChangeAspect, out noMove, out noResize, out noEditPoints, out noAdjustHandles, out noChangeArrowheads, out noChangeShapeType, out noCrop);
            CT_PictureLocking pictureLocking = new CT_PictureLocking
            {
                NoGrp = noGrp,
                NoSelect = noSelect,
                NoRot = noRot,
                NoChangeAspect = noChangeAspect,
                NoMove = noMove,
                NoResize = noResize,
                NoEditPoints = noEditPoints,
                NoAdjustHandles = noAdjustHandles,
                NoChangeArrowheads = noChangeArrowheads,
                NoChangeShapeType = noChangeShapeType,
                NoCrop = noCrop
            };
            nonVisualPictureProperties.PicLocks = pictureLocking;
            partManager.ContextStack.Push(pictureLocking);
        }

        /// <summary>
        /// Paragraph properties are read attribute by attribute and attached to the paragraph. They
        /// are pushed as context for their own scope.
        /// </summary>
        private static void LoadPPrElement(XmlPartManagerBase partManager)
        {
            CT_TextParagraph textParagraph = partManager.ContextStack.Get<CT_TextParagraph>();
            if (textParagraph == null)
                return;

            ST_TextMargin? marL, marR;
            ST_TextIndentLevelType? lvl;
            ST_TextIndent? indent;
            ST_TextAlignType? algn;
            ST_Coordinate32? defTabSz;
            bool? rtl, eaLnBrk;
            ST_TextFontAlignType? fontAlgn;
            bool? latinLnBrk, hangingPunct;
            A.ReadPPrElement(partManager, out marL, out marR, out lvl, out indent, out algn, out defTabSz, out rtl, out eaLnBrk, out fontAlgn, out latinLnBrk, out hangingPunct);
            CT_TextParagraphProperties textParagraphProperties = new CT_TextParagraphProperties
            {
                MarL = marL,
                MarR = marR,
                Lvl = lvl,
                Indent = indent,
                Algn = algn,
                DefTabSz = defTabSz,
                Rtl = rtl,
                EaLnBrk = eaLnBrk,
                FontAlgn = fontAlgn,
                LatinLnBrk = latinLnBrk,
                HangingPunct = hangingPunct
            };
            textParagraph.PPr = textParagraphProperties;
            partManager.ContextStack.Push(textParagraphProperties);
        }

        /// <summary>
        /// Colors have no required owner. The color is built and pushed first, so that its
        /// transform children find it through Get&lt;EG_ColorChoice&gt;. ApplyColoChoiceToCurrent
        /// then attaches it to whichever owner it finds.
        /// </summary>
        private static void LoadPrstClrElement(XmlPartManagerBase partManager)
        {
            ST_PresetColorVal value;
            A.ReadPrstClrElement(partManager, out value);
            CT_PresetColor_Core presetColor = new CT_PresetColor_Core { Value = value };
            partManager.ContextStack.Push(presetColor);
            ApplyColoChoiceToCurrent(partManager, presetColor);
        }

        /// <summary>
        /// A preset geometry is attached only to CT_ShapeProperties. It is pushed so that avLst can
        /// find it.
        /// </summary>
        private static void LoadPrstGeomElement(XmlPartManagerBase partManager)
        {
            CT_ShapeProperties shapeProperties = partManager.ContextStack.Get<CT_ShapeProperties>();
            if (shapeProperties == null)
                return;

            ST_ShapeType prst;
            A.ReadPrstGeomElement(partManager, out prst);
            CT_PresetGeometry2D presetGeometry2D = new CT_PresetGeometry2D { Prst = prst };
            shapeProperties.Geom = presetGeometry2D;
            partManager.ContextStack.Push(presetGeometry2D);
        }

        private static void LoadRedElement(XmlPartManagerBase partManager)
        {
            EG_ColorChoice colorChoice = partManager.ContextStack.Get<EG_ColorChoice>();
            if (colorChoice == null)
                return;

            ST_Percentage value;
            A.ReadRedElement(partManager, out value);
            colorChoice.ColorTransforms.Add(new ColorTransform_Red { Value = value });
        }

        private static void LoadRedModElement(XmlPartManagerBase partManager)
        {
            EG_ColorChoice colorChoice = partManager.ContextStack.Get<EG_ColorChoice>();
            if (colorChoice == null)
                return;

            ST_Percentage value;
            A.ReadRedModElement(partManager, out value);
            colorChoice.ColorTransforms.Add(new ColorTransform_RedMod { Value = value });
        }

        private static void LoadRedOffElement(XmlPartManagerBase partManager)
        {
            EG_ColorChoice colorChoice = partManager.ContextStack.Get<EG_ColorChoice>();
            if (colorChoice == null)
                return;

            ST_Percentage value;
            A.ReadRedOffElement(partManager, out value);
            colorChoice.ColorTransforms.Add(new ColorTransform_RedOff { Value = value });
        }

        /// <summary>
        /// A run is appended to the paragraph's R list and pushed, so that rPr and t attach to this
        /// run.
        /// </summary>
        private static void LoadRElement(XmlPartManagerBase partManager)
        {
            CT_TextParagraph textParagraph = partManager.ContextStack.Get<CT_TextParagraph>();
            if (textParagraph == null)
                return;

            CT_RegularTextRun regularTextRun = new CT_RegularTextRun();
            textParagraph.R.Add(regularTextRun);
            partManager.ContextStack.Push(regularTextRun);
        }

        /// <summary>
        /// The run's properties are read with the rPr strict element name; the same shared reader
        /// also serves defRPr. They are pushed so that latin, ea, cs, ln and fill children attach
        /// to the run's formatting.
        /// </summary>
        private static void LoadRPrElement(XmlPartManagerBase partManager)
        {
            CT_RegularTextRun regularTextRun = partManager.ContextStack.Get<CT_RegularTextRun>();
            if (regularTextRun == null)
                return;

            bool? kumimoji;
            string lang, altLang;
            ST_TextFontSize? sz;
            bool? b, i;
            ST_TextUnderlineType? u;
            ST_TextStrikeType? strike;
            int? kern;
            ST_TextCapsType? cap;
            ST_TextPoint? spc;
            bool? normalizeH;
            ST_Percentage? baseline;
            bool? noProof, dirty, err, smtClean;
            uint? smtId;
            string bmk;

            A.ReadRPrElement(partManager, out kumimoji, out lang, out altLang, out sz, out b, out i, out u, out strike,
                out kern, out cap, out spc, out normalizeH, out baseline, out noProof, out dirty, out err,
                out smtClean, out smtId, out bmk, "http://purl.oclc.org/ooxml/drawingml/main/rPr", true);

            CT_TextCharacterProperties textCharacterProperties = new CT_TextCharacterProperties
            {
                Kumimoji = kumimoji,
                Lang = lang,
                AltLang = altLang,
                Sz = sz == null ? (int?)null : (int)sz.Value,
                B = b,
                I = i,
                U = u,
                Strike = strike,
                Kern = kern,
                Cap = cap,
                Spc = spc,
                NormalizeH = normalizeH,
                Baseline = baseline,
                NoProof = noProof,
                Dirty = dirty,
                Err = err,
                SmtClean = smtClean,
                SmtId = smtId,
                Bmk = bmk
            };
            regularTextRun.RPr = textCharacterProperties;
            partManager.ContextStack.Push(textCharacterProperties);
        }

        private static void LoadSatElement(XmlPartManagerBase partManager)
        {
            EG_ColorChoice colorChoice = partManager.ContextStack.Get<EG_ColorChoice>();
            if (colorChoice == null)
                return;

            ST_Percentage value;
            A.ReadSatElement(partManager, out value);
            colorChoice.ColorTransforms.Add(new ColorTransform_Sat { Value = value });
        }

        private static void LoadSatModElement(XmlPartManagerBase partManager)
        {
            EG_ColorChoice colorChoice = partManager.ContextStack.Get<EG_ColorChoice>();
            if (colorChoice == null)
                return;

            ST_Percentage value;
            A.ReadSatModElement(partManager, out value);
            colorChoice.ColorTransforms.Add(new ColorTransform_SatMod { Value = value });
        }

        private static void LoadSatOffElement(XmlPartManagerBase partManager)
        {
            EG_ColorChoice colorChoice = partManager.ContextStack.Get<EG_ColorChoice>();
            if (colorChoice == null)
                return;

            ST_Percentage value;
            A.ReadSatOffElement(partManager, out value);
            colorChoice.ColorTransforms.Add(new ColorTransform_SatOff { Value = value });
        }

        /// <summary>
        /// Same flow as LoadPrstClrElement: the color is pushed before it is attached, so its
        /// transforms land in it wherever it ends up.
        /// </summary>
        private static void LoadSchemeClrElement(XmlPartManagerBase partManager)
        {
            ST_SchemeColorVal value;
            A.ReadSchemeClrElement(partManager, out value);
            CT_SchemeColor schemeColor = new CT_SchemeColor { Value = value };
            partManager.ContextStack.Push(schemeColor);
            ApplyColoChoiceToCurrent(partManager, schemeColor);
        }

        private static void LoadShadeElement(XmlPartManagerBase partManager)
        {
            EG_ColorChoice colorChoice = partManager.ContextStack.Get<EG_ColorChoice>();
            if (colorChoice == null)
                return;

            ST_PositiveFixedPercentage value;
            A.ReadShadeElement(partManager, out value);
            colorChoice.ColorTransforms.Add(new ColorTransform_Shade { Value = value });
        }

        /// <summary>
        /// Only the slicer's name is recorded, keyed by the slicer strict element name.
        /// SaveGraphicDataContent writes it back only when the entry carries that exact name.
        /// </summary>
        private static void LoadSlicerElement(XmlPartManagerBase partManager)
        {
            CT_GraphicalObjectData graphicalObjectData = partManager.ContextStack.Get<CT_GraphicalObjectData>();
            if (graphicalObjectData == null)
                return;

            string name;
            Slicer.ReadSlicerElement(partManager, out name);
            graphicalObjectData.ContentByStrictElementName.Add(Tuple.Create<string, object>("http://schemas.microsoft.com/office/drawing/2010/slicer/slicer", new CT_Slicer { Name = name }));
        }

        /// <summary>
        /// The solid fill is pushed whether or not ApplyFillOrLineFillProperties found an owner, so
        /// its color child always has a solid fill to land in through ApplyColoChoiceToCurrent.
        /// </summary>
        private static void LoadSolidFillElement(XmlPartManagerBase partManager)
        {
            CT_SolidFillProperties solidFillProperties = new CT_SolidFillProperties();
            ApplyFillOrLineFillProperties(partManager, solidFillProperties);
            partManager.ContextStack.Push(solidFillProperties);
        }

        /// <summary>
        /// The shape's macro, text link and lock-text flags are read through
        /// DrawingPropertiesNamespace. The shape is pushed so that nvSpPr, spPr, style and txBody
        /// attach to it.
        /// </summary>
        private static void LoadSpElement(XmlPartManagerBase partManager)
        {
            IShapesOwner shapesOwner = partManager.ContextStack.Get<IShapesOwner>();

            string macro, textlink;
            bool fLocksText, fPublished;
            partManager.DocumentManager.DrawingPropertiesNamespace.ReadSpElement(partManager, out macro, out textlink, out fLocksText, out fPublished);
            CT_Shape shape = new CT_Shape { Macro = macro, Textlink = textlink, FLocksText = fLocksText, FPublished = fPublished };

            if (shapesOwner != null)
                shapesOwner.AddShape(partManager.DocumentManager, shape);

            partManager.ContextStack.Push(shape);
        }

        private static void LoadSpLocksElement(XmlPartManagerBase partManager)
        {
            CT_NonVisualDrawingShapeProps nonVisualDrawingShapeProps = partManager.ContextStack.Get<CT_NonVisualDrawingShapeProps>();
            if (nonVisualDrawingShapeProps == null)
                return;

            bool noGrp, noSelect, noRot, noChangeAspect, noMove, noResize, noEditPoints, noAdjustHandles, noChangeArrowheads, noChangeShapeType, noTextEdit;
            A.ReadSpLocksElement(partManager, out noGrp, out noSelect, out noRot, out noChangeAspect, out noMove, out noResize, out noEditPoints, out noAdjustHandles, out noChangeArrowheads, out noChangeShapeType, out noTextEdit);
            CT_ShapeLocking shapeLocking = new CT_ShapeLocking
            {
                NoGrp = noGrp,
                NoSelect = noSelect,
                NoRot = noRot,
                NoChangeAspect = noChangeAspect,
                NoMove = noMove,
                NoResize = noResize,
                NoEditPoints = noEditPoints,
                NoAdjustHandles = noAdjustHandles,
                NoChangeArrowheads = noChangeArrowheads,
                NoChangeShapeType = noChangeShapeType,
                NoTextEdit = noTextEdit
            };
            nonVisualDrawingShapeProps.SpLocks = shapeLocking;
            partManager.ContextStack.Push(shapeLocking);
        }

        /// <summary>
        /// Owners are found through ICT_ShapePropertiesOwner rather than through a concrete type,
        /// so one callback serves every drawing object that implements it. The pushed properties
        /// receive xfrm, prstGeom, fills and ln.
        /// </summary>
        private static void LoadSpPrElement(XmlPartManagerBase partManager)
        {
            ICT_ShapePropertiesOwner shapePropertiesOwner = partManager.ContextStack.Get<ICT_ShapePropertiesOwner>();
            if (shapePropertiesOwner == null)
                return;

            ST_BlackWhiteMode? bwMode;
            partManager.DocumentManager.DrawingPropertiesNamespace.ReadSpPrElement(partManager, out bwMode);
            CT_ShapeProperties shapeProperties = new CT_ShapeProperties { BwMode = bwMode };
            shapePropertiesOwner.SpPr = shapeProperties;
            partManager.ContextStack.Push(shapeProperties);
        }

        /// <summary>
        /// srcRect is stored on the blip fill found on the stack and uses the same CT_RelativeRect
        /// type as fillRect.
        /// </summary>
        private static void LoadSrcRectElement(XmlPartManagerBase partManager)
        {
            CT_BlipFillProperties blipFillProperties = partManager.ContextStack.Get<CT_BlipFillProperties>();
            if (blipFillProperties == null)
                return;

            ST_Percentage l, t, r, b;
            A.ReadSrcRectElement(partManager, out l, out t, out r, out b);
            CT_RelativeRect relativeRect = new CT_RelativeRect { L = l, T = t, R = r, B = b };
            blipFillProperties.SrcRect = relativeRect;
            partManager.ContextStack.Push(relativeRect);
        }

        private static void LoadSrgbClrElement(XmlPartManagerBase partManager)
        {
            ST_HexColorRGB value;
            A.ReadSrgbClrElement(partManager, out value);
            CT_SRgbColor srgbColor = new CT_SRgbColor { Value = value };
            partManager.ContextStack.Push(srgbColor);
            ApplyColoChoiceToCurrent(partManager, srgbColor);
        }

        private static void LoadStCxnElement(XmlPartManagerBase partManager)
        {
            CT_NonVisualConnectorProperties nonVisualConnectorProperties = partManager.ContextStack.Get<CT_NonVisualConnectorProperties>();
            if (nonVisualConnectorProperties == null)
                return;

            uint id, idx;
            partManager.DocumentManager.DrawingPropertiesNamespace.ReadStCxnElement(partManager, out id, out idx);
            CT_Connection connection = new CT_Connection { Id = id, Idx = idx };
            nonVisualConnectorProperties.StCxn = connection;
            partManager.ContextStack.Push(connection);
        }

        /// <summary>
        /// Selecting stretch replaces any earlier FillMode on the blip fill. The stretch object is
        /// pushed so that a fillRect child can find it.
        /// </summary>
        private static void LoadStretchElement(XmlPartManagerBase partManager)
        {
            CT_BlipFillProperties blipFillProperties = partManager.ContextStack.Get<CT_BlipFillProperties>();
            if (blipFillProperties == null)
                return;

            CT_StretchInfoProperties stretchInfoProperties = new CT_StretchInfoProperties();
            blipFillProperties.FillMode = stretchInfoProperties;
            partManager.ContextStack.Push(stretchInfoProperties);
        }

        /// <summary>
        /// The style goes to the owner found through ICT_ShapeStyleOwner. It is pushed so that
        /// lnRef, fillRef, effectRef and fontRef attach to it.
        /// </summary>
        private static void LoadStyleElement(XmlPartManagerBase partManager)
        {
            ICT_ShapeStyleOwner shapeStyleOwner = partManager.ContextStack.Get<ICT_ShapeStyleOwner>();
            if (shapeStyleOwner == null)
                return;

            CT_ShapeStyle shapeStyle = new CT_ShapeStyle();
            shapeStyleOwner.Style = shapeStyle;
            partManager.ContextStack.Push(shapeStyle);
        }

        /// <summary>
        /// A system color keeps both its value and its last-known RGB value. Like the other colors,
        /// it is pushed before ApplyColoChoiceToCurrent attaches it.
        /// </summary>
        private static void LoadSysClrElement(XmlPartManagerBase partManager)
        {
            ST_SystemColorVal value;
            ST_HexColorRGB lastColor;
            A.ReadSysClrElement(partManager, out value, out lastColor);
            CT_SysColor sysColor = new CT_SysColor { Value = value, LastColor = lastColor };
            partManager.ContextStack.Push(sysColor);
            ApplyColoChoiceToCurrent(partManager, sysColor);
        }

        private static void LoadTailEndElement(XmlPartManagerBase partManager)
        {
            CT_LineProperties lineProperties = partManager.ContextStack.Get<CT_LineProperties>();
            if (lineProperties == null)
                return;

            ST_LineEndType? type;
            ST_LineEndWidth? w;
            ST_LineEndLength? len;
            A.ReadTailEndElement(partManager, out type, out w, out len);
            CT_LineEndProperties lineEndProperties = new CT_LineEndProperties { Type = type, W = w, Len = len };
            lineProperties.TailEnd = lineEndProperties;
            partManager.ContextStack.Push(lineEndProperties);
        }

        /// <summary>
        /// Text is a leaf. The element's content replaces the run's T, and a null value is stored
        /// as an empty string, so a run loaded with an empty t never holds null text. Nothing is
        /// pushed.
        /// </summary>
        private static void LoadTElement(XmlPartManagerBase partManager)
        {
            CT_RegularTextRun regularTextRun = partManager.ContextStack.Get<CT_RegularTextRun>();
            if (regularTextRun == null)
                return;

            string text;
            A.ReadTElement(partManager, out text);
            regularTextRun.T = text ?? string.Empty;
        }

        private static void LoadTintElement(XmlPartManagerBase partManager)
        {
            EG_ColorChoice colorChoice = partManager.ContextStack.Get<EG_ColorChoice>();
            if (colorChoice == null)
                return;

            ST_PositiveFixedPercentage value;
            A.ReadTintElement(partManager, out value);
            colorChoice.ColorTransforms.Add(new ColorTransform_Tint { Value = value });
        }

        /// <summary>
        /// A text body is attached only to a CT_Shape. The pushed body is what bodyPr, lstStyle and
        /// p look for.
        /// </summary>
        private static void LoadTxBodyElement(XmlPartManagerBase partManager)
        {
            CT_Shape shape = partManager.ContextStack.Get<CT_Shape>();
            if (shape == null)
                return;

            CT_TextBody textBody = new CT_TextBody();
            shape.TxBody = textBody;
            partManager.ContextStack.Push(textBody);
        }

        /// <summary>
        /// One callback serves three owners, in priority order. A graphic frame's xfrm is read
        /// through DrawingPropertiesNamespace and stored as a CT_Transform2D. Otherwise the
        /// attributes are read with the main reader and stored in shape properties as a
        /// CT_Transform2D, or else in group shape properties as a CT_GroupTransform2D, which also
        /// accepts chOff and chExt. The new transform is pushed so that off and ext attach to it.
        /// When no owner is found, the attributes are read and discarded.
        /// </summary>
        private static void LoadXfrmElement(XmlPartManagerBase partManager)
        {
            ST_Angle rotation;
            bool horizontalFlip, verticalFlip;

            CT_GraphicalObjectFrame graphicalObjectFrame = partManager.ContextStack.Get<CT_GraphicalObjectFrame>();
            if (graphicalObjectFrame != null)
            {
                partManager.DocumentManager.DrawingPropertiesNamespace.ReadXfrmElement(partManager, out rotation, out horizontalFlip, out verticalFlip);
                CT_Transform2D frameTransform2D = new CT_Transform2D { Rotation = rotation, HorizontalFlip = horizontalFlip, VerticalFlip = verticalFlip };
                graphicalObjectFrame.Xfrm = frameTransform2D;
                partManager.ContextStack.Push(frameTransform2D);
                return;
            }

            A.ReadXfrmElement(partManager, out rotation, out horizontalFlip, out verticalFlip);

            CT_ShapeProperties shapeProperties = partManager.ContextStack.Get<CT_ShapeProperties>();
            if (shapeProperties != null)
            {
                CT_Transform2D transform2D = new CT_Transform2D { Rotation = rotation, HorizontalFlip = horizontalFlip, VerticalFlip = verticalFlip };
                shapeProperties.Xfrm = transform2D;
                partManager.ContextStack.Push(transform2D);
                return;
            }

            CT_GroupShapeProperties groupShapeProperties = partManager.ContextStack.Get<CT_GroupShapeProperties>();
            if (groupShapeProperties != null)
            {
                CT_GroupTransform2D groupTransform2D = new CT_GroupTransform2D { Rotation = rotation, HorizontalFlip = horizontalFlip, VerticalFlip = verticalFlip };
                groupShapeProperties.Xfrm = groupTransform2D;
                partManager.ContextStack.Push(groupTransform2D);
                return;
            }
        }

        /// <summary>
        /// Maps each element name to its load callback on the given part manager. Callbacks fire as
        /// elements are loaded, so registration has to happen before the part's XML is read. Main
        /// drawing, chart, chartex and slicer elements are always registered. Object-level elements
        /// such as sp, pic and graphicFrame take their names from the document's
        /// DrawingPropertiesNamespace.
        /// </summary>
        public static void RegisterLoadCallbacks(XmlPartManagerBase partManager)
        {
            partManager.RegisterOnElementLoadedCallback(A.alpha, LoadAlphaElement);
            partManager.RegisterOnElementLoadedCallback(A.alphaMod, LoadAlphaModElement);
            partManager.RegisterOnElementLoadedCallback(A.alphaOff, LoadAlphaOffElement);
            partManager.RegisterOnElementLoadedCallback(A.avLst, LoadAvLstElement);
            partManager.RegisterOnElementLoadedCallback(A.blip, LoadBlipElement);
            partManager.RegisterOnElementLoadedCallback(A.clrChange, LoadClrChangeElement);
            partManager.RegisterOnElementLoadedCallback(A.clrFrom, LoadClrFromElement);
            partManager.RegisterOnElementLoadedCallback(A.clrTo, LoadClrToElement);
            partManager.RegisterOnElementLoadedCallback(A.blipFill, LoadBlipFillElement);
            partManager.RegisterOnElementLoadedCallback(A.blue, LoadBlueElement);
            partManager.RegisterOnElementLoadedCallback(A.blueMod, LoadBlueModElement);
            partManager.RegisterOnElementLoadedCallback(A.blueOff, LoadBlueOffElement);
            partManager.RegisterOnElementLoadedCallback(A.bodyPr, LoadBodyPrElement);
            partManager.RegisterOnElementLoadedCallback(A.chExt, LoadChExtElement);
            partManager.RegisterOnElementLoadedCallback(A.chOff, LoadChOffElement);
            partManager.RegisterOnElementLoadedCallback(A.comp, LoadCompElement);
            partManager.RegisterOnElementLoadedCallback(A.cs, LoadCsElement);
            partManager.RegisterOnElementLoadedCallback(A.defRPr, LoadDefRPrElement);
            partManager.RegisterOnElementLoadedCallback(A.ea, LoadEaElement);
            partManager.RegisterOnElementLoadedCallback(A.effectRef, LoadEffectRefElement);
            partManager.RegisterOnElementLoadedCallback(A.ext, LoadExtElement);
            partManager.RegisterOnElementLoadedCallback(A.extLst, LoadExtLstElement);
            partManager.RegisterOnElementLoadedCallback(A.fillRect, LoadFillRectElement);
            partManager.RegisterOnElementLoadedCallback(A.fillRef, LoadFillRefElement);
            partManager.RegisterOnElementLoadedCallback(A.fld, LoadFldElement);
            partManager.RegisterOnElementLoadedCallback(A.fontRef, LoadFontRefElement);
            partManager.RegisterOnElementLoadedCallback(A.gd, LoadGdElement);
            partManager.RegisterOnElementLoadedCallback(A.graphic, LoadGraphicElement);
            partManager.RegisterOnElementLoadedCallback(A.graphicData, LoadGraphicDataElement);
            partManager.RegisterOnElementLoadedCallback(A.graphicFrameLocks, LoadGraphicFrameLocksElement);
            partManager.RegisterOnElementLoadedCallback(A.gray, LoadGrayElement);
            partManager.RegisterOnElementLoadedCallback(A.green, LoadGreenElement);
            partManager.RegisterOnElementLoadedCallback(A.greenMod, LoadGreenModElement);
            partManager.RegisterOnElementLoadedCallback(A.greenOff, LoadGreenOffElement);
            partManager.RegisterOnElementLoadedCallback(A.grpFill, LoadGroupFillElement);
            partManager.RegisterOnElementLoadedCallback(A.headEnd, LoadHeadEndElement);
            partManager.RegisterOnElementLoadedCallback(A.hue, LoadHueElement);
            partManager.RegisterOnElementLoadedCallback(A.hueMod, LoadHueModElement);
            partManager.RegisterOnElementLoadedCallback(A.hueOff, LoadHueOffElement);
            partManager.RegisterOnElementLoadedCallback(A.inv, LoadInvElement);
            partManager.RegisterOnElementLoadedCallback(A.latin, LoadLatinElement);
            partManager.RegisterOnElementLoadedCallback(A.ln, LoadLnElement);
            partManager.RegisterOnElementLoadedCallback(A.lnRef, LoadLnRefElement);
            partManager.RegisterOnElementLoadedCallback(A.lstStyle, LoadLstStyleElement);
            partManager.RegisterOnElementLoadedCallback(A.lum, LoadLumElement);
            partManager.RegisterOnElementLoadedCallback(A.lumMod, LoadLumModElement);
            partManager.RegisterOnElementLoadedCallback(A.lumOff, LoadLumOffElement);
            partManager.RegisterOnElementLoadedCallback(A.lvl1pPr, LoadLvl1pPrElement);
            partManager.RegisterOnElementLoadedCallback(A.noFill, LoadNoFillElement);
            partManager.RegisterOnElementLoadedCallback(A.off, LoadOffElement);
            partManager.RegisterOnElementLoadedCallback(A.p, LoadPElement);
            partManager.RegisterOnElementLoadedCallback(A.picLocks, LoadPicLocksElement);
            partManager.RegisterOnElementLoadedCallback(A.pPr, LoadPPrElement);
            partManager.RegisterOnElementLoadedCallback(A.prstClr, LoadPrstClrElement);
            partManager.RegisterOnElementLoadedCallback(A.prstGeom, LoadPrstGeomElement);
            partManager.RegisterOnElementLoadedCallback(A.r, LoadRElement);
            partManager.RegisterOnElementLoadedCallback(A.red, LoadRedElement);
            partManager.RegisterOnElementLoadedCallback(A.redMod, LoadRedModElement);
            partManager.RegisterOnElementLoadedCallback(A.redOff, LoadRedOffElement);
            partManager.RegisterOnElementLoadedCallback(A.rPr, LoadRPrElement);
            partManager.RegisterOnElementLoadedCallback(A.sat, LoadSatElement);
            partManager.RegisterOnElementLoadedCallback(A.satMod, LoadSatModElement);
            partManager.RegisterOnElementLoadedCallback(A.satOff, LoadSatOffElement);
            partManager.RegisterOnElementLoadedCallback(A.schemeClr, LoadSchemeClrElement);
            partManager.RegisterOnElementLoadedCallback(A.shade, LoadShadeElement);
            partManager.RegisterOnElementLoadedCallback(A.solidFill, LoadSolidFillElement);
            partManager.RegisterOnElementLoadedCallback(A.spLocks, LoadSpLocksElement);
            partManager.RegisterOnElementLoadedCallback(A.srcRect, LoadSrcRectElement);
            partManager.RegisterOnElementLoadedCallback(A.srgbClr, LoadSrgbClrElement);
            partManager.RegisterOnElementLoadedCallback(A.stretch, LoadStretchElement);
            partManager.RegisterOnElementLoadedCallback(A.sysClr, LoadSysClrElement);
            partManager.RegisterOnElementLoadedCallback(A.t, LoadTElement);
            partManager.RegisterOnElementLoadedCallback(A.tailEnd, LoadTailEndElement);
            partManager.RegisterOnElementLoadedCallback(A.tint, LoadTintElement);
            partManager.RegisterOnElementLoadedCallback(A.xfrm, LoadXfrmElement);

            // chart and Cx.chart have separate callbacks because the strict names they record
            // differ. See LoadChartElement for how the Uri selects the name.
            partManager.RegisterOnElementLoadedCallback(C.chart, LoadChartElement);
            partManager.RegisterOnElementLoadedCallback(Cx.chart, LoadChartElementEx);

            partManager.RegisterOnElementLoadedCallback(Slicer.slicer, LoadSlicerElement);

            DWP pns = partManager.DocumentManager.DrawingPropertiesNamespace;

            // Without a drawing properties namespace, none of the object-level elements are
            // registered. Only main-namespace, chart and slicer content is then handled, and it
            // attaches only to owners already on the stack.
            if (pns != null)
            {
                // blipFill and xfrm are registered a second time under this namespace, with the
                // same callbacks. Those callbacks inspect the stack to decide which reader to use.
                partManager.RegisterOnElementLoadedCallback(pns.blipFill, LoadBlipFillElement);
                partManager.RegisterOnElementLoadedCallback(pns.cNvCxnSpPr, LoadCNvCxnSpPrElement);
                partManager.RegisterOnElementLoadedCallback(pns.cNvGraphicFramePr, LoadCNvGraphicFramePrElement);
                partManager.RegisterOnElementLoadedCallback(pns.cNvGrpSpPr, LoadCNvGrpSpPrElement);
                partManager.RegisterOnElementLoadedCallback(pns.cNvPicPr, LoadCNvPicPrElement);
                partManager.RegisterOnElementLoadedCallback(pns.cNvPr, LoadCNvPrElement);
                partManager.RegisterOnElementLoadedCallback(pns.cNvSpPr, LoadCNvSpPrElement);
                partManager.RegisterOnElementLoadedCallback(pns.cxnSp, LoadCxnSpElement);
                partManager.RegisterOnElementLoadedCallback(pns.cxnSpLocks, LoadCxnSpLocksElement);
                partManager.RegisterOnElementLoadedCallback(pns.endCxn, LoadEndCxnElement);
                partManager.RegisterOnElementLoadedCallback(pns.graphicFrame, LoadGraphicFrameElement);
                partManager.RegisterOnElementLoadedCallback(pns.grpSp, LoadGrpSpElement);
                partManager.RegisterOnElementLoadedCallback(pns.grpSpLocks, LoadGrpSpLocksElement);
                partManager.RegisterOnElementLoadedCallback(pns.grpSpPr, LoadGrpSpPrElement);
                partManager.RegisterOnElementLoadedCallback(pns.nvCxnSpPr, LoadNvCxnSpPrElement);
                partManager.RegisterOnElementLoadedCallback(pns.nvGraphicFramePr, LoadNvGraphicFramePrElement);
                partManager.RegisterOnElementLoadedCallback(pns.nvGrpSpPr, LoadNvGrpSpPrElement);
                partManager.RegisterOnElementLoadedCallback(pns.nvPicPr, LoadNvPicPrElement);
                partManager.RegisterOnElementLoadedCallback(pns.nvSpPr, LoadNvSpPrElement);
                partManager.RegisterOnElementLoadedCallback(pns.pic, LoadPicElement);
                partManager.RegisterOnElementLoadedCallback(pns.sp, LoadSpElement);
                partManager.RegisterOnElementLoadedCallback(pns.spPr, LoadSpPrElement);
                partManager.RegisterOnElementLoadedCallback(pns.stCxn, LoadStCxnElement);
                partManager.RegisterOnElementLoadedCallback(pns.style, LoadStyleElement);
                partManager.RegisterOnElementLoadedCallback(pns.txBody, LoadTxBodyElement);
                partManager.RegisterOnElementLoadedCallback(pns.xfrm, LoadXfrmElement);
            }
        }

        /// <summary>
        /// Each Write*Element call opens an element and leaves it open for children. Each Save
        /// method closes what it opened with exactly one WriteEndElement. A missing or extra call
        /// would misnest everything written afterwards. A null input writes nothing.
        /// </summary>
        private static void SaveAlphaElement(this XmlPartManagerBase partManager, ColorTransform_Alpha alpha)
        {
            if (alpha == null)
                return;

            A.WriteAlphaElement(partManager, alpha.Value);
            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveAlphaModElement(this XmlPartManagerBase partManager, ColorTransform_AlphaMod alphaMod)
        {
            if (alphaMod == null)
                return;

            A.WriteAlphaModElement(partManager, alphaMod.Value);
            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveAlphaOffElement(this XmlPartManagerBase partManager, ColorTransform_AlphaOff alphaOff)
        {
            if (alphaOff == null)
                return;

            A.WriteAlphaOffElement(partManager, alphaOff.Value);
            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// Each choice becomes an AlternateContentChoice that pairs its required-namespace value
        /// with a deferred action visiting the choice's content. The fallback action is created
        /// only when FallbackContent is set; otherwise null is passed. The content is written only
        /// when WriteAlternateContentElement invokes these actions, so the visitor writes into
        /// whichever choice or fallback element is open at that point.
        /// </summary>
        private static void SaveAlternateContentElement(this XmlPartManagerBase partManager, AlternateGraphicalObjectContent alternateContent)
        {
            if (alternateContent == null)
                return;

            partManager.XmlWriteManager.WriteAlternateContentElement(alternateContent.ChoicesByRequiredNamespaces.Select(c => new AlternateContentChoice(c.Item1, () => { c.Item2.Accept<XmlPartManagerBase, bool>(DrawingSerializationHelper.Instance, partManager); })), alternateContent.FallbackContent == null ? null : new Action(() => { alternateContent.FallbackContent.Accept<XmlPartManagerBase, bool>(DrawingSerializationHelper.Instance, partManager); }), true);
        }

        /// <summary>
        /// Writes avLst with each guide as a gd child. An empty Gd list still produces an empty
        /// avLst, so a list loaded empty is saved as written.
        /// </summary>
        private static void SaveAvLstElement(this XmlPartManagerBase partManager, CT_GeomGuideList geomGuideList)
        {
            if (geomGuideList == null)
                return;

            A.WriteAvLstElement(partManager);
            geomGuideList.Gd.ForEach(partManager.SaveGdElement);
            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// clrChange is written only when ClrFrom or ClrTo exists, and each side is written only
        /// when its CT_Color has a Value. For example, a blip whose ClrFrom holds no color and
        /// whose ClrTo is null produces an empty clrChange. The blip's closing tag comes last
        /// because clrChange is nested inside blip.
        /// </summary>
        private static void SaveBlipElement(this XmlPartManagerBase partManager, CT_Blip blip)
        {
            if (blip == null)
                return;

            A.WriteBlipElement(partManager, blip.Embed, blip.Link, blip.CState);

            if (blip.ClrFrom != null || blip.ClrTo != null)
            {
                partManager.XmlWriteManager.WriteStartElement(A.clrChange);

                if (blip.ClrFrom != null && blip.ClrFrom.Value != null)
                {
                    partManager.XmlWriteManager.WriteStartElement(A.clrFrom);
                    blip.ClrFrom.Value.Accept<XmlPartManagerBase, bool>(DrawingSerializationHelper.Instance, partManager);
                    partManager.XmlWriteManager.WriteEndElement();
                }

                if (blip.ClrTo != null && blip.ClrTo.Value != null)
                {
                    partManager.XmlWriteManager.WriteStartElement(A.clrTo);
                    blip.ClrTo.Value.Accept<XmlPartManagerBase, bool>(DrawingSerializationHelper.Instance, partManager);
                    partManager.XmlWriteManager.WriteEndElement();
                }

                partManager.XmlWriteManager.WriteEndElement();
            }

            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// Dpi and RotWithShape are written only when they hold a non-default value. A Dpi of 0 or
        /// null, and a RotWithShape of false or null, are passed as null: Dpi 96 is written, Dpi 0
        /// is left out. Children follow in the order blip, srcRect, fill mode. isForCT_Picture
        /// selects the writer matching the reader that LoadBlipFillElement used.
        /// </summary>
        private static void SaveBlipFillElement(this XmlPartManagerBase partManager, CT_BlipFillProperties blipFillProperties, bool isForCT_Picture = false)
        {
            if (blipFillProperties == null)
                return;

            if (isForCT_Picture)
                partManager.DocumentManager.DrawingPropertiesNamespace.WriteBlipFillElement(partManager, blipFillProperties.Dpi == default(uint) ? null : blipFillProperties.Dpi, blipFillProperties.RotWithShape == default(bool) ? null : blipFillProperties.RotWithShape);
            else
                A.WriteBlipFillElement(partManager, blipFillProperties.Dpi == default(uint) ? null : blipFillProperties.Dpi, blipFillProperties.RotWithShape == default(bool) ? null : blipFillProperties.RotWithShape);

            SaveBlipElement(partManager, blipFillProperties.Blip);
            SaveSrcRectElement(partManager, blipFillProperties.SrcRect);

            if (blipFillProperties.FillMode != null)
                blipFillProperties.FillMode.Accept<XmlPartManagerBase, bool>(DrawingSerializationHelper.Instance, partManager);

            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// Blue and its Mod and Off variants each write a single percentage attribute and close
        /// immediately. The green and red methods follow the same shape.
        /// </summary>
        private static void SaveBlueElement(this XmlPartManagerBase partManager, ColorTransform_Blue blue)
        {
            if (blue == null)
                return;

            A.WriteBlueElement(partManager, blue.Value);
            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveBlueModElement(this XmlPartManagerBase partManager, ColorTransform_BlueMod blueMod)
        {
            if (blueMod == null)
                return;

            A.WriteBlueModElement(partManager, blueMod.Value);
            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveBlueOffElement(this XmlPartManagerBase partManager, ColorTransform_BlueOff blueOff)
        {
            if (blueOff == null)
                return;

            A.WriteBlueOffElement(partManager, blueOff.Value);
            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// The arguments follow the same order as the locals in LoadBodyPrElement. bodyPr is closed
        /// straight away because no children of it are written here.
        /// </summary>
        private static void SaveBodyPrElement(this XmlPartManagerBase partManager, CT_TextBodyProperties textBodyProperties)
        {
            if (textBodyProperties == null)
                return;

            A.WriteBodyPrElement(partManager,
                textBodyProperties.Rotation,
                textBodyProperties.ParagraphSpacing,
                textBodyProperties.TextVerticalOverflow,
                textBodyProperties.TextHorizontalOverflow,
                textBodyProperties.VerticalText,
                textBodyProperties.TextWrappingType,
                textBodyProperties.LeftInset,
                textBodyProperties.TopInset,
                textBodyProperties.RightInset,
                textBodyProperties.BottomInset,
                textBodyProperties.NumberOfColumns,
                textBodyProperties.SpaceBetweenColumns,
                textBodyProperties.ColumnsRightToLeft,
                textBodyProperties.FromWordArt,
                textBodyProperties.Anchor,
                textBodyProperties.AnchorCenter,
                textBodyProperties.ForceAntiAlias,
                textBodyProperties.TextUpright,
                textBodyProperties.CompatibleLineSpacing);

            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveChExtElement(this XmlPartManagerBase partManager, CT_PositiveSize2D positiveSize2D)
        {
            if (positiveSize2D == null)
                return;

            A.WriteChExtElement(partManager, positiveSize2D.CX, positiveSize2D.CY);
            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveChOffElement(this XmlPartManagerBase partManager, CT_Point2D point2D)
        {
            if (point2D == null)
                return;

            A.WriteChOffElement(partManager, point2D.X, point2D.Y);
            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// Children are written as cxnSpLocks, stCxn, endCxn. Each is skipped when its object is
        /// null, while the surrounding element is still written.
        /// </summary>
        private static void SaveCNvCxnSpPrElement(this XmlPartManagerBase partManager, CT_NonVisualConnectorProperties nonVisualConnectorProperties)
        {
            if (nonVisualConnectorProperties == null)
                return;

            partManager.DocumentManager.DrawingPropertiesNamespace.WriteCNvCxnSpPrElement(partManager);
            SaveCxnSpLocksElement(partManager, nonVisualConnectorProperties.CxnSpLocks);
            SaveStCxnElement(partManager, nonVisualConnectorProperties.StCxn);
            SaveEndCxnElement(partManager, nonVisualConnectorProperties.EndCxn);
            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// The frame's lock element is the only child written inside cNvGraphicFramePr.
        /// </summary>
        private static void SaveCNvGraphicFramePrElement(this XmlPartManagerBase partManager, CT_NonVisualGraphicFrameProperties nonVisualGraphicFrameProperties)
        {
            if (nonVisualGraphicFrameProperties == null)
                return;

            partManager.DocumentManager.DrawingPropertiesNamespace.WriteCNvGraphicFramePrElement(partManager);
            SaveGraphicFrameLocksElement(partManager, nonVisualGraphicFrameProperties.GraphicFrameLocks);
            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveCNvGrpSpPrElement(this XmlPartManagerBase partManager, CT_NonVisualGroupDrawingShapeProps nonVisualGroupDrawingShapeProps)
        {
            if (nonVisualGroupDrawingShapeProps == null)
                return;

            partManager.DocumentManager.DrawingPropertiesNamespace.WriteCNvGrpSpPrElement(partManager);
            SaveGrpSpLocksElement(partManager, nonVisualGroupDrawingShapeProps.GrpSpLocks);
            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveCNvPicPrElement(this XmlPartManagerBase partManager, CT_NonVisualPictureProperties nonVisualPictureProperties)
        {
            if (nonVisualPictureProperties == null)
                return;

            partManager.DocumentManager.DrawingPropertiesNamespace.WriteCNvPicPrElement(partManager, nonVisualPictureProperties.PreferRelativeResize);
            SavePicLocksElement(partManager, nonVisualPictureProperties.PicLocks);
            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// cNvPr carries only attributes. The five fields match the ones LoadCNvPrElement reads.
        /// </summary>
        private static void SaveCNvPrElement(this XmlPartManagerBase partManager, CT_NonVisualDrawingProps nonVisualDrawingProps)
        {
            if (nonVisualDrawingProps == null)
                return;

            partManager.DocumentManager.DrawingPropertiesNamespace.WriteCNvPrElement(partManager, nonVisualDrawingProps.Id, nonVisualDrawingProps.Name, nonVisualDrawingProps.Descr, nonVisualDrawingProps.Hidden, nonVisualDrawingProps.Title);
            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveCNvSpPrElement(this XmlPartManagerBase partManager, CT_NonVisualDrawingShapeProps nonVisualDrawingShapeProps)
        {
            if (nonVisualDrawingShapeProps == null)
                return;

            partManager.DocumentManager.DrawingPropertiesNamespace.WriteCNvSpPrElement(partManager, nonVisualDrawingShapeProps.TxBox);
            SaveSpLocksElement(partManager, nonVisualDrawingShapeProps.SpLocks);
            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// comp has no value, so the element is opened and closed with nothing in between.
        /// </summary>
        private static void SaveCompElement(this XmlPartManagerBase partManager, ColorTransform_Comp comp)
        {
            if (comp == null)
                return;

            A.WriteCompElement(partManager);
            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// A font with no charset is written with charset 1 rather than omitting the attribute. A
        /// charset that was loaded is written as read. Typeface, panose and pitch family pass
        /// through unchanged. SaveEaElement and SaveLatinElement apply the same default.
        /// </summary>
        private static void SaveCsElement(this XmlPartManagerBase partManager, CT_TextFont textFont)
        {
            if (textFont == null)
                return;

            sbyte charset = (!textFont.Charset.HasValue) ? (sbyte)1 : textFont.Charset.Value;

            A.WriteCsElement(partManager, textFont.Typeface, textFont.Panose, textFont.PitchFamily, charset);
            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// Shared by headEnd and tailEnd. The callback opens the element with the right name and
        /// attributes, and this method adds the null check and the closing tag.
        /// </summary>
        private static void SaveCT_LineEndPropertiesElement(this XmlPartManagerBase partManager, CT_LineEndProperties lineEndProperties, Action<XmlPartManagerBase, ST_LineEndType?, ST_LineEndWidth?, ST_LineEndLength?> saveElementCallback)
        {
            if (lineEndProperties == null)
                return;

            saveElementCallback(partManager, lineEndProperties.Type, lineEndProperties.W, lineEndProperties.Len);
            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// Shared by fillRect and srcRect. The callback passed in chooses the element name, and the
        /// four percentages are written in L, T, R, B order.
        /// </summary>
        private static void SaveCT_RelativeRectElement(this XmlPartManagerBase partManager, CT_RelativeRect relativeRect, Action<XmlPartManagerBase, ST_Percentage, ST_Percentage, ST_Percentage, ST_Percentage> saveElementCallback)
        {
            if (relativeRect == null)
                return;

            saveElementCallback(partManager, relativeRect.L, relativeRect.T, relativeRect.R, relativeRect.B);
            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// The cached XML is written as a whole element, which is why no WriteEndElement follows,
        /// unlike every other Save method here.
        /// </summary>
        private static void SaveCustGeomElement(this XmlPartManagerBase partManager, CT_CustomGeometry2D customGeometry2D)
        {
            if (customGeometry2D == null)
                return;

            partManager.XmlWriteManager.WriteRawXml(customGeometry2D.XmlCache);
        }

        /// <summary>
        /// Children follow in the order nvCxnSpPr, spPr, style, and each is skipped when null.
        /// </summary>
        private static void SaveCxnSpElement(this XmlPartManagerBase partManager, CT_Connector connector)
        {
            if (connector == null)
                return;

            partManager.DocumentManager.DrawingPropertiesNamespace.WriteCxnSpElement(partManager, null, false);
            SaveNvCxnSpPrElement(partManager, connector.NvCxnSpPr);
            SaveSpPrElement(partManager, connector.SpPr);
            SaveStyleElement(partManager, connector.Style);
            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveCxnSpLocksElement(this XmlPartManagerBase partManager, CT_ConnectorLocking connectorLocking)
        {
            if (connectorLocking == null)
                return;

            partManager.DocumentManager.DrawingPropertiesNamespace.WriteCxnSpLocksElement(partManager, connectorLocking.NoGrp, connectorLocking.NoSelect, connectorLocking.NoRot, connectorLocking.NoChangeAspect, connectorLocking.NoMove, connectorLocking.NoResize, connectorLocking.NoEditPoints, connectorLocking.NoAdjustHandles, connectorLocking.NoChangeArrowheads, connectorLocking.NoChangeShapeType);
            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveEaElement(this XmlPartManagerBase partManager, CT_TextFont textFont)
        {
            if (textFont == null)
                return;

            sbyte charset = (!textFont.Charset.HasValue) ? (sbyte)1 : textFont.Charset.Value;

            A.WriteEaElement(partManager, textFont.Typeface, textFont.Panose, textFont.PitchFamily, charset);
            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// The style reference writes its index and then, when one is set, its color through the
        /// visitor. This is where a color that ApplyColoChoiceToCurrent attached to a style matrix
        /// reference is written back out.
        /// </summary>
        private static void SaveEffectRefElement(this XmlPartManagerBase partManager, CT_StyleMatrixReference styleMatrixReference)
        {
            if (styleMatrixReference == null)
                return;

            A.WriteEffectRefElement(partManager, styleMatrixReference.Idx);

            if (styleMatrixReference.Color != null)
                styleMatrixReference.Color.Accept<XmlPartManagerBase, bool>(DrawingSerializationHelper.Instance, partManager);

            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveEndCxnElement(this XmlPartManagerBase partManager, CT_Connection connection)
        {
            if (connection == null)
                return;

            partManager.DocumentManager.DrawingPropertiesNamespace.WriteEndCxnElement(partManager, connection.Id, connection.Idx);
            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveExtElement(this XmlPartManagerBase partManager, CT_PositiveSize2D positiveSize2D)
        {
            if (positiveSize2D == null)
                return;

            A.WriteExtElement(partManager, positiveSize2D.CX, positiveSize2D.CY);
            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveFillRectElement(this XmlPartManagerBase partManager, CT_RelativeRect relativeRect)
        {
            SaveCT_RelativeRectElement(partManager, relativeRect, A.WriteFillRectElement);
        }

        /// <summary>
        /// Same layout as effectRef: index attribute, optional color child, then the closing tag.
        /// </summary>
        private static void SaveFillRefElement(this XmlPartManagerBase partManager, CT_StyleMatrixReference styleMatrixReference)
        {
            if (styleMatrixReference == null)
                return;

            A.WriteFillRefElement(partManager, styleMatrixReference.Idx);

            if (styleMatrixReference.Color != null)
                styleMatrixReference.Color.Accept<XmlPartManagerBase, bool>(DrawingSerializationHelper.Instance, partManager);

            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// A font reference writes its collection index and then, when set, its color as a child.
        /// </summary>
        private static void SaveFontRefElement(this XmlPartManagerBase partManager, CT_FontReference fontReference)
        {
            if (fontReference == null)
                return;

            A.WriteFontRefElement(partManager, fontReference.Idx);

            if (fontReference.Color != null)
                fontReference.Color.Accept<XmlPartManagerBase, bool>(DrawingSerializationHelper.Instance, partManager);

            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// Each guide writes its name and formula as attributes of one gd element.
        /// </summary>
        private static void SaveGdElement(this XmlPartManagerBase partManager, CT_GeomGuide geomGuide)
        {
            if (geomGuide == null)
                return;

            A.WriteGdElement(partManager, geomGuide.Name, geomGuide.Fmla);
            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// Dispatches one (strict element name, content) entry of graphicData by the content's
        /// runtime type. Drawing objects go through the visitor. A CT_RelId is written as a chart
        /// or chartex chart element according to the name, and a CT_Slicer as a slicer element. For
        /// example, a CT_RelId under the chartex name is written by Cx.WriteChartElement with its
        /// id, followed by the closing tag. An entry matching none of these, or a CT_RelId or
        /// CT_Slicer under an unrecognized name, produces no output.
        /// </summary>
        public static void SaveGraphicDataContent(this XmlPartManagerBase partManager, Tuple<string, object> contentByStrictElementName)
        {
            IGraphicalObjectContent graphicalObjectContent = contentByStrictElementName.Item2 as IGraphicalObjectContent;
            if (graphicalObjectContent != null)
            {
                graphicalObjectContent.Accept<XmlPartManagerBase, bool>(DrawingSerializationHelper.Instance, partManager);
                return;
            }

            CT_RelId ctRelId = contentByStrictElementName.Item2 as CT_RelId;
            if (ctRelId != null)
            {
                switch (contentByStrictElementName.Item1)
                {
                    case "http://purl.oclc.org/ooxml/drawingml/chart/chart":
                        C.WriteChartElement(partManager, ctRelId.Id);
                        partManager.XmlWriteManager.WriteEndElement();
                        break;

                    case "http://schemas.microsoft.com/office/drawing/2014/chartex/chart":
                        Cx.WriteChartElement(partManager, ctRelId.Id);
                        partManager.XmlWriteManager.WriteEndElement();
                        break;
                }
                return;
            }

            CT_Slicer ctSlicer = contentByStrictElementName.Item2 as CT_Slicer;
            if (ctSlicer != null)
            {
                switch (contentByStrictElementName.Item1)
                {
                    case "http://schemas.microsoft.com/office/drawing/2010/slicer/slicer":
                        Slicer.WriteSlicerElement(partManager, ctSlicer.Name);
                        partManager.XmlWriteManager.WriteEndElement();
                        break;
                }
                return;
            }
        }

        /// <summary>
        /// The Uri attribute is written first, then every entry in list order. Chart, slicer and
        /// drawing-object entries can therefore be mixed inside one graphicData.
        /// </summary>
        private static void SaveGraphicDataElement(this XmlPartManagerBase partManager, CT_GraphicalObjectData graphicalObjectData)
        {
            if (graphicalObjectData == null)
                return;

            A.WriteGraphicDataElement(partManager, graphicalObjectData.Uri);

            graphicalObjectData.ContentByStrictElementName.ForEach(partManager.SaveGraphicDataContent);

            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// Public so that callers outside this class can write a graphic on its own. It writes
        /// graphic containing graphicData and nothing else.
        /// </summary>
        public static void SaveGraphicElement(this XmlPartManagerBase partManager, CT_GraphicalObject graphicalObject)
        {
            if (graphicalObject == null)
                return;

            A.WriteGraphicElement(partManager);
            SaveGraphicDataElement(partManager, graphicalObject.GraphicData);
            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// A frame's xfrm is written with the DrawingPropertiesNamespace writer rather than the
        /// main one, mirroring the first branch of LoadXfrmElement. The children are
        /// nvGraphicFramePr, xfrm, graphic, in that order.
        /// </summary>
        private static void SaveGraphicFrameElement(this XmlPartManagerBase partManager, CT_GraphicalObjectFrame graphicalObjectFrame)
        {
            if (graphicalObjectFrame == null)
                return;

            partManager.DocumentManager.DrawingPropertiesNamespace.WriteGraphicFrameElement(partManager, graphicalObjectFrame.Macro, graphicalObjectFrame.FPublished);
            SaveNvGraphicFramePrElement(partManager, graphicalObjectFrame.NvGraphicFramePr);
            SaveXfrmElement(partManager, graphicalObjectFrame.Xfrm, partManager.DocumentManager.DrawingPropertiesNamespace.WriteXfrmElement);
            SaveGraphicElement(partManager, graphicalObjectFrame.Graphic);
            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// Six frame lock flags are written with the main drawing writer, in the argument order
        /// shown.
        /// </summary>
        private static void SaveGraphicFrameLocksElement(this XmlPartManagerBase partManager, CT_GraphicalObjectFrameLocking graphicalObjectFrameLocking)
        {
            if (graphicalObjectFrameLocking == null)
                return;

            A.WriteGraphicFrameLocksElement(partManager, graphicalObjectFrameLocking.NoGrp, graphicalObjectFrameLocking.NoDrilldown, graphicalObjectFrameLocking.NoSelect, graphicalObjectFrameLocking.NoChangeAspect, graphicalObjectFrameLocking.NoMove, graphicalObjectFrameLocking.NoResize);
            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveGrayElement(this XmlPartManagerBase partManager, ColorTransform_Gray gray)
        {
            if (gray == null)
                return;

            A.WriteGrayElement(partManager);
            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveGreenElement(this XmlPartManagerBase partManager, ColorTransform_Green green)
        {
            if (green == null)
                return;

            A.WriteGreenElement(partManager, green.Value);
            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveGreenModElement(this XmlPartManagerBase partManager, ColorTransform_GreenMod greenMod)
        {
            if (greenMod == null)
                return;

            A.WriteGreenModElement(partManager, greenMod.Value);
            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveGreenOffElement(this XmlPartManagerBase partManager, ColorTransform_GreenOff greenOff)
        {
            if (greenOff == null)
                return;

            A.WriteGreenOffElement(partManager, greenOff.Value);
            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// After nvGrpSpPr and grpSpPr, each child shape is written through the visitor. A group
        /// nested inside this group therefore recurses back into this method.
        /// </summary>
        private static void SaveGrpSpElement(this XmlPartManagerBase partManager, CT_GroupShape groupShape)
        {
            if (groupShape == null)
                return;

            partManager.DocumentManager.DrawingPropertiesNamespace.WriteGrpSpElement(partManager);
            SaveNvGrpSpPrElement(partManager, groupShape.NvGrpSpPr);
            SaveGrpSpPrElement(partManager, groupShape.GrpSpPr);
            groupShape.Shapes.ForEach(s => s.Accept<XmlPartManagerBase, bool>(DrawingSerializationHelper.Instance, partManager));
            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveGrpSpLocksElement(this XmlPartManagerBase partManager, CT_GroupLocking groupLocking)
        {
            if (groupLocking == null)
                return;

            partManager.DocumentManager.DrawingPropertiesNamespace.WriteGrpSpLocksElement(partManager, groupLocking.NoGrp, groupLocking.NoUngrp, groupLocking.NoSelect, groupLocking.NoRot, groupLocking.NoChangeAspect, groupLocking.NoMove, groupLocking.NoResize);
            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// The group overload of SaveXfrmElement is used here so that chOff and chExt are also
        /// written. The fill, when set, follows the transform.
        /// </summary>
        private static void SaveGrpSpPrElement(this XmlPartManagerBase partManager, CT_GroupShapeProperties groupShapeProperties)
        {
            if (groupShapeProperties == null)
                return;

            partManager.DocumentManager.DrawingPropertiesNamespace.WriteGrpSpPrElement(partManager, groupShapeProperties.BwMode);
            SaveXfrmElement(partManager, groupShapeProperties.Xfrm);

            if (groupShapeProperties.Fill != null)
                groupShapeProperties.Fill.Accept<XmlPartManagerBase, bool>(DrawingSerializationHelper.Instance, partManager);

            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveHeadEndElement(this XmlPartManagerBase partManager, CT_LineEndProperties lineEndProperties)
        {
            SaveCT_LineEndPropertiesElement(partManager, lineEndProperties, A.WriteHeadEndElement);
        }

        private static void SaveHueElement(this XmlPartManagerBase partManager, ColorTransform_Hue hue)
        {
            if (hue == null)
                return;

            A.WriteHueElement(partManager, hue.Value);
            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveHueModElement(this XmlPartManagerBase partManager, ColorTransform_HueMod hueMod)
        {
            if (hueMod == null)
                return;

            A.WriteHueModElement(partManager, hueMod.Value);
            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveHueOffElement(this XmlPartManagerBase partManager, ColorTransform_HueOff hueOff)
        {
            if (hueOff == null)
                return;

            A.WriteHueOffElement(partManager, hueOff.Value);
            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveInvElement(this XmlPartManagerBase partManager, ColorTransform_Inv inv)
        {
            if (inv == null)
                return;

            A.WriteInvElement(partManager);
            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveLatinElement(this XmlPartManagerBase partManager, CT_TextFont textFont)
        {
            if (textFont == null)
                return;

            sbyte charset = (!textFont.Charset.HasValue) ? (sbyte)1 : textFont.Charset.Value;

            A.WriteLatinElement(partManager, textFont.Typeface, textFont.Panose, textFont.PitchFamily, charset);
            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// Children are written in a fixed order: fill, dash, join, headEnd, tailEnd. Each is
        /// skipped when null. Because the fill is visited, noFill and solidFill reach their shared
        /// Save methods from here.
        /// </summary>
        private static void SaveLnElement(this XmlPartManagerBase partManager, CT_LineProperties lineProperties)
        {
            if (lineProperties == null)
                return;

            A.WriteLnElement(partManager, lineProperties.W, lineProperties.Cap, lineProperties.Cmpd, lineProperties.Algn);

            if (lineProperties.Fill != null)
                lineProperties.Fill.Accept<XmlPartManagerBase, bool>(DrawingSerializationHelper.Instance, partManager);

            if (lineProperties.LineDash != null)
                lineProperties.LineDash.Accept<XmlPartManagerBase, bool>(DrawingSerializationHelper.Instance, partManager);

            if (lineProperties.LineJoin != null)
                lineProperties.LineJoin.Accept<XmlPartManagerBase, bool>(DrawingSerializationHelper.Instance, partManager);

            SaveHeadEndElement(partManager, lineProperties.HeadEnd);
            SaveTailEndElement(partManager, lineProperties.TailEnd);

            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveLnRefElement(this XmlPartManagerBase partManager, CT_StyleMatrixReference styleMatrixReference)
        {
            if (styleMatrixReference == null)
                return;

            A.WriteLnRefElement(partManager, styleMatrixReference.Idx);

            if (styleMatrixReference.Color != null)
                styleMatrixReference.Color.Accept<XmlPartManagerBase, bool>(DrawingSerializationHelper.Instance, partManager);

            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveLumElement(this XmlPartManagerBase partManager, ColorTransform_Lum lum)
        {
            if (lum == null)
                return;

            A.WriteLumElement(partManager, lum.Value);
            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveLumModElement(this XmlPartManagerBase partManager, ColorTransform_LumMod lumMod)
        {
            if (lumMod == null)
                return;

            A.WriteLumModElement(partManager, lumMod.Value);
            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveLumOffElement(this XmlPartManagerBase partManager, ColorTransform_LumOff lumOff)
        {
            if (lumOff == null)
                return;

            A.WriteLumOffElement(partManager, lumOff.Value);
            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveNoFillElement(this XmlPartManagerBase partManager, CT_NoFillProperties noFillProperties)
        {
            if (noFillProperties == null)
                return;

            A.WriteNoFillElement(partManager);
            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// cNvPr is written first, then the connector-specific cNvCxnSpPr. The other nv containers
        /// below use the same order.
        /// </summary>
        private static void SaveNvCxnSpPrElement(this XmlPartManagerBase partManager, CT_ConnectorNonVisual connectorNonVisual)
        {
            if (connectorNonVisual == null)
                return;

            partManager.DocumentManager.DrawingPropertiesNamespace.WriteNvCxnSpPrElement(partManager);
            SaveCNvPrElement(partManager, connectorNonVisual.CNvPr);
            SaveCNvCxnSpPrElement(partManager, connectorNonVisual.CNvCxnSpPr);
            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveNvGraphicFramePrElement(this XmlPartManagerBase partManager, CT_GraphicalObjectFrameNonVisual graphicalObjectFrameNonVisual)
        {
            if (graphicalObjectFrameNonVisual == null)
                return;

            partManager.DocumentManager.DrawingPropertiesNamespace.WriteNvGraphicFramePrElement(partManager);
            SaveCNvPrElement(partManager, graphicalObjectFrameNonVisual.CNvPr);
            SaveCNvGraphicFramePrElement(partManager, graphicalObjectFrameNonVisual.CNvGraphicFramePr);
            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveNvGrpSpPrElement(this XmlPartManagerBase partManager, CT_GroupShapeNonVisual groupShapeNonVisual)
        {
            if (groupShapeNonVisual == null)
                return;

            partManager.DocumentManager.DrawingPropertiesNamespace.WriteNvGrpSpPrElement(partManager);
            SaveCNvPrElement(partManager, groupShapeNonVisual.CNvPr);
            SaveCNvGrpSpPrElement(partManager, groupShapeNonVisual.CNvGrpSpPr);
            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveNvPicPrElement(this XmlPartManagerBase partManager, CT_PictureNonVisual pictureNonVisual)
        {
            if (pictureNonVisual == null)
                return;

            partManager.DocumentManager.DrawingPropertiesNamespace.WriteNvPicPrElement(partManager);
            SaveCNvPrElement(partManager, pictureNonVisual.CNvPr);
            SaveCNvPicPrElement(partManager, pictureNonVisual.CNvPicPr);
            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveNvSpPrElement(this XmlPartManagerBase partManager, CT_ShapeNonVisual shapeNonVisual)
        {
            if (shapeNonVisual == null)
                return;

            partManager.DocumentManager.DrawingPropertiesNamespace.WriteNvSpPrElement(partManager);

            SaveCNvPrElement(partManager, shapeNonVisual.CNvPr);
            SaveCNvSpPrElement(partManager, shapeNonVisual.CNvSpPr);

            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveOffElement(this XmlPartManagerBase partManager, CT_Point2D point2D)
        {
            if (point2D == null)
                return;

            A.WriteOffElement(partManager, point2D.X, point2D.Y);
            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// Paragraph properties are written before the runs. Runs go through the visitor in R-list
        /// order, so loaded fields come back as r elements.
        /// </summary>
        private static void SavePElement(this XmlPartManagerBase partManager, CT_TextParagraph textParagraph)
        {
            if (textParagraph == null)
                return;

            A.WritePElement(partManager);
            SavePPrElement(partManager, textParagraph.PPr);
            textParagraph.R.ForEach(r => r.Accept<XmlPartManagerBase, bool>(DrawingSerializationHelper.Instance, partManager));
            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// The children are nvPicPr, then blipFill written with the picture writer (isForCT_Picture
        /// = true), then spPr.
        /// </summary>
        private static void SavePicElement(this XmlPartManagerBase partManager, CT_Picture picture)
        {
            if (picture == null)
                return;

            partManager.DocumentManager.DrawingPropertiesNamespace.WritePicElement(partManager, "", false);
            SaveNvPicPrElement(partManager, picture.NvPicPr);
            SaveBlipFillElement(partManager, picture.BlipFill, true);
            SaveSpPrElement(partManager, picture.SpPr);
            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SavePicLocksElement(this XmlPartManagerBase partManager, CT_PictureLocking pictureLocking)
        {
            if (pictureLocking == null)
                return;

            A.WritePicLocksElement(partManager, pictureLocking.NoGrp, pictureLocking.NoSelect, pictureLocking.NoRot, pictureLocking.NoChangeAspect, pictureLocking.NoMove, pictureLocking.NoResize, pictureLocking.NoEditPoints, pictureLocking.NoAdjustHandles, pictureLocking.NoChangeArrowheads, pictureLocking.NoChangeShapeType, pictureLocking.NoCrop);
            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SavePPrElement(this XmlPartManagerBase partManager, CT_TextParagraphProperties textParagraphProperties)
        {
            if (textParagraphProperties == null)
                return;

            A.WritePPrElement(partManager, textParagraphProperties.MarL, textParagraphProperties.MarR, textParagraphProperties.Lvl, textParagraphProperties.Indent, textParagraphProperties.Algn, textParagraphProperties.DefTabSz, textParagraphProperties.Rtl, textParagraphProperties.EaLnBrk, textParagraphProperties.FontAlgn, textParagraphProperties.LatinLnBrk, textParagraphProperties.HangingPunct);
            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// The preset value is written as an attribute, and the transforms follow as children in
        /// list order before the color element is closed.
        /// </summary>
        private static void SavePrstClrElement(this XmlPartManagerBase partManager, CT_PresetColor_Core prstColor)
        {
            if (prstColor == null)
                return;

            A.WritePrstClrElement(partManager, prstColor.Value);
            prstColor.ColorTransforms.ForEach(t => t.Accept<XmlPartManagerBase, bool>(DrawingSerializationHelper.Instance, partManager));
            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SavePrstGeomElement(this XmlPartManagerBase partManager, CT_PresetGeometry2D presetGeometry2D)
        {
            if (presetGeometry2D == null)
                return;

            A.WritePrstGeomElement(partManager, presetGeometry2D.Prst);
            SaveAvLstElement(partManager, presetGeometry2D.AvLst);
            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveRedElement(this XmlPartManagerBase partManager, ColorTransform_Red red)
        {
            if (red == null)
                return;

            A.WriteRedElement(partManager, red.Value);
            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveRedModElement(this XmlPartManagerBase partManager, ColorTransform_RedMod redMod)
        {
            if (redMod == null)
                return;

            A.WriteRedModElement(partManager, redMod.Value);
            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveRedOffElement(this XmlPartManagerBase partManager, ColorTransform_RedOff redOff)
        {
            if (redOff == null)
                return;

            A.WriteRedOffElement(partManager, redOff.Value);
            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// Writes r, then rPr, then t. The first WriteEndElement closes t, which WriteTElement
        /// leaves open; the second closes r. Dropping either call would nest the next run inside
        /// this one.
        /// </summary>
        private static void SaveRElement(this XmlPartManagerBase partManager, CT_RegularTextRun regularTextRun)
        {
            if (regularTextRun == null)
                return;

            A.WriteRElement(partManager);
            SaveRPrElement(partManager, regularTextRun.RPr);
            A.WriteTElement(partManager, regularTextRun.T);
            partManager.XmlWriteManager.WriteEndElement();
            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// The stored int font size is cast back to ST_TextFontSize, reversing the conversion in
        /// LoadRPrElement; null stays null. Children are written in the order ln, fill, latin, ea,
        /// cs.
        /// </summary>
        private static void SaveRPrElement(this XmlPartManagerBase partManager, CT_TextCharacterProperties textCharacterProperties)
        {
            if (textCharacterProperties == null)
                return;

            A.WriteRPrElement(partManager, textCharacterProperties.Kumimoji, textCharacterProperties.Lang, textCharacterProperties.AltLang,
                textCharacterProperties.Sz == null ? (ST_TextFontSize?)null : (ST_TextFontSize)textCharacterProperties.Sz.Value,
                textCharacterProperties.B, textCharacterProperties.I, textCharacterProperties.U, textCharacterProperties.Strike,
                textCharacterProperties.Kern, textCharacterProperties.Cap, textCharacterProperties.Spc,
                textCharacterProperties.NormalizeH, textCharacterProperties.Baseline, textCharacterProperties.NoProof, textCharacterProperties.Dirty, textCharacterProperties.Err,
                textCharacterProperties.SmtClean, textCharacterProperties.SmtId, textCharacterProperties.Bmk);

            SaveLnElement(partManager, textCharacterProperties.Ln);

            if (textCharacterProperties.Fill != null)
                textCharacterProperties.Fill.Accept<XmlPartManagerBase, bool>(DrawingSerializationHelper.Instance, partManager);

            SaveLatinElement(partManager, textCharacterProperties.Latin);
            SaveEaElement(partManager, textCharacterProperties.Ea);
            SaveCsElement(partManager, textCharacterProperties.Cs);

            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveSatElement(this XmlPartManagerBase partManager, ColorTransform_Sat sat)
        {
            if (sat == null)
                return;

            A.WriteSatElement(partManager, sat.Value);
            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveSatModElement(this XmlPartManagerBase partManager, ColorTransform_SatMod satMod)
        {
            if (satMod == null)
                return;

            A.WriteSatModElement(partManager, satMod.Value);
            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveSatOffElement(this XmlPartManagerBase partManager, ColorTransform_SatOff satOff)
        {
            if (satOff == null)
                return;

            A.WriteSatOffElement(partManager, satOff.Value);
            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveSchemeClrElement(this XmlPartManagerBase partManager, CT_SchemeColor solidSchemeColor)
        {
            if (solidSchemeColor == null)
                return;

            A.WriteSchemeClrElement(partManager, solidSchemeColor.Value);
            solidSchemeColor.ColorTransforms.ForEach(t => t.Accept<XmlPartManagerBase, bool>(DrawingSerializationHelper.Instance, partManager));
            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// The public entry for writing a single drawing object. The visitor picks the Save method
        /// from the object's concrete type, and null writes nothing.
        /// </summary>
        public static void SaveGraphicalObjectContent(this XmlPartManagerBase partManager, IGraphicalObjectContent content)
        {
            if (content == null)
                return;

            content.Accept<XmlPartManagerBase, bool>(DrawingSerializationHelper.Instance, partManager);
        }

        /// <summary>
        /// solidFill is written even when it has no color, in which case the element is empty.
        /// </summary>
        private static void SaveSolidFillElement(this XmlPartManagerBase partManager, CT_SolidFillProperties solidFillProperties)
        {
            if (solidFillProperties == null)
                return;

            A.WriteSolidFillElement(partManager);
            if (solidFillProperties.Value != null)
                solidFillProperties.Value.Accept<XmlPartManagerBase, bool>(DrawingSerializationHelper.Instance, partManager);
            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// The children are nvSpPr, spPr, style, txBody, each skipped when null.
        /// </summary>
        private static void SaveSpElement(this XmlPartManagerBase partManager, CT_Shape shape)
        {
            if (shape == null)
                return;

            partManager.DocumentManager.DrawingPropertiesNamespace.WriteSpElement(partManager, null, null, true, false);
            SaveNvSpPrElement(partManager, shape.NvSpPr);
            SaveSpPrElement(partManager, shape.SpPr);
            SaveStyleElement(partManager, shape.Style);
            SaveTxBodyElement(partManager, shape.TxBody);
            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveSpLocksElement(this XmlPartManagerBase partManager, CT_ShapeLocking shapeLocking)
        {
            if (shapeLocking == null)
                return;

            A.WriteSpLocksElement(partManager, shapeLocking.NoGrp, shapeLocking.NoSelect, shapeLocking.NoRot, shapeLocking.NoChangeAspect, shapeLocking.NoMove, shapeLocking.NoResize, shapeLocking.NoEditPoints, shapeLocking.NoAdjustHandles, shapeLocking.NoChangeArrowheads, shapeLocking.NoChangeShapeType, shapeLocking.NoTextEdit);
            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// xfrm is written with the main writer here, unlike the graphic frame's. Geometry, fill
        /// and ln follow in that order.
        /// </summary>
        private static void SaveSpPrElement(this XmlPartManagerBase partManager, CT_ShapeProperties shapeProperties)
        {
            if (shapeProperties == null)
                return;

            partManager.DocumentManager.DrawingPropertiesNamespace.WriteSpPrElement(partManager, shapeProperties.BwMode);

            SaveXfrmElement(partManager, shapeProperties.Xfrm, A.WriteXfrmElement);

            if (shapeProperties.Geom != null)
                shapeProperties.Geom.Accept<XmlPartManagerBase, bool>(DrawingSerializationHelper.Instance, partManager);

            if (shapeProperties.Fill != null)
                shapeProperties.Fill.Accept<XmlPartManagerBase, bool>(DrawingSerializationHelper.Instance, partManager);

            SaveLnElement(partManager, shapeProperties.Ln);

            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveSrcRectElement(this XmlPartManagerBase partManager, CT_RelativeRect relativeRect)
        {
            SaveCT_RelativeRectElement(partManager, relativeRect, A.WriteSrcRectElement);
        }

        private static void SaveShadeElement(this XmlPartManagerBase partManager, ColorTransform_Shade shade)
        {
            if (shade == null)
                return;

            A.WriteShadeElement(partManager, shade.Value);
            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveSrgbClrElement(this XmlPartManagerBase partManager, CT_SRgbColor srgbColor)
        {
            if (srgbColor == null)
                return;

            A.WriteSrgbClrElement(partManager, srgbColor.Value);
            srgbColor.ColorTransforms.ForEach(t => t.Accept<XmlPartManagerBase, bool>(DrawingSerializationHelper.Instance, partManager));
            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveStCxnElement(this XmlPartManagerBase partManager, CT_Connection connection)
        {
            if (connection == null)
                return;

            partManager.DocumentManager.DrawingPropertiesNamespace.WriteStCxnElement(partManager, connection.Id, connection.Idx);
            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// stretch wraps its optional fillRect. With no FillRect, stretch is written empty.
        /// </summary>
        private static void SaveStretchElement(this XmlPartManagerBase partManager, CT_StretchInfoProperties stretchInfoProperties)
        {
            if (stretchInfoProperties == null)
                return;

            A.WriteStretchElement(partManager);
            SaveFillRectElement(partManager, stretchInfoProperties.FillRect);
            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// The references are written in the order lnRef, fillRef, effectRef, fontRef, and each is
        /// skipped when null.
        /// </summary>
        private static void SaveStyleElement(this XmlPartManagerBase partManager, CT_ShapeStyle shapeStyle)
        {
            if (shapeStyle == null)
                return;

            partManager.DocumentManager.DrawingPropertiesNamespace.WriteStyleElement(partManager);
            SaveLnRefElement(partManager, shapeStyle.LnRef);
            SaveFillRefElement(partManager, shapeStyle.FillRef);
            SaveEffectRefElement(partManager, shapeStyle.EffectRef);
            SaveFontRefElement(partManager, shapeStyle.FontRef);
            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// The value and LastColor are written as attributes, then the transforms in list order.
        /// </summary>
        private static void SaveSysClrElement(this XmlPartManagerBase partManager, CT_SysColor sysColor)
        {
            if (sysColor == null)
                return;

            A.WriteSysClrElement(partManager, sysColor.Value, sysColor.LastColor);
            sysColor.ColorTransforms.ForEach(t => t.Accept<XmlPartManagerBase, bool>(DrawingSerializationHelper.Instance, partManager));
            partManager.XmlWriteManager.WriteEndElement();
        }

        private static void SaveTailEndElement(this XmlPartManagerBase partManager, CT_LineEndProperties lineEndProperties)
        {
            SaveCT_LineEndPropertiesElement(partManager, lineEndProperties, A.WriteTailEndElement);
        }

        private static void SaveTintElement(this XmlPartManagerBase partManager, ColorTransform_Tint tint)
        {
            if (tint == null)
                return;

            A.WriteTintElement(partManager, tint.Value);
            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// bodyPr is written first, then each paragraph in P-list order through SavePElement.
        /// </summary>
        private static void SaveTxBodyElement(this XmlPartManagerBase partManager, CT_TextBody textBody)
        {
            if (textBody == null)
                return;

            partManager.DocumentManager.DrawingPropertiesNamespace.WriteTxBodyElement(partManager);
            SaveBodyPrElement(partManager, textBody.BodyProperties);
            textBody.P.ForEach(partManager.SavePElement);
            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// The callback chooses which namespace writer opens xfrm: DrawingPropertiesNamespace for
        /// graphic frames, A for shape properties. Rotation and flips come from the Resolved
        /// getters, so they are always passed as concrete values. off and ext follow as children.
        /// </summary>
        private static void SaveXfrmElement(this XmlPartManagerBase partManager, CT_Transform2D transform2D, Action<XmlPartManagerBase, ST_Angle, bool, bool> writeElementCallback)
        {
            if (transform2D == null)
                return;

            writeElementCallback(partManager, transform2D.GetRotationResolved(), transform2D.GetHorizontalFlipResolved(), transform2D.GetVerticalFlipResolved());
            SaveOffElement(partManager, transform2D.Offset);
            SaveExtElement(partManager, transform2D.Extents);
            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// The group transform is always opened with the main writer. Children are written in the
        /// order off, ext, chOff, chExt, matching what LoadOffElement, LoadExtElement,
        /// LoadChOffElement and LoadChExtElement read.
        /// </summary>
        private static void SaveXfrmElement(this XmlPartManagerBase partManager, CT_GroupTransform2D groupTransform2D)
        {
            if (groupTransform2D == null)
                return;

            A.WriteXfrmElement(partManager, groupTransform2D.GetRotationResolved(), groupTransform2D.GetHorizontalFlipResolved(), groupTransform2D.GetVerticalFlipResolved());
            SaveOffElement(partManager, groupTransform2D.Offset);
            SaveExtElement(partManager, groupTransform2D.Extents);
            SaveChOffElement(partManager, groupTransform2D.ChildOffset);
            SaveChExtElement(partManager, groupTransform2D.ChildExtents);
            partManager.XmlWriteManager.WriteEndElement();
        }
    }
}
