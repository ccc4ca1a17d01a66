/*
 * Holds one optional value for each of thirty drawing effect kinds, which SetProperty fills in one
 * at a time and Save writes back out. HasProperty reports exactly the ids that SetProperty
 * accepts, so a caller can check whether an id belongs to this group before handing over a parsed
 * value. Save writes every property that is non-null, each under its own namespace-qualified
 * element name, in the same fixed order as the property declarations. The methods share nothing
 * but the properties themselves, so they may be called in any order. A property set after a Save
 * only appears in a later Save.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlReadManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    /// <summary>
    /// Nothing here limits how many effects are set at once: each property is independent, and
    /// setting one never clears another. A new effect kind needs four things: a property, a Save
    /// branch, a SetProperty case and a HasProperty case. Without the Save branch it would be read
    /// but never written; without the HasProperty case it would never be recognized.
    /// </summary>
    internal class EG_Effect
    {
        /// <summary>
        /// Null means the effect is absent. Save skips null properties, so setting a property to
        /// null is how an effect is dropped from the output.
        /// </summary>
        public CT_AlphaBiLevelEffect AlphaBiLevel { get; set; }
        public CT_AlphaCeilingEffect AlphaCeiling { get; set; }
        public CT_AlphaFloorEffect AlphaFloor { get; set; }
        public CT_AlphaInverseEffect AlphaInv { get; set; }
        public CT_AlphaModulateEffect AlphaMod { get; set; }
        public CT_AlphaModulateFixedEffect AlphaModFix { get; set; }
        public CT_AlphaOutsetEffect AlphaOutset { get; set; }
        public CT_AlphaReplaceEffect AlphaRepl { get; set; }
        public CT_BiLevelEffect BiLevel { get; set; }
        public CT_BlendEffect Blend { get; set; }
        public CT_BlurEffect Blur { get; set; }
        public CT_ColorChangeEffect ClrChange { get; set; }
        public CT_ColorReplaceEffect ClrRepl { get; set; }
        /// <summary>
        /// Save treats this container like any single effect: it writes it only when it is non-null
        /// and leaves its contents to its own Save.
        /// </summary>
        public CT_EffectContainer Cont { get; set; }
        public CT_DuotoneEffect Duotone { get; set; }
        /// <summary>
        /// Typed as a reference, not an effect. The same ElementPropertyIds.Effect id maps to
        /// CT_EffectProperties in EG_ThemeableEffectStyle, so the type of the value passed in
        /// decides whether this property is filled.
        /// </summary>
        public CT_EffectReference Effect { get; set; }
        /// <summary>
        /// ElementPropertyIds.Fill is also used by EG_ThemeableFillStyle with CT_FillProperties;
        /// this property keeps only a CT_FillEffect.
        /// </summary>
        public CT_FillEffect Fill { get; set; }
        public CT_FillOverlayEffect FillOverlay { get; set; }
        public CT_GlowEffect Glow { get; set; }
        public CT_GrayscaleEffect Grayscl { get; set; }
        public CT_HSLEffect Hsl { get; set; }
        public CT_InnerShadowEffect InnerShdw { get; set; }
        public CT_LuminanceEffect Lum { get; set; }
        public CT_OuterShadowEffect OuterShdw { get; set; }
        public CT_PresetShadowEffect PrstShdw { get; set; }
        public CT_ReflectionEffect Reflection { get; set; }
        public CT_RelativeOffsetEffect RelOff { get; set; }
        public CT_SoftEdgesEffect SoftEdge { get; set; }
        public CT_TintEffect Tint { get; set; }
        public CT_TransformEffect Xfrm { get; set; }

        /// <summary>
        /// Writes each set effect by calling that effect's own Save with the same part manager,
        /// save manager and writer, and with that effect's fixed element name. Example: with only
        /// Blur and Glow set, the blur element is written first and then glow. The checks run in
        /// declaration order, whatever order the values were set in. With nothing set, nothing is
        /// written.
        /// </summary>
        public void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
        {
            // The null check is what makes each effect optional; calling Save on a null child
            // would throw a NullReferenceException.
            if (this.AlphaBiLevel != null)
                this.AlphaBiLevel.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/alphaBiLevel");
            if (this.AlphaCeiling != null)
                this.AlphaCeiling.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/alphaCeiling");
            if (this.AlphaFloor != null)
                this.AlphaFloor.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/alphaFloor");
            if (this.AlphaInv != null)
                this.AlphaInv.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/alphaInv");
            if (this.AlphaMod != null)
                this.AlphaMod.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/alphaMod");
            if (this.AlphaModFix != null)
                this.AlphaModFix.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/alphaModFix");
            if (this.AlphaOutset != null)
                this.AlphaOutset.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/alphaOutset");
            if (this.AlphaRepl != null)
                this.AlphaRepl.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/alphaRepl");
            if (this.BiLevel != null)
                this.BiLevel.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/biLevel");
            if (this.Blend != null)
                this.Blend.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/blend");
            if (this.Blur != null)
                this.Blur.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/blur");
            if (this.ClrChange != null)
                this.ClrChange.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/clrChange");
            if (this.ClrRepl != null)
                this.ClrRepl.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/clrRepl");
            if (this.Cont != null)
                this.Cont.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/cont");
            if (this.Duotone != null)
                this.Duotone.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/duotone");
            // The element written here is named for the Effect id, and the value it holds is the
            // CT_EffectReference stored by that id's case in SetProperty.
            if (this.Effect != null)
                this.Effect.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/effect");
            if (this.Fill != null)
                this.Fill.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/fill");
            if (this.FillOverlay != null)
                this.FillOverlay.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/fillOverlay");
            if (this.Glow != null)
                this.Glow.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/glow");
            if (this.Grayscl != null)
                this.Grayscl.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/grayscl");
            if (this.Hsl != null)
                this.Hsl.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/hsl");
            if (this.InnerShdw != null)
                this.InnerShdw.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/innerShdw");
            if (this.Lum != null)
                this.Lum.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/lum");
            if (this.OuterShdw != null)
                this.OuterShdw.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/outerShdw");
            if (this.PrstShdw != null)
                this.PrstShdw.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/prstShdw");
            if (this.Reflection != null)
                this.Reflection.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/reflection");
            if (this.RelOff != null)
                this.RelOff.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/relOff");
            if (this.SoftEdge != null)
                this.SoftEdge.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/softEdge");
            if (this.Tint != null)
                this.Tint.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/tint");
            // Xfrm is checked last, so a transform effect, when present, is always the last
            // element this method writes.
            if (this.Xfrm != null)
                this.Xfrm.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/xfrm");
        }

        /// <summary>
        /// Stores value in the property chosen by propId. Each case uses an as cast, so a null
        /// value, or a value of the wrong type, stores null and clears that effect instead of
        /// throwing. An id that this group does not handle matches no case and changes nothing,
        /// without any error. Setting the same id twice keeps only the last value.
        /// </summary>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                // Example: SetProperty(AlphaBiLevel, a CT_AlphaBiLevelEffect) stores that value,
                // while SetProperty(AlphaBiLevel, a CT_BlurEffect) stores null because the as cast
                // fails.
                case ElementPropertyIds.AlphaBiLevel:
                    this.AlphaBiLevel = value as CT_AlphaBiLevelEffect;
                    break;
                case ElementPropertyIds.AlphaCeiling:
                    this.AlphaCeiling = value as CT_AlphaCeilingEffect;
                    break;
                case ElementPropertyIds.AlphaFloor:
                    this.AlphaFloor = value as CT_AlphaFloorEffect;
                    break;
                case ElementPropertyIds.AlphaInv:
                    this.AlphaInv = value as CT_AlphaInverseEffect;
                    break;
                case ElementPropertyIds.AlphaMod:
                    this.AlphaMod = value as CT_AlphaModulateEffect;
                    break;
                case ElementPropertyIds.AlphaModFix:
                    this.AlphaModFix = value as CT_AlphaModulateFixedEffect;
                    break;
                case ElementPropertyIds.AlphaOutset:
                    this.AlphaOutset = value as CT_AlphaOutsetEffect;
                    break;
                case ElementPropertyIds.AlphaRepl:
                    this.AlphaRepl = value as CT_AlphaReplaceEffect;
                    break;
                case ElementPropertyIds.BiLevel:
                    this.BiLevel = value as CT_BiLevelEffect;
                    break;
                case ElementPropertyIds.Blend:
                    this.Blend = value as CT_BlendEffect;
                    break;
                case ElementPropertyIds.Blur:
                    this.Blur = value as CT_BlurEffect;
                    break;
                case ElementPropertyIds.ClrChange:
                    this.ClrChange = value as CT_ColorChangeEffect;
                    break;
                case ElementPropertyIds.ClrRepl:
                    this.ClrRepl = value as CT_ColorReplaceEffect;
                    break;
                case ElementPropertyIds.Cont:
                    this.Cont = value as CT_EffectContainer;
                    break;
                case ElementPropertyIds.Duotone:
                    this.Duotone = value as CT_DuotoneEffect;
                    break;
                // The Effect id expects a CT_EffectReference here; a value that is not one is cast
                // to null.
                case ElementPropertyIds.Effect:
                    this.Effect = value as CT_EffectReference;
                    break;
                case ElementPropertyIds.Fill:
                    this.Fill = value as CT_FillEffect;
                    break;
                case ElementPropertyIds.FillOverlay:
                    this.FillOverlay = value as CT_FillOverlayEffect;
                    break;
                case ElementPropertyIds.Glow:
                    this.Glow = value as CT_GlowEffect;
                    break;
                case ElementPropertyIds.Grayscl:
                    this.Grayscl = value as CT_GrayscaleEffect;
                    break;
                case ElementPropertyIds.Hsl:
                    this.Hsl = value as CT_HSLEffect;
                    break;
                case ElementPropertyIds.InnerShdw:
                    this.InnerShdw = value as CT_InnerShadowEffect;
                    break;
                case ElementPropertyIds.Lum:
                    this.Lum = value as CT_LuminanceEffect;
                    break;
                case ElementPropertyIds.OuterShdw:
                    this.OuterShdw = value as CT_OuterShadowEffect;
                    break;
                case ElementPropertyIds.PrstShdw:
                    this.PrstShdw = value as CT_PresetShadowEffect;
                    break;
                case ElementPropertyIds.Reflection:
                    this.Reflection = value as CT_ReflectionEffect;
                    break;
                case ElementPropertyIds.RelOff:
                    this.RelOff = value as CT_RelativeOffsetEffect;
                    break;
                case ElementPropertyIds.SoftEdge:
                    this.SoftEdge = value as CT_SoftEdgesEffect;
                    break;
                case ElementPropertyIds.Tint:
                    this.Tint = value as CT_TintEffect;
                    break;
                case ElementPropertyIds.Xfrm:
                    this.Xfrm = value as CT_TransformEffect;
                    break;
            }
        }

        /// <summary>
        /// Returns true for exactly the thirty ids that SetProperty has a case for, and false for
        /// every other id. It never looks at the stored properties, so it answers whether an id
        /// belongs to this group, not whether a value is present.
        /// </summary>
        public bool HasProperty(ElementPropertyIds propId)
        {
            switch (propId)
            {
                // The case labels are stacked so all thirty ids share one return. This list must
                // match the SetProperty cases, or an id could be reported as handled while
                // SetProperty ignores it.
                case ElementPropertyIds.AlphaBiLevel:
                case ElementPropertyIds.AlphaCeiling:
                case ElementPropertyIds.AlphaFloor:
                case ElementPropertyIds.AlphaInv:
                case ElementPropertyIds.AlphaMod:
                case ElementPropertyIds.AlphaModFix:
                case ElementPropertyIds.AlphaOutset:
                case ElementPropertyIds.AlphaRepl:
                case ElementPropertyIds.BiLevel:
                case ElementPropertyIds.Blend:
                case ElementPropertyIds.Blur:
                case ElementPropertyIds.ClrChange:
                case ElementPropertyIds.ClrRepl:
                case ElementPropertyIds.Cont:
                case ElementPropertyIds.Duotone:
                case ElementPropertyIds.Effect:
                case ElementPropertyIds.Fill:
                case ElementPropertyIds.FillOverlay:
                case ElementPropertyIds.Glow:
                case ElementPropertyIds.Grayscl:
                case ElementPropertyIds.Hsl:
                case ElementPropertyIds.InnerShdw:
                case ElementPropertyIds.Lum:
                case ElementPropertyIds.OuterShdw:
                case ElementPropertyIds.PrstShdw:
                case ElementPropertyIds.Reflection:
                case ElementPropertyIds.RelOff:
                case ElementPropertyIds.SoftEdge:
                case ElementPropertyIds.Tint:
                case ElementPropertyIds.Xfrm:
                    return true;
            }

            // Reached for any id not listed above, including ids that other groups handle, such as
            // GradFill.
            return false;
        }
    }
}
