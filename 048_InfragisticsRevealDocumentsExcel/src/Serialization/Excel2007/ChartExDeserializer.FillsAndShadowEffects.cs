/*
 * Builds DrawingML fill and effect objects during deserialization. Each Load method handles one
 * element: it casts the part manager to ObjectModelChartExPartManager, reads the element's
 * attributes, wraps them in a CT_ object and attaches that object to a parent. A parent is found
 * in one of two ways. Get<T> fetches an object of one type from the manager's stack, either an
 * effect container or a gradient fill. SerializationUtils.GetISupportSetPropertyImpl looks for an
 * owner among a list of allowed types and stores the item under an ElementPropertyIds key. Methods
 * whose element can hold children Push the new item so later calls can find it, which means a
 * parent's Load must run before its children's.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
    using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers;
    using Infragistics.Reveal.Documents.Excel.Serialization.XLSX;
    using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
    using System;
    using System.Collections.Generic;

    internal partial class ChartExDeserializer
    {
        /// <summary>
        /// Stores an alpha outset radius on the effect container's Group. It pushes nothing, so no
        /// child element can attach to it.
        /// </summary>
        public static void LoadAlphaOutset(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;
            // A null result means no effect container is available, and the method then does
            // nothing, not even reading the element's attributes.
            CT_EffectContainer containerFromStack = Get<CT_EffectContainer>(manager, true);
            if (containerFromStack != null)
            {
                long? rAD;
                CT_AlphaOutsetEffect.Read(manager, out rAD);
                CT_AlphaOutsetEffect item = new CT_AlphaOutsetEffect {
                    Rad = rAD
                };
                containerFromStack.Group.AlphaOutset = item;
            }
        }

        /// <summary>
        /// Sets the blend mode on the container's Group and, unlike the alpha outset, pushes the
        /// effect. In DrawingML a blend effect holds its own nested effect container, which needs
        /// this item on the stack as its parent.
        /// </summary>
        public static void LoadBlend(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;
            CT_EffectContainer containerFromStack = Get<CT_EffectContainer>(manager, true);
            if (containerFromStack != null)
            {
                // This local is a plain enum rather than a nullable one, so the created effect
                // always carries some blend value.
                ST_BlendMode bLEND_IDAttribute;
                CT_BlendEffect.Read(manager, out bLEND_IDAttribute);
                CT_BlendEffect item = new CT_BlendEffect {
                    Blend = bLEND_IDAttribute
                };
                containerFromStack.Group.Blend = item;
                Push(manager, item);
            }
        }

        /// <summary>
        /// Reads the whole blip fill with one Read call and hands it to whichever owner the path
        /// filter turns up. The push is not inside the null check, so the fill goes on the stack
        /// for its children even when no owner takes it.
        /// </summary>
        public static void LoadBlipFill(XmlPartManagerBase partManager)
        {
            // Allowed owners are fill effects, fill overlays, text character properties, underline
            // fill wrappers and shape properties. Unlike the gradient, no, pattern and solid fill
            // filters, this list does not include CT_LineProperties_DML.
            Type[] pathFilter = new Type[] { typeof(CT_FillEffect), typeof(CT_FillOverlayEffect), typeof(CT_TextCharacterProperties_DML), typeof(CT_TextUnderlineFillGroupWrapper), typeof(CT_ShapeProperties_DML) };
            ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;
            CT_BlipFillProperties_DML item = CT_BlipFillProperties_DML.Read(manager);
            ISupportSetProperty impl = SerializationUtils.GetISupportSetPropertyImpl(manager, pathFilter, false);
            if (impl != null)
            {
                // The owner's SetProperty decides which of its members receives an item keyed
                // BlipFillElement.
                impl.SetProperty(ElementPropertyIds.BlipFillElement, item);
            }
            Push(manager, item);
        }

        /// <summary>
        /// Creates an empty fill effect on the container and pushes it. CT_FillEffect appears in
        /// every fill loader's path filter, so a nested solid, gradient, pattern, blip, group or no
        /// fill can find this object as its owner.
        /// </summary>
        public static void LoadFill(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;
            CT_EffectContainer containerFromStack = Get<CT_EffectContainer>(manager, true);
            if (containerFromStack != null)
            {
                // The fill effect element has no attributes to read, so the object starts out
                // empty.
                CT_FillEffect item = new CT_FillEffect();
                containerFromStack.Group.Fill = item;
                Push(manager, item);
            }
        }

        /// <summary>
        /// Reads the glow radius and offers the effect to an effect container or effect list. It
        /// always pushes the effect, because in DrawingML a glow carries a colour child that must
        /// find it.
        /// </summary>
        public static void LoadGlow(XmlPartManagerBase partManager)
        {
            // The inner, outer and preset shadow, reflection and soft edge loaders use this same
            // two-type filter.
            Type[] pathFilter = new Type[] { typeof(CT_EffectContainer), typeof(CT_EffectList) };
            ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;
            long? rAD;
            CT_GlowEffect.Read(manager, out rAD);
            CT_GlowEffect item = new CT_GlowEffect {
                Rad = rAD
            };
            ISupportSetProperty impl = SerializationUtils.GetISupportSetPropertyImpl(manager, pathFilter, false);
            if (impl != null)
            {
                impl.SetProperty(ElementPropertyIds.GlowElement, item);
            }
            Push(manager, item);
        }

        /// <summary>
        /// Reads the tile flip mode and the rotate-with-shape flag into nullable locals, so the
        /// object can hold null for either one. The finished gradient then goes to the first
        /// matching owner.
        /// </summary>
        public static void LoadGradFill(XmlPartManagerBase partManager)
        {
            Type[] pathFilter = new Type[] { typeof(CT_FillEffect), typeof(CT_FillOverlayEffect), typeof(CT_TextCharacterProperties_DML), typeof(CT_LineProperties_DML), typeof(CT_TextUnderlineFillGroupWrapper), typeof(CT_ShapeProperties_DML) };
            ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;
            ST_TileFlipMode? sTILE_FLIP_MODEAttribute;
            bool? rOT_WITH_SHAPE_IDAttribute;
            CT_GradientFillProperties.Read(manager, out sTILE_FLIP_MODEAttribute, out rOT_WITH_SHAPE_IDAttribute);
            CT_GradientFillProperties item = new CT_GradientFillProperties {
                Flip = sTILE_FLIP_MODEAttribute,
                RotWithShape = rOT_WITH_SHAPE_IDAttribute
            };
            ISupportSetProperty impl = SerializationUtils.GetISupportSetPropertyImpl(manager, pathFilter, false);
            if (impl != null)
            {
                impl.SetProperty(ElementPropertyIds.GradFillPropertiesElement, item);
            }
            // The push lets LoadGsLst, LoadLin, LoadPath and LoadTileRect, which each ask Get for
            // a CT_GradientFillProperties, attach to this gradient. Without it they would find an
            // outer gradient or none at all.
            Push(manager, item);
        }

        /// <summary>
        /// A group fill has no attributes. It is stored under GroupFillElement and pushed even when
        /// no owner is found. Its filter, like the blip fill's, leaves out line properties.
        /// </summary>
        public static void LoadGrpFill(XmlPartManagerBase partManager)
        {
            Type[] pathFilter = new Type[] { typeof(CT_FillEffect), typeof(CT_FillOverlayEffect), typeof(CT_TextCharacterProperties_DML), typeof(CT_TextUnderlineFillGroupWrapper), typeof(CT_ShapeProperties_DML) };
            ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;
            CT_GroupFillProperties item = new CT_GroupFillProperties();
            ISupportSetProperty impl = SerializationUtils.GetISupportSetPropertyImpl(manager, pathFilter, false);
            if (impl != null)
            {
                impl.SetProperty(ElementPropertyIds.GroupFillElement, item);
            }
            Push(manager, item);
        }

        /// <summary>
        /// Gives the gradient an empty stop list and pushes it so that the gradient stops read
        /// later have a list to join. Gs is created up front, so the list is never null, even when
        /// no stops follow.
        /// </summary>
        public static void LoadGsLst(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;
            CT_GradientStopList item = new CT_GradientStopList {
                Gs = new List<CT_GradientStop>()
            };
            // The list is built before this lookup. When no gradient is found, the list is dropped
            // and not pushed, and any stops after it have no list to go into.
            CT_GradientFillProperties containerFromStack = Get<CT_GradientFillProperties>(manager, true);
            if (containerFromStack != null)
            {
                containerFromStack.GsLst = item;
                Push(manager, item);
            }
        }

        /// <summary>
        /// Reads an inner shadow and pushes it so that its colour child can attach.
        /// </summary>
        public static void LoadInnerShdw(XmlPartManagerBase partManager)
        {
            Type[] pathFilter = new Type[] { typeof(CT_EffectContainer), typeof(CT_EffectList) };
            ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;
            long? rAD;
            long? dIST_IDAttribute;
            int? dIR_IDAttribute;
            // The out values come back in the order radius, distance, direction. The radius is
            // stored as BlurRad, while the direction and distance keep their own names.
            CT_InnerShadowEffect.Read(manager, out rAD, out dIST_IDAttribute, out dIR_IDAttribute);
            CT_InnerShadowEffect item = new CT_InnerShadowEffect {
                BlurRad = rAD,
                Dir = dIR_IDAttribute,
                Dist = dIST_IDAttribute
            };
            ISupportSetProperty impl = SerializationUtils.GetISupportSetPropertyImpl(manager, pathFilter, false);
            if (impl != null)
            {
                impl.SetProperty(ElementPropertyIds.InnerShadow, item);
            }
            Push(manager, item);
        }

        /// <summary>
        /// Reads the linear shade angle and scaled flag, then stores them on the gradient's
        /// Group.Lin. The read happens before the gradient lookup, so without a gradient the values
        /// are read and then discarded. Nothing is pushed because lin has no children.
        /// </summary>
        public static void LoadLin(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;
            int? aNG_IDAttribute;
            bool? sCALED_IDAttribute;
            CT_LinearShadeProperties.Read(manager, out aNG_IDAttribute, out sCALED_IDAttribute);
            CT_LinearShadeProperties item = new CT_LinearShadeProperties {
                Ang = aNG_IDAttribute,
                Scaled = sCALED_IDAttribute
            };
            CT_GradientFillProperties containerFromStack = Get<CT_GradientFillProperties>(manager, true);
            if (containerFromStack != null)
            {
                // In DrawingML a gradient's shade is a choice between lin and path. LoadPath
                // writes Group.Path on the same Group.
                containerFromStack.Group.Lin = item;
            }
        }

        /// <summary>
        /// A no fill has no attributes and no children, so it is created, stored and not pushed.
        /// Its filter includes CT_LineProperties_DML, which lets a line outline be given no fill.
        /// </summary>
        public static void LoadNoFill(XmlPartManagerBase partManager)
        {
            Type[] pathFilter = new Type[] { typeof(CT_FillEffect), typeof(CT_FillOverlayEffect), typeof(CT_TextCharacterProperties_DML), typeof(CT_LineProperties_DML), typeof(CT_TextUnderlineFillGroupWrapper), typeof(CT_ShapeProperties_DML) };
            ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;
            CT_NoFillProperties item = new CT_NoFillProperties();
            ISupportSetProperty impl = SerializationUtils.GetISupportSetPropertyImpl(manager, pathFilter, false);
            if (impl != null)
            {
                impl.SetProperty(ElementPropertyIds.NoFillElement, item);
            }
        }

        /// <summary>
        /// Reads the whole outer shadow in one call, stores it under OuterShadow and pushes it so
        /// that its colour child can attach.
        /// </summary>
        public static void LoadOuterShdw(XmlPartManagerBase partManager)
        {
            Type[] pathFilter = new Type[] { typeof(CT_EffectContainer), typeof(CT_EffectList) };
            ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;
            // The upcast makes overload resolution choose the Read that takes an
            // XmlPartManagerBase and returns the finished effect, rather than filling out
            // parameters.
            CT_OuterShadowEffect item = CT_OuterShadowEffect.Read((XmlPartManagerBase)manager);
            ISupportSetProperty impl = SerializationUtils.GetISupportSetPropertyImpl(manager, pathFilter, false);
            if (impl != null)
            {
                impl.SetProperty(ElementPropertyIds.OuterShadow, item);
            }
            Push(manager, item);
        }

        /// <summary>
        /// Reads the path shade type only when a gradient is on the stack, then stores it in
        /// Group.Path. It pushes the item because a path shade can hold a fill-to rectangle child.
        /// </summary>
        public static void LoadPath(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;
            CT_GradientFillProperties containerFromStack = Get<CT_GradientFillProperties>(manager, true);
            if (containerFromStack != null)
            {
                ST_PathShadeType? pATH_IDAttribute;
                CT_PathShadeProperties.Read(manager, out pATH_IDAttribute);
                CT_PathShadeProperties item = new CT_PathShadeProperties {
                    Path = pATH_IDAttribute
                };
                containerFromStack.Group.Path = item;
                Push(manager, item);
            }
        }

        /// <summary>
        /// Reads the preset pattern into a nullable value and stores the pattern fill under
        /// PattFill. It then pushes the fill so that its foreground and background colour children
        /// can attach.
        /// </summary>
        public static void LoadPattFill(XmlPartManagerBase partManager)
        {
            Type[] pathFilter = new Type[] { typeof(CT_FillEffect), typeof(CT_FillOverlayEffect), typeof(CT_TextCharacterProperties_DML), typeof(CT_LineProperties_DML), typeof(CT_TextUnderlineFillGroupWrapper), typeof(CT_ShapeProperties_DML) };
            ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;
            ST_PresetPatternVal? pRST_IDAttribute;
            CT_PatternFillProperties.Read(manager, out pRST_IDAttribute);
            CT_PatternFillProperties item = new CT_PatternFillProperties {
                Prst = pRST_IDAttribute
            };
            ISupportSetProperty impl = SerializationUtils.GetISupportSetPropertyImpl(manager, pathFilter, false);
            if (impl != null)
            {
                impl.SetProperty(ElementPropertyIds.PattFill, item);
            }
            Push(manager, item);
        }

        /// <summary>
        /// Reads a preset shadow. The out order is preset, distance, direction. Only the preset is
        /// a non-nullable local, while distance and direction can be null. The effect is pushed for
        /// its colour child.
        /// </summary>
        public static void LoadPrstShdw(XmlPartManagerBase partManager)
        {
            Type[] pathFilter = new Type[] { typeof(CT_EffectContainer), typeof(CT_EffectList) };
            ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;
            ST_PresetShadowVal pRST_IDAttribute;
            long? dIST_IDAttribute;
            int? dIR_IDAttribute;
            CT_PresetShadowEffect.Read(manager, out pRST_IDAttribute, out dIST_IDAttribute, out dIR_IDAttribute);
            CT_PresetShadowEffect item = new CT_PresetShadowEffect {
                Dir = dIR_IDAttribute,
                Dist = dIST_IDAttribute,
                Prst = pRST_IDAttribute
            };
            ISupportSetProperty impl = SerializationUtils.GetISupportSetPropertyImpl(manager, pathFilter, false);
            if (impl != null)
            {
                impl.SetProperty(ElementPropertyIds.PrstShadow, item);
            }
            Push(manager, item);
        }

        /// <summary>
        /// Reads the reflection in one call and stores it under Reflection. Nothing is pushed,
        /// since a reflection has no child elements.
        /// </summary>
        public static void LoadReflection(XmlPartManagerBase partManager)
        {
            Type[] pathFilter = new Type[] { typeof(CT_EffectContainer), typeof(CT_EffectList) };
            ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;
            CT_ReflectionEffect item = CT_ReflectionEffect.Read((XmlPartManagerBase)manager);
            ISupportSetProperty impl = SerializationUtils.GetISupportSetPropertyImpl(manager, pathFilter, false);
            if (impl != null)
            {
                impl.SetProperty(ElementPropertyIds.Reflection, item);
            }
        }

        /// <summary>
        /// Reads the relative offset's tx and ty into nullable ints and stores them on the
        /// container's Group. It does so only when a container exists, and it pushes nothing.
        /// </summary>
        public static void LoadRelOff(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;
            CT_EffectContainer containerFromStack = Get<CT_EffectContainer>(manager, true);
            if (containerFromStack != null)
            {
                int? tX_IDAttribute;
                int? tY_IDAttribute;
                CT_RelativeOffsetEffect.Read(manager, out tX_IDAttribute, out tY_IDAttribute);
                CT_RelativeOffsetEffect item = new CT_RelativeOffsetEffect {
                    Tx = tX_IDAttribute,
                    Ty = tY_IDAttribute
                };
                containerFromStack.Group.RelOff = item;
            }
        }

        /// <summary>
        /// Stores a soft edge under SoftEdge without pushing it. The radius comes back as a
        /// non-nullable long, unlike the nullable radii of glow and alpha outset.
        /// </summary>
        public static void LoadSoftEdge(XmlPartManagerBase partManager)
        {
            Type[] pathFilter = new Type[] { typeof(CT_EffectContainer), typeof(CT_EffectList) };
            ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;
            long num;
            CT_SoftEdgesEffect.Read(manager, out num);
            CT_SoftEdgesEffect item = new CT_SoftEdgesEffect {
                Rad = num
            };
            ISupportSetProperty impl = SerializationUtils.GetISupportSetPropertyImpl(manager, pathFilter, false);
            if (impl != null)
            {
                impl.SetProperty(ElementPropertyIds.SoftEdge, item);
            }
        }

        /// <summary>
        /// Reads no attributes for a solid fill. It stores the fill under SolidFillElement and
        /// pushes it so that the colour element inside can find it.
        /// </summary>
        public static void LoadSolidFill(XmlPartManagerBase partManager)
        {
            Type[] pathFilter = new Type[] { typeof(CT_FillEffect), typeof(CT_FillOverlayEffect), typeof(CT_TextCharacterProperties_DML), typeof(CT_LineProperties_DML), typeof(CT_TextUnderlineFillGroupWrapper), typeof(CT_ShapeProperties_DML) };
            ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;
            CT_SolidColorFillProperties item = new CT_SolidColorFillProperties();
            ISupportSetProperty impl = SerializationUtils.GetISupportSetPropertyImpl(manager, pathFilter, false);
            if (impl != null)
            {
                impl.SetProperty(ElementPropertyIds.SolidFillElement, item);
            }
            Push(manager, item);
        }

        /// <summary>
        /// Reads a relative rectangle through DMLUtils and stores it on the gradient's TileRect,
        /// not on its Group. The read comes before the lookup, so without a gradient the rectangle
        /// is discarded.
        /// </summary>
        public static void LoadTileRect(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;
            CT_RelativeRect item = DMLUtils.Read_CT_RelativeRect(manager);
            CT_GradientFillProperties containerFromStack = Get<CT_GradientFillProperties>(manager, true);
            if (containerFromStack != null)
            {
                containerFromStack.TileRect = item;
            }
        }

        /// <summary>
        /// Reads the transform effect only when an effect container is on the stack. It stores the
        /// effect in Group.Xfrm and pushes nothing.
        /// </summary>
        public static void LoadXfrm(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager manager = partManager as ObjectModelChartExPartManager;
            CT_EffectContainer containerFromStack = Get<CT_EffectContainer>(manager, true);
            if (containerFromStack != null)
            {
                CT_TransformEffect item = CT_TransformEffect.Read((XmlPartManagerBase)manager);
                containerFromStack.Group.Xfrm = item;
            }
        }
    }
}
