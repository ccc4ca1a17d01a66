/*
 * Loads DrawingML effect and fill elements from a chart part into the object model, with one
 * static handler per element. Each handler casts the part manager to ObjectModelChartPartManager
 * and then finds the object that should receive the element. It does this either through
 * SerializationUtils.GetISupportSetPropertyImpl with a list of accepted owner types, or through
 * ChartDeserializer.Get<CT_EffectContainer> for children that only a container can hold. It then
 * stores the new element on that owner with SetProperty under an ElementPropertyIds key. Handlers
 * whose elements can hold children also Push the new element, so handlers for nested elements
 * later find it as their owner: LoadCont pushes a container that the effect handlers look up, and
 * LoadFill pushes a CT_FillEffect that the fill handlers accept. When no owner is found, a handler
 * returns before reading any attributes, so nothing is attached.
 */
using System;
using System.Xml.Serialization;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;


namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
    internal partial class ChartDeserializer
    {
        #region ReadShapeProperties

        /// <summary>
        /// Loads the fill overlay effect.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        public static void LoadFillOverlay( XmlPartManagerBase partManager )
        {
            XLSX.PartManagers.ObjectModelChartPartManager mgr = partManager as XLSX.PartManagers.ObjectModelChartPartManager;
            // A fill overlay may sit under a blip, an effect container or an effect list; finding
            // the owner and attaching the element are both left to SerializationUtils with these
            // owner types.
            Type[] preferredTypes = { typeof( CT_Blip_DML ), typeof( CT_EffectContainer ), typeof( CT_EffectList ) };
            SerializationUtils.LoadFillOverlay( mgr, preferredTypes );
        }
        #endregion //ReadShapeProperties

        #region ReadEffect

        /// <summary>
        /// Loads the effect.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        public static void LoadGrayscl( XmlPartManagerBase partManager )
        {
            XLSX.PartManagers.ObjectModelChartPartManager mgr = partManager as XLSX.PartManagers.ObjectModelChartPartManager;
            // Unlike the fill overlay, grayscale accepts only a blip or a container as owner, not
            // an effect list.
            Type[] preferredTypes = { typeof( CT_Blip_DML ), typeof( CT_EffectContainer ) };
            SerializationUtils.LoadGrayscl( mgr, preferredTypes );
        }

        #endregion ReadEffect

        #region ReadEffect

        /// <summary>
        /// Loads the hsl effect.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        public static void LoadHsl( XmlPartManagerBase partManager )
        {
            XLSX.PartManagers.ObjectModelChartPartManager mgr = partManager as XLSX.PartManagers.ObjectModelChartPartManager;
            // Uses the same owner set as grayscale; finding the owner and attaching the element
            // are done in SerializationUtils.LoadHsl.
            Type[] preferredTypes = { typeof( CT_Blip_DML ), typeof( CT_EffectContainer ) };
            SerializationUtils.LoadHsl( mgr, preferredTypes );
        }

        #endregion ReadEffect

        #region ReadContainer

        /// <summary>
        /// Loads the effect container.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        public static void LoadCont( XmlPartManagerBase partManager )
        {
            XLSX.PartManagers.ObjectModelChartPartManager mgr = partManager as XLSX.PartManagers.ObjectModelChartPartManager;
            // A container can nest inside an alpha-modulate effect, another container or a blend
            // effect; the blend case can be found because LoadBlend pushes its CT_BlendEffect.
            Type[] preferredTypes = { typeof( CT_AlphaModulateEffect ), typeof( CT_EffectContainer ), typeof( CT_BlendEffect ) };
            var contOwner = SerializationUtils.GetISupportSetPropertyImpl( mgr, preferredTypes, false );
            // With no matching owner, the container is neither attached nor pushed, so there is
            // nothing for its children to find.
            if ( null == contOwner )
                return;

            // Read parses the container's own attributes from the current element before it is
            // stored.
            CT_EffectContainer cont = CT_EffectContainer.Read( partManager );
            contOwner.SetProperty( ElementPropertyIds.Cont_CT_EffectContainer, cont );
            // Pushing makes this container the one that LoadEffect, LoadAlphaOutset, LoadBlend,
            // LoadFill, LoadRelOff and LoadXfrm fetch with Get<CT_EffectContainer>, and one that
            // LoadGlow and the shadow, reflection and soft-edge handlers accept as owner.
            ChartDeserializer.Push( mgr, cont );
        }
        #endregion ReadContainer

        #region ReadRef

        /// <summary>
        /// Loads the effect ref.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        public static void LoadEffect( XmlPartManagerBase partManager )
        {
            XLSX.PartManagers.ObjectModelChartPartManager mgr = partManager as XLSX.PartManagers.ObjectModelChartPartManager;
            // An effect reference can only live in a container, so this looks up the container
            // directly instead of using an owner list; without one, the element is ignored.
            var cont = ChartDeserializer.Get<CT_EffectContainer>( mgr, false );
            if ( cont == null )
                return;

            String val;
            // Read hands back only the reference string; the element object is built here from it.
            CT_EffectReference.Read( mgr, out val );
            CT_EffectReference el = new CT_EffectReference()
            {
                Ref = val
            };
            // Not pushed, so the reference takes no nested elements.
            cont.SetProperty( ElementPropertyIds.EffectRef, el );
        }
        #endregion ReadRef

        #region ReadOffset

        /// <summary>
        /// Loads the effect offset.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        public static void LoadAlphaOutset( XmlPartManagerBase partManager )
        {
            XLSX.PartManagers.ObjectModelChartPartManager mgr = partManager as XLSX.PartManagers.ObjectModelChartPartManager;
            var cont = ChartDeserializer.Get<CT_EffectContainer>( mgr, false );
            if ( cont == null )
                return;

            Int64? val;
            // The radius comes back as Int64?, so the stored element can carry no radius at all.
            CT_AlphaOutsetEffect.Read( mgr, out val );
            CT_AlphaOutsetEffect el = new CT_AlphaOutsetEffect()
            {
                Rad = val
            };
            // Not pushed, so this effect takes no nested elements.
            cont.SetProperty( ElementPropertyIds.AlphaOutset_CT_AlphaOutsetEffect, el );
        }

        #endregion ReadOffset

        #region ReadBlend

        /// <summary>
        /// Loads the effect blend.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        public static void LoadBlend( XmlPartManagerBase partManager )
        {
            XLSX.PartManagers.ObjectModelChartPartManager mgr = partManager as XLSX.PartManagers.ObjectModelChartPartManager;
            var cont = ChartDeserializer.Get<CT_EffectContainer>( mgr, false );
            if ( cont == null )
                return;

            ST_BlendMode val;
            // The blend mode is a non-nullable ST_BlendMode, so the stored element always has a
            // mode value.
            CT_BlendEffect.Read( mgr, out val );
            CT_BlendEffect el = new CT_BlendEffect()
            {
                Blend = val
            };
            cont.SetProperty( ElementPropertyIds.Blend_CT_BlendEffect, el );
            // Pushed so that a nested cont element finds this blend effect among LoadCont's
            // accepted owner types.
            ChartDeserializer.Push( mgr, el );
        }
        #endregion ReadBlend

        #region ReadFill

        /// <summary>
        /// Loads the effect fill.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        public static void LoadFill( XmlPartManagerBase partManager )
        {
            XLSX.PartManagers.ObjectModelChartPartManager mgr = partManager as XLSX.PartManagers.ObjectModelChartPartManager;
            var cont = ChartDeserializer.Get<CT_EffectContainer>( mgr, false );
            if ( cont == null )
                return;

            // No attributes are read; the fill effect exists only to hold the fill nested inside
            // it.
            CT_FillEffect el = new CT_FillEffect();
            cont.SetProperty( ElementPropertyIds.Fill_CT_FillEffect, el );
            // Pushing lets LoadNoFill, LoadSolidFill and LoadGradFill, which all list
            // CT_FillEffect among their owner types, attach the nested fill to this effect.
            ChartDeserializer.Push( mgr, el );
        }
        #endregion ReadFill

        #region ReadGlow

        /// <summary>
        /// Loads the effect glow.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        public static void LoadGlow( XmlPartManagerBase partManager )
        {
            XLSX.PartManagers.ObjectModelChartPartManager mgr = partManager as XLSX.PartManagers.ObjectModelChartPartManager;
            // Glow, like the shadow, reflection and soft-edge handlers below, accepts either a
            // container or an effect list, so it attaches inside cont as well as inside an effect
            // list.
            Type[] preferredTypes = { typeof( CT_EffectContainer ), typeof( CT_EffectList ) };
            var contOwner = SerializationUtils.GetISupportSetPropertyImpl( mgr, preferredTypes, false );
            if ( null == contOwner )
                return;

            Int64? val;
            CT_GlowEffect.Read( mgr, out val );
            CT_GlowEffect el = new CT_GlowEffect()
            {
                Rad = val
            };
            contOwner.SetProperty( ElementPropertyIds.Glow_CT_GlowEffect,el );
            // Pushed so the handlers of its nested elements can find the glow as their owner.
            ChartDeserializer.Push( mgr, el );
        }

        #endregion ReadGlow

        #region ReadInnerShad

        /// <summary>
        /// Loads the effect inner shadow.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        public static void LoadInnerShdw( XmlPartManagerBase partManager )
        {
            XLSX.PartManagers.ObjectModelChartPartManager mgr = partManager as XLSX.PartManagers.ObjectModelChartPartManager;
            Type[] preferredTypes = { typeof( CT_EffectContainer ), typeof( CT_EffectList ) };
            var contOwner = SerializationUtils.GetISupportSetPropertyImpl( mgr, preferredTypes, false );
            if ( null == contOwner )
                return;

            Int64? blurRad = null;
            Int64? dist = null;
            Int32? dir = null;
            // Read receives the uncast part manager here, while most handlers pass mgr; after a
            // successful cast, both refer to the same object.
            CT_InnerShadowEffect.Read( partManager, out blurRad, out dist, out dir );
            CT_InnerShadowEffect el = new CT_InnerShadowEffect() { BlurRad = blurRad, Dist = dist, Dir = dir };
            contOwner.SetProperty( ElementPropertyIds.InnerShdw_CT_InnerShadowEffect, el );
            // Pushed so nested elements of the inner shadow can attach to it.
            ChartDeserializer.Push( mgr, el );
        }

        #endregion ReadInnerShad

        #region ReadOuterShad

        /// <summary>
        /// Loads the effect outer shadow.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        public static void LoadOuterShdw( XmlPartManagerBase partManager )
        {
            XLSX.PartManagers.ObjectModelChartPartManager mgr = partManager as XLSX.PartManagers.ObjectModelChartPartManager;
            Type[] preferredTypes = { typeof( CT_EffectContainer ), typeof( CT_EffectList ) };
            var contOwner = SerializationUtils.GetISupportSetPropertyImpl( mgr, preferredTypes, false );
            if ( null == contOwner )
                return;

            Int64? blurRad = null;
            Int64? dist = null;
            Int32? dir = null;
            Int32? sx = null;
            Int32? sy = null;
            Int32? kx = null;
            Int32? ky = null;
            ST_RectAlignment? algn = null;
            Boolean? rotWithShape = null;
            // Every argument is an out parameter, which Read must assign, so the null starting
            // values above are always replaced.
            CT_OuterShadowEffect.Read( partManager,  out blurRad, out dist, out dir, out sx, out sy, out kx, out ky, out algn, out rotWithShape );

            // Each value from Read maps one-to-one onto a property, so a newly supported attribute
            // needs both an out parameter on Read and an entry here.
            var el = new CT_OuterShadowEffect()
            {
                Algn = algn,
                BlurRad = blurRad,
                Dir = dir,
                Dist = dist,
                Kx = kx,
                Ky = ky,
                RotWithShape = rotWithShape,
                Sx = sx,
                Sy = sy
            };
            contOwner.SetProperty( ElementPropertyIds.OuterShdw_CT_OuterShadowEffect, el );
            // Pushed so nested elements of the outer shadow can attach to it.
            ChartDeserializer.Push( mgr, el );
        }

        #endregion ReadOuterShad

        #region ReadPresetShad

        /// <summary>
        /// Loads the effect preset shadow.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        public static void LoadPrstShdw( XmlPartManagerBase partManager )
        {
            XLSX.PartManagers.ObjectModelChartPartManager mgr = partManager as XLSX.PartManagers.ObjectModelChartPartManager;
            Type[] preferredTypes = { typeof( CT_EffectContainer ), typeof( CT_EffectList ) };
            var contOwner = SerializationUtils.GetISupportSetPropertyImpl( mgr, preferredTypes, false );
            if ( null == contOwner )
                return;

            // Because prst is passed as out, Read always overwrites this shdw1 starting value.
            ST_PresetShadowVal prst = ST_PresetShadowVal.shdw1;
            Int64? dist = null;
            Int32? dir = null;
            CT_PresetShadowEffect.Read( partManager, out prst, out dist, out dir );

            var el = new CT_PresetShadowEffect()
            {
                Prst = prst,
                Dist = dist,
                Dir = dir
            };
            contOwner.SetProperty( ElementPropertyIds.PrstShdw_CT_PresetShadowEffect, el );
            // Pushed so nested elements of the preset shadow can attach to it.
            ChartDeserializer.Push( mgr, el );
        }

        #endregion ReadPresetShad

        #region ReadRefl

        /// <summary>
        /// Loads the effect reflection.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        public static void LoadReflection( XmlPartManagerBase partManager )
        {
            XLSX.PartManagers.ObjectModelChartPartManager mgr = partManager as XLSX.PartManagers.ObjectModelChartPartManager;
            Type[] preferredTypes = { typeof( CT_EffectContainer ), typeof( CT_EffectList ) };
            var contOwner = SerializationUtils.GetISupportSetPropertyImpl( mgr, preferredTypes, false );
            if ( null == contOwner )
                return;

            Int64? blurRad = null;
            Int32? stA = null;
            Int32? endA = null;
            Int32? stPos = null;
            Int32? endPos = null;
            Int64? dist = null; 
            Int32? dir = null;
            Int32? fadeDir = null;
            Int32? sx = null;
            Int32? sy = null;
            Int32? kx = null;
            Int32? ky = null;
            ST_RectAlignment? algn = null;
            Boolean? rotWithShape = null;
            // The out arguments follow Read's parameter order (start alpha, start position, end
            // alpha, end position), which differs from the declaration order above; any reordering
            // must keep both sides matched.
            CT_ReflectionEffect.Read( partManager, out blurRad, out stA, out stPos, out endA, out endPos, out dist, out dir, out fadeDir, out sx, out sy, out kx, out ky, out algn, out rotWithShape );

            var el = new CT_ReflectionEffect()
            {
                Algn = algn,
                BlurRad = blurRad,
                Dir = dir,
                Dist = dist,
                EndA = endA,
                EndPos = endPos,
                FadeDir = fadeDir,
                Kx = kx,
                Ky = ky,
                RotWithShape = rotWithShape,
                StA = stA,
                StPos = stPos,
                Sx = sx,
                Sy = sy
            };
            // Unlike the shadows and glow, the reflection is not pushed, so no nested element is
            // attached to it here.
            contOwner.SetProperty( ElementPropertyIds.Refl_CT_ReflectionEffect, el );
        }

        #endregion ReadRefl

        #region ReadRelOff

        /// <summary>
        /// Loads the effect relative offset.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        public static void LoadRelOff( XmlPartManagerBase partManager )
        {
            XLSX.PartManagers.ObjectModelChartPartManager mgr = partManager as XLSX.PartManagers.ObjectModelChartPartManager;
            // A relative offset, like the transform below, is accepted only inside a container,
            // not inside an effect list.
            var cont = ChartDeserializer.Get<CT_EffectContainer>( mgr, false );
            if ( cont == null )
                return;

            Int32? tx = null;
            Int32? ty = null;
            // Both offsets come back as Int32? and are stored unchanged.
            CT_RelativeOffsetEffect.Read( mgr, out tx, out ty );
            CT_RelativeOffsetEffect el = new CT_RelativeOffsetEffect()
            {
                Tx = tx,
                Ty = ty
            };
            // Not pushed, so the relative offset takes no nested elements.
            cont.SetProperty( ElementPropertyIds.RelOff_CT_RelativeOffsetEffect, el );
        }
        #endregion ReadRelOff

        #region ReadSoftEdge

        /// <summary>
        /// Loads the effect soft edge.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        public static void LoadSoftEdge( XmlPartManagerBase partManager )
        {
            XLSX.PartManagers.ObjectModelChartPartManager mgr = partManager as XLSX.PartManagers.ObjectModelChartPartManager;
            Type[] preferredTypes = { typeof( CT_EffectContainer ), typeof( CT_EffectList ) };
            var contOwner = SerializationUtils.GetISupportSetPropertyImpl( mgr, preferredTypes, false );
            if ( null == contOwner )
                return;

            // The radius here is a plain Int64, unlike the glow's nullable radius, so the stored
            // soft edge always has a value.
            Int64 rad;
            CT_SoftEdgesEffect.Read( mgr, out rad );
            CT_SoftEdgesEffect el = new CT_SoftEdgesEffect()
            {
                Rad = rad
            };
            // Not pushed, so the soft edge takes no nested elements.
            contOwner.SetProperty( ElementPropertyIds.SoftEdge_CT_SoftEdgesEffect, el );
        }
        #endregion ReadSoftEdge

        #region ReadTransform

        /// <summary>
        /// Loads the effect transformation.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        public static void LoadXfrm( XmlPartManagerBase partManager )
        {
            XLSX.PartManagers.ObjectModelChartPartManager mgr = partManager as XLSX.PartManagers.ObjectModelChartPartManager;
            var cont = ChartDeserializer.Get<CT_EffectContainer>( mgr, false );
            if ( cont == null )
                return;

            Int32? sx = null;
            Int32? sy = null;
            Int32? kx = null;
            Int32? ky = null;
            Int64? tx = null;
            Int64? ty = null;
            // Scale and skew come back as Int32?, and translation as Int64?; the element keeps the
            // same types.
            CT_TransformEffect.Read( partManager, out sx, out sy, out kx, out ky, out tx, out ty );

            var el = new CT_TransformEffect()
            {
                Kx = kx,
                Ky = ky,
                Sx = sx,
                Sy = sy,
                Tx = tx,
                Ty = ty
            };
            cont.SetProperty( ElementPropertyIds.Xfrm_CT_TransformEffect, el );
            // Pushed so the handlers of nested elements can find the transform as their owner.
            ChartDeserializer.Push( mgr, el );
        }
        #endregion //ReadTransform

        #region ReadFillProperties

        /// <summary>
        /// Reads a CT_NoFillProperties element from a chart shape properties part
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        public static void LoadNoFill( XmlPartManagerBase partManager )
        {
            XLSX.PartManagers.ObjectModelChartPartManager mgr = partManager as XLSX.PartManagers.ObjectModelChartPartManager;
            // The owner list covers a fill effect, a fill overlay, text character properties, line
            // properties, the underline fill wrapper and shape properties; the same list appears
            // in all three fill handlers, so a new owner type must be added to each of them.
            Type[] preferredTypes = { typeof( CT_FillEffect ), typeof( CT_FillOverlayEffect ), typeof( CT_TextCharacterProperties_DML ), typeof( CT_LineProperties_DML ), typeof( CT_TextUnderlineFillGroupWrapper ), typeof( CT_ShapeProperties_DML ) };
            var iFillOwner = SerializationUtils.GetISupportSetPropertyImpl( mgr, preferredTypes, false );
            if ( null == iFillOwner )
                return;

            var fill = new CT_NoFillProperties();
            // A no-fill element has no content and is not pushed.
            iFillOwner.SetProperty( ElementPropertyIds.NoFill_CT_NoFillProperties, fill );
        }

        /// <summary>
        /// Reads a CT_SolidColorFillProperties element from a chart shape properties part
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        public static void LoadSolidFill( XmlPartManagerBase partManager )
        {
            XLSX.PartManagers.ObjectModelChartPartManager mgr = partManager as XLSX.PartManagers.ObjectModelChartPartManager;
            Type[] preferredTypes = { typeof( CT_FillEffect ), typeof( CT_FillOverlayEffect ), typeof( CT_TextCharacterProperties_DML ), typeof( CT_LineProperties_DML ), typeof( CT_TextUnderlineFillGroupWrapper ), typeof( CT_ShapeProperties_DML ) };
            var iFillOwner = SerializationUtils.GetISupportSetPropertyImpl( mgr, preferredTypes, false );
            if ( null == iFillOwner )
                return;

            var solidFill = new CT_SolidColorFillProperties();
            // Solid fill is stored under ElementPropertyIds.SolidFill, a key without the type
            // suffix that the other keys here carry.
            iFillOwner.SetProperty( ElementPropertyIds.SolidFill, solidFill );
            // Pushed so the solid fill's nested elements can attach to it.
            ChartDeserializer.Push( mgr, solidFill );
        }

        /// <summary>
        /// Reads a CT_GradientFillProperties element from a chart shape properties part
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        public static void LoadGradFill( XmlPartManagerBase partManager )
        {
            XLSX.PartManagers.ObjectModelChartPartManager mgr = partManager as XLSX.PartManagers.ObjectModelChartPartManager;
            Type[] preferredTypes = { typeof( CT_FillEffect ), typeof( CT_FillOverlayEffect ), typeof( CT_TextCharacterProperties_DML ), typeof( CT_LineProperties_DML ), typeof( CT_TextUnderlineFillGroupWrapper ), typeof( CT_ShapeProperties_DML ) };
            var iFillOwner = SerializationUtils.GetISupportSetPropertyImpl( mgr, preferredTypes, false );
            if ( null == iFillOwner )
                return;

            ST_TileFlipMode? flip = null;
            Boolean? rotWithShape = null;
            // Only the flip and rotWithShape attributes are read here; anything nested is left to
            // handlers that find this fill after the Push below.
            CT_GradientFillProperties.Read( partManager, out flip, out rotWithShape );

            var gradFill = new CT_GradientFillProperties()
            {
                Flip = flip,
                RotWithShape = rotWithShape
            };
            iFillOwner.SetProperty( ElementPropertyIds.GradFill_CT_GradientFillProperties, gradFill );
            // Pushed so the gradient's nested elements can attach to it.
            ChartDeserializer.Push( mgr, gradFill );
        }
        #endregion //ReadFillProperties

    }
}
