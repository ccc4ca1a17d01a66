/*
 * Builds DrawingML 3-D shape, scene, geometry-guide and color objects while a chart part is read,
 * with one static handler per element. Each handler looks up a host object on the part manager,
 * either one exact type through Get<T> or one of several types through
 * SerializationUtils.GetISupportSetPropertyImpl, and returns with no effect when none is found. It
 * then reads the element's attributes with the matching CT_ type's Read and attaches the new
 * object to the host, by property or by SetProperty with an ElementPropertyIds key. Container
 * handlers Push the new object so that later handlers, such as LoadBevelT looking for a
 * CT_Shape3D, can find it as their host. A parent's handler must therefore run before its
 * children's handlers.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
    using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers;
    using Infragistics.Reveal.Documents.Excel.Serialization.XLSX;
    using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.DeserializationTypeInfo;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
    using System;


    internal partial class ChartDeserializer
    {
        /// <summary>
        /// Handles a 3-D shape element. Its four attributes are nullable, so an absent attribute
        /// stays null rather than becoming zero.
        /// </summary>
        public static void LoadSp3d(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            Int64? z = null;
            Int64? extrusionH = null;
            Int64? contourW = null;
            ST_PresetMaterialType? prstMaterial = null;
            // Here the attributes are read before the host lookup, so they are consumed even when
            // no host is found and the values are then dropped.
            CT_Shape3D.Read(partManager, out z, out extrusionH, out contourW, out prstMaterial);

            CT_Shape3D CT_Shape3D_ = new CT_Shape3D() { Z = z, ExtrusionH = extrusionH, ContourW = contourW, PrstMaterial = prstMaterial };
            // A 3-D shape may sit under either text body properties or shape properties; the
            // lookup accepts an object of either type.
            System.Type[] hostTypes = new[] { typeof(CT_TextBodyProperties_DML), typeof(CT_ShapeProperties_DML) };
            ISupportSetProperty host = SerializationUtils.GetISupportSetPropertyImpl(objectModelChartPartManager, hostTypes);
            if (host == null)
                return;
            host.SetProperty(ElementPropertyIds.Sp3d, CT_Shape3D_);
            // Pushing makes this object the CT_Shape3D that LoadBevelT, LoadBevelB,
            // LoadExtrusionClr and LoadContourClr fetch with Get<CT_Shape3D>. If the host check
            // above returns early, nothing is pushed.
            Push(objectModelChartPartManager, CT_Shape3D_);
        }


        /// <summary>
        /// Handles flat text, which is accepted only under text body properties. The lookup happens
        /// before any attribute is read, the reverse of LoadSp3d.
        /// </summary>
        public static void LoadFlatTx(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            CT_TextBodyProperties_DML host = Get<CT_TextBodyProperties_DML>(objectModelChartPartManager);
            if (host == null)
                return;
            Int64? z = null;
            CT_FlatText.Read(objectModelChartPartManager, out z);

            // Z stays null when the attribute is absent.
            CT_FlatText CT_FlatText_ = new CT_FlatText() { Z = z };

            host.SetProperty(ElementPropertyIds.Flattx, CT_FlatText_);
            Push(objectModelChartPartManager, CT_FlatText_);
        }



        /// <summary>
        /// Creates an empty adjust-value guide list for a preset text shape, custom geometry or
        /// preset geometry. Its entries are added afterwards by LoadGd, one per guide element.
        /// </summary>
        public static void LoadAvLst(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            System.Type[] hostTypes = new[] { typeof(CT_PresetTextShape), typeof(CT_CustomGeometry2D), typeof(CT_PresetGeometry2D) };
            ISupportSetProperty host = SerializationUtils.GetISupportSetPropertyImpl(objectModelChartPartManager, hostTypes);
            if (host == null)
                return;
            CT_GeomGuideList CT_GeomGuideList_ = new CT_GeomGuideList();
            host.SetProperty(ElementPropertyIds.AvLst, CT_GeomGuideList_);
            // Pushed so that LoadGd's Get<CT_GeomGuideList> can find this list.
            Push(objectModelChartPartManager, CT_GeomGuideList_);
        }


        /// <summary>
        /// Appends one name/formula guide to the current guide list. Nothing is pushed, because a
        /// guide has no child elements that are handled here.
        /// </summary>
        public static void LoadGd(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            CT_GeomGuideList host = Get<CT_GeomGuideList>(objectModelChartPartManager);
            if (host == null)
                return;
            string name = null;
            string fmla = null;
            // The name and formula are kept as raw strings. No formula is evaluated here.
            CT_GeomGuide.Read(objectModelChartPartManager, out name, out fmla);

            CT_GeomGuide CT_GeomGuide_ = new CT_GeomGuide() { Name = name, Fmla = fmla };
            // Guides are appended in document order. The name is not checked for duplicates before
            // adding.
            host.Gd.Add(CT_GeomGuide_);
        }

        /// <summary>
        /// Attaches a camera to the current 3-D scene. A second camera element replaces the first,
        /// because Camera is a single property.
        /// </summary>
        public static void LoadCamera(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            CT_Scene3D host = Get<CT_Scene3D>(objectModelChartPartManager);
            if (host == null)
                return;

            // Read takes prst as an out argument and must assign it, so this initial preset only
            // satisfies definite assignment and never survives. By contrast, fov and zoom stay
            // nullable and remain null when absent.
            ST_PresetCameraType prst = ST_PresetCameraType.legacyObliqueTopLeft;
            int? fov = null;
            int? zoom = null;
            CT_Camera.Read(partManager, out prst, out fov, out zoom);

            CT_Camera CT_Camera_ = new CT_Camera() { Prst = prst, Fov = fov, Zoom = zoom };

            host.Camera = CT_Camera_;
            // Pushed so that LoadRot can set a rotation on this camera.
            Push(objectModelChartPartManager, CT_Camera_);
        }


        /// <summary>
        /// Attaches a light rig to the current scene. It follows the same pattern as LoadCamera,
        /// and LoadRot can later target it as well.
        /// </summary>
        public static void LoadLightRig(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            CT_Scene3D host = Get<CT_Scene3D>(objectModelChartPartManager);
            if (host == null)
                return;

            // Both values are out arguments of Read, so these initializers are always overwritten.
            ST_LightRigType rig = ST_LightRigType.legacyFlat1;
            ST_LightRigDirection dir = ST_LightRigDirection.tl;
            CT_LightRig.Read(partManager, out rig, out dir);

            CT_LightRig CT_LightRig_ = new CT_LightRig() { Rig = rig, Dir = dir };

            host.LightRig = CT_LightRig_;
            Push(objectModelChartPartManager, CT_LightRig_);
        }



        /// <summary>
        /// Creates an empty backdrop with no attributes. Its anchor, normal and up vectors are
        /// filled in later by LoadAnchor, LoadNorm and LoadUp, which need this pushed object as
        /// their host.
        /// </summary>
        public static void LoadBackdrop(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            CT_Scene3D host = Get<CT_Scene3D>(objectModelChartPartManager);
            if (host == null)
                return;

            CT_Backdrop CT_Backdrop_ = new CT_Backdrop();

            host.Backdrop = CT_Backdrop_;
            Push(objectModelChartPartManager, CT_Backdrop_);
        }


        /// <summary>
        /// Sets a spherical rotation on whichever camera or light rig the lookup returns.
        /// </summary>
        public static void LoadRot(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            System.Type[] hostTypes = new[] { typeof(CT_Camera), typeof(CT_LightRig) };
            ISupportSetProperty host = SerializationUtils.GetISupportSetPropertyImpl(objectModelChartPartManager, hostTypes);
            if (host == null)
                return;

            // Latitude, longitude and revolution are plain ints, not nullable, so the rotation
            // object always carries three numbers. The zero initializers are replaced by Read's
            // out assignments.
            int lat = 0;
            int lon = 0;
            int rev = 0;
            CT_SphereCoords.Read(partManager, out lat, out lon, out rev);
            CT_SphereCoords CT_SphereCoords_ = new CT_SphereCoords() { Lat = lat, Lon = lon, Rev = rev };

            // Rotation is a leaf and is not pushed.
            host.SetProperty(ElementPropertyIds.Rot, CT_SphereCoords_);
        }


        /// <summary>
        /// Sets the backdrop's anchor point. The coordinates are non-nullable Int64 values.
        /// </summary>
        public static void LoadAnchor(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            CT_Backdrop host = Get<CT_Backdrop>(objectModelChartPartManager);
            if (host == null)
                return;

            // These locals need no initializer, because Read assigns them as out arguments.
            Int64 x;
            Int64 y;
            Int64 z;
            CT_Point3D.Read(objectModelChartPartManager, out x, out y, out z);
            CT_Point3D CT_Point3D_ = new CT_Point3D() { X = x, Y = y, Z = z };

            host.Anchor = CT_Point3D_;
        }

        /// <summary>
        /// Sets the backdrop's normal vector. LoadUp reads exactly the same vector type and differs
        /// only in the property it assigns.
        /// </summary>
        public static void LoadNorm(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            CT_Backdrop host = Get<CT_Backdrop>(objectModelChartPartManager);
            if (host == null)
                return;

            Int64 dx;
            Int64 dy;
            Int64 dz;
            CT_Vector3D.Read(objectModelChartPartManager, out dx, out dy, out dz);
            CT_Vector3D CT_Vector3D_ = new CT_Vector3D() { Dx = dx, Dy = dy, Dz = dz };

            host.Norm = CT_Vector3D_;
        }

        /// <summary>
        /// Sets the backdrop's up vector, with the same parsing as LoadNorm.
        /// </summary>
        public static void LoadUp(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            CT_Backdrop host = Get<CT_Backdrop>(objectModelChartPartManager);
            if (host == null)
                return;

            Int64 dx;
            Int64 dy;
            Int64 dz;
            CT_Vector3D.Read(objectModelChartPartManager, out dx, out dy, out dz);
            CT_Vector3D CT_Vector3D_ = new CT_Vector3D() { Dx = dx, Dy = dy, Dz = dz };

            // A repeated up element overwrites the previous vector.
            host.Up = CT_Vector3D_;
        }

        /// <summary>
        /// Sets the top bevel of the current 3-D shape. Width, height and preset are nullable, so
        /// absent attributes remain null.
        /// </summary>
        public static void LoadBevelT(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            CT_Shape3D host = Get<CT_Shape3D>(objectModelChartPartManager);
            if (host == null)
                return;

            Int64? w = null;
            Int64? h = null;
            ST_BevelPresetType? prst = null;
            CT_Bevel.Read(partManager, out w, out h, out prst);
            CT_Bevel CT_Bevel_ = new CT_Bevel() { W = w, H = h, Prst = prst };

            host.BevelT = CT_Bevel_;
        }

        /// <summary>
        /// Same as LoadBevelT, but the result is stored as the bottom bevel.
        /// </summary>
        public static void LoadBevelB(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            CT_Shape3D host = Get<CT_Shape3D>(objectModelChartPartManager);
            if (host == null)
                return;

            Int64? w = null;
            Int64? h = null;
            ST_BevelPresetType? prst = null;
            CT_Bevel.Read(partManager, out w, out h, out prst);
            CT_Bevel CT_Bevel_ = new CT_Bevel() { W = w, H = h, Prst = prst };

            host.BevelB = CT_Bevel_;
        }


        /// <summary>
        /// Creates an empty color holder for the shape's extrusion color. The concrete color is
        /// attached by one of the color-choice handlers below, which accept CT_Color_DML as a host.
        /// </summary>
        public static void LoadExtrusionClr(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            CT_Shape3D host = Get<CT_Shape3D>(objectModelChartPartManager);
            if (host == null)
                return;

            CT_Color_DML CT_Color_DML_ = new CT_Color_DML();
            host.ExtrusionClr = CT_Color_DML_;
            // Pushed so that LoadSrgbClr, LoadScrgbClr, LoadHslClr or LoadSysClr can find this
            // holder.
            Push(objectModelChartPartManager, CT_Color_DML_);
        }

        /// <summary>
        /// Same as LoadExtrusionClr, but the holder is stored as the contour color.
        /// </summary>
        public static void LoadContourClr(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            CT_Shape3D host = Get<CT_Shape3D>(objectModelChartPartManager);
            if (host == null)
                return;

            CT_Color_DML CT_Color_DML_ = new CT_Color_DML();
            host.ContourClr = CT_Color_DML_;
            Push(objectModelChartPartManager, CT_Color_DML_);
        }


        /// <summary>
        /// Handles an scRGB color under any of ten color-bearing parents, from generic color
        /// holders to fills, gradient stops and shadow, glow and duotone effects. LoadSrgbClr,
        /// LoadHslClr and LoadSysClr use the same ten-type list.
        /// </summary>
        public static void LoadScrgbClr(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            System.Type[] hostTypes = new[] { typeof(CT_Color_DML), typeof(CT_AlphaInverseEffect), typeof(CT_SolidColorFillProperties), typeof(CT_GradientStop), typeof(CT_GlowEffect), typeof(CT_InnerShadowEffect), typeof(CT_OuterShadowEffect), typeof(CT_PresetShadowEffect), typeof(CT_ColorReplaceEffect), typeof(CT_DuotoneEffect) };
            ISupportSetProperty host = SerializationUtils.GetISupportSetPropertyImpl(objectModelChartPartManager, hostTypes);
            if (host == null)
                return;
            // Read builds the whole color object itself, unlike the sRGB path, which fills a value
            // and wraps it.
            CT_ScRgbColor CT_ScRgbColor_ = CT_ScRgbColor.Read(objectModelChartPartManager);
            host.SetProperty(ElementPropertyIds.ScrgbClr, CT_ScRgbColor_);
            // Pushed like the other color objects, so that each can act as a host for its own
            // child elements.
            Push(objectModelChartPartManager, CT_ScRgbColor_);
        }

        public static void LoadSrgbClr(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            System.Type[] hostTypes = new[] { typeof(CT_Color_DML), typeof(CT_AlphaInverseEffect), typeof(CT_SolidColorFillProperties), typeof(CT_GradientStop), typeof(CT_GlowEffect), typeof(CT_InnerShadowEffect), typeof(CT_OuterShadowEffect), typeof(CT_PresetShadowEffect), typeof(CT_ColorReplaceEffect), typeof(CT_DuotoneEffect) };
            ISupportSetProperty host = SerializationUtils.GetISupportSetPropertyImpl(objectModelChartPartManager, hostTypes);
            if (host == null)
                return;

            // The value is passed by ref rather than out, so this default instance remains the
            // result if Read does not assign it.
            ST_HexColorRGB val = new ST_HexColorRGB();
            CT_SRgbColor.Read(objectModelChartPartManager, ref val);
            CT_SRgbColor_DML CT_SRgbColor_DML_ = new CT_SRgbColor_DML() { Val = val };
            host.SetProperty(ElementPropertyIds.SrgbClr, CT_SRgbColor_DML_);
            Push(objectModelChartPartManager, CT_SRgbColor_DML_);
        }


        /// <summary>
        /// Reads an HSL color and attaches it to the same set of possible hosts as the other color
        /// handlers.
        /// </summary>
        public static void LoadHslClr(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            System.Type[] hostTypes = new[] { typeof(CT_Color_DML), typeof(CT_AlphaInverseEffect), typeof(CT_SolidColorFillProperties), typeof(CT_GradientStop), typeof(CT_GlowEffect), typeof(CT_InnerShadowEffect), typeof(CT_OuterShadowEffect), typeof(CT_PresetShadowEffect), typeof(CT_ColorReplaceEffect), typeof(CT_DuotoneEffect) };
            ISupportSetProperty host = SerializationUtils.GetISupportSetPropertyImpl(objectModelChartPartManager, hostTypes);
            if (host == null)
                return;
            CT_HslColor CT_HslColor_ = CT_HslColor.Read(objectModelChartPartManager);
            host.SetProperty(ElementPropertyIds.HslClr, CT_HslColor_);
            Push(objectModelChartPartManager, CT_HslColor_);
        }


        /// <summary>
        /// Reads a system color and attaches it under the same ElementPropertyIds-keyed SetProperty
        /// pattern as the other color handlers.
        /// </summary>
        public static void LoadSysClr(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            System.Type[] hostTypes = new[] { typeof(CT_Color_DML), typeof(CT_AlphaInverseEffect), typeof(CT_SolidColorFillProperties), typeof(CT_GradientStop), typeof(CT_GlowEffect), typeof(CT_InnerShadowEffect), typeof(CT_OuterShadowEffect), typeof(CT_PresetShadowEffect), typeof(CT_ColorReplaceEffect), typeof(CT_DuotoneEffect) };
            ISupportSetProperty host = SerializationUtils.GetISupportSetPropertyImpl(objectModelChartPartManager, hostTypes);
            if (host == null)
                return;
            CT_SystemColor CT_SystemColor_ = CT_SystemColor.Read(objectModelChartPartManager);
            host.SetProperty(ElementPropertyIds.SysClr, CT_SystemColor_);
            Push(objectModelChartPartManager, CT_SystemColor_);
        }

    }
}
