/*
 * Static loaders that each turn one chart element into a model object and attach it to an owner
 * built earlier for an enclosing element. LoadBevelB, LoadExtrusionClr and LoadContourClr fetch a
 * CT_Shape3D through Get and set a typed property on it directly. The rest pass a local propOwners
 * array to GetISupportSetPropertyImpl and hand the model to the returned owner's SetProperty under
 * a numeric ElementPropertyIds value. The owner lists chain the loaders together: the two 3D color
 * loaders push a CT_Color_DML, which heads the color loaders' owner list, and each color loader
 * pushes one of the six types that make up the transform loaders' owner list. The transform
 * loaders therefore depend on a color loader having pushed its model first.
 */
using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007 {
	internal partial class ChartExDeserializer {
		/// <summary>
		/// Reads a CT_Bevel from om and stores it as BevelB on the CT_Shape3D fetched from om. It
		/// pushes nothing, and no owner list in these loaders names CT_Bevel, so no other loader
		/// here can attach anything to the bevel.
		/// </summary>
		public static void LoadBevelB(OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager) {
			// The as cast gives null instead of throwing when partManager is some other part
			// manager; every loader here makes the same cast and passes om on without checking it.
			Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager om = partManager as Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_Shape3D parentEl = Get<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_Shape3D>(om, true); // will throw if expected type and actual type do not match...
			if (null == parentEl) {
				// if we couldn't find the parent el (probably because it was previously skipped) just move on...
				return;
			}
			// The bevel gets its content from Read(om), while the two 3D color loaders below
			// create their model empty and leave its content to later loaders.
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_Bevel model = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_Bevel.Read(om);
			// This assignment is the only link from the shape to the bevel, because nothing is
			// pushed afterwards.
			parentEl.BevelB = model;
		}

		/// <summary>
		/// Creates an empty CT_Color_DML, stores it as ExtrusionClr on the current CT_Shape3D and
		/// pushes it. The actual color comes from whichever color loader runs next: CT_Color_DML is
		/// the first type in their owner lists, so LoadSrgbClr, for example, would hand its
		/// CT_SRgbColor_DML to this model's SetProperty under id 1586.
		/// </summary>
		public static void LoadExtrusionClr(OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager) {
			Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager om = partManager as Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_Shape3D parentEl = Get<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_Shape3D>(om, true); // will throw if expected type and actual type do not match...
			if (null == parentEl) {
				// if we couldn't find the parent el (probably because it was previously skipped) just move on...
				return;
			}
			// Nothing is read from om here; the model starts empty and is filled only through
			// SetProperty calls from the color loaders.
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_Color_DML model = new Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_Color_DML();
			parentEl.ExtrusionClr = model;
			// Pushing lets the color loaders' owner search see this model; their owner lists
			// include CT_Color_DML but not CT_Shape3D, so the shape itself would not qualify as an
			// owner.
			Push(om, model);
		}

		/// <summary>
		/// Same steps as LoadExtrusionClr, but the empty CT_Color_DML goes into ContourClr: shape
		/// lookup, early return when no shape is found, assignment, then Push so a nested color can
		/// attach to it.
		/// </summary>
		public static void LoadContourClr(OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager) {
			Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager om = partManager as Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_Shape3D parentEl = Get<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_Shape3D>(om, true); // will throw if expected type and actual type do not match...
			if (null == parentEl) {
				// if we couldn't find the parent el (probably because it was previously skipped) just move on...
				return;
			}
			// Each call creates a fresh model, so the contour color and the extrusion color never
			// share one instance.
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_Color_DML model = new Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_Color_DML();
			parentEl.ContourClr = model;
			Push(om, model);
		}

		/// <summary>
		/// Reads a CT_ScRgbColor from om, passes it to the owner that GetISupportSetPropertyImpl
		/// returns under property id 1431, and pushes it. CT_ScRgbColor is the first entry in the
		/// transform loaders' owner lists, so LoadTint, LoadAlpha and the others can then attach to
		/// it.
		/// </summary>
		public static void LoadScrgbClr(OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager) {
			// These ten owner types are accepted by every color loader. The same array, in the
			// same order, is rebuilt on each call in all six color loaders, so a new owner type
			// has to be added to all six.
			Type[] propOwners = new Type[] {
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_Color_DML),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_AlphaInverseEffect),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_SolidColorFillProperties),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_GradientStop),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_GlowEffect),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_InnerShadowEffect),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_OuterShadowEffect),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_PresetShadowEffect),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_ColorReplaceEffect),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_DuotoneEffect),
};
			// om is cast only after the owner array is built; if the cast fails, the null is
			// passed as is to Read and to the owner search.
			Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager om = partManager as Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			// The model is built by Read(om) before the owner search, so if that search throws,
			// the model that was read is never attached or pushed.
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_ScRgbColor model = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_ScRgbColor.Read(om);
			ISupportSetProperty specificOwner = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SerializationUtils.GetISupportSetPropertyImpl(om, propOwners, false); // skipUnsupported == false - throw if owner is not found...
			if (null != specificOwner) {
				// The numeric id, cast to ElementPropertyIds, tells the owner which of its
				// properties receives the model; each loader passes its own fixed id, 1431 here.
				specificOwner.SetProperty((ElementPropertyIds)1431, model);
			}
			// Push sits outside the null check, so the color is pushed even when no owner came
			// back and can still serve as owner for its own transform elements.
			Push(om, model);
		}

		/// <summary>
		/// Same pattern as LoadScrgbClr, with a CT_SRgbColor_DML read from om and property id 1586.
		/// Worked trace: inside a contour color, LoadContourClr pushes an empty CT_Color_DML; this
		/// loader gets it as owner, calls SetProperty(1586, model) and pushes the sRGB model; a
		/// following LoadTint then gets the CT_SRgbColor_DML and calls its SetProperty(1744,
		/// percentage).
		/// </summary>
		public static void LoadSrgbClr(OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager) {
			Type[] propOwners = new Type[] {
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_Color_DML),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_AlphaInverseEffect),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_SolidColorFillProperties),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_GradientStop),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_GlowEffect),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_InnerShadowEffect),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_OuterShadowEffect),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_PresetShadowEffect),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_ColorReplaceEffect),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_DuotoneEffect),
};
			Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager om = partManager as Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_SRgbColor_DML model = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_SRgbColor_DML.Read(om);
			ISupportSetProperty specificOwner = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SerializationUtils.GetISupportSetPropertyImpl(om, propOwners, false); // skipUnsupported == false - throw if owner is not found...
			if (null != specificOwner) {
				specificOwner.SetProperty((ElementPropertyIds)1586, model);
			}
			Push(om, model);
		}

		/// <summary>
		/// Reads a CT_HslColor, attaches it under id 800 to an owner of one of the ten shared owner
		/// types, and pushes it; CT_HslColor is the third owner type accepted by the transform
		/// loaders.
		/// </summary>
		public static void LoadHslClr(OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager) {
			Type[] propOwners = new Type[] {
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_Color_DML),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_AlphaInverseEffect),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_SolidColorFillProperties),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_GradientStop),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_GlowEffect),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_InnerShadowEffect),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_OuterShadowEffect),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_PresetShadowEffect),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_ColorReplaceEffect),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_DuotoneEffect),
};
			Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager om = partManager as Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_HslColor model = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_HslColor.Read(om);
			ISupportSetProperty specificOwner = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SerializationUtils.GetISupportSetPropertyImpl(om, propOwners, false); // skipUnsupported == false - throw if owner is not found...
			if (null != specificOwner) {
				specificOwner.SetProperty((ElementPropertyIds)800, model);
			}
			Push(om, model);
		}

		/// <summary>
		/// Reads a CT_SystemColor and attaches it under id 1652, in the same order as the other
		/// color loaders: read, find owner, set property, push.
		/// </summary>
		public static void LoadSysClr(OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager) {
			Type[] propOwners = new Type[] {
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_Color_DML),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_AlphaInverseEffect),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_SolidColorFillProperties),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_GradientStop),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_GlowEffect),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_InnerShadowEffect),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_OuterShadowEffect),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_PresetShadowEffect),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_ColorReplaceEffect),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_DuotoneEffect),
};
			Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager om = partManager as Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			// As in the other reading color loaders, Read(om) supplies the model's values; this
			// loader adds no values of its own.
			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_SystemColor model = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_SystemColor.Read(om);
			ISupportSetProperty specificOwner = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SerializationUtils.GetISupportSetPropertyImpl(om, propOwners, false); // skipUnsupported == false - throw if owner is not found...
			if (null != specificOwner) {
				specificOwner.SetProperty((ElementPropertyIds)1652, model);
			}
			Push(om, model);
		}

		/// <summary>
		/// Reads a CT_SchemeColor_DML, attaches it under id 1429 and pushes it so transforms that
		/// follow can use it as their owner.
		/// </summary>
		public static void LoadSchemeClr(OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager) {
			Type[] propOwners = new Type[] {
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_Color_DML),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_AlphaInverseEffect),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_SolidColorFillProperties),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_GradientStop),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_GlowEffect),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_InnerShadowEffect),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_OuterShadowEffect),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_PresetShadowEffect),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_ColorReplaceEffect),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_DuotoneEffect),
};
			Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager om = partManager as Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_SchemeColor_DML model = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_SchemeColor_DML.Read(om);
			ISupportSetProperty specificOwner = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SerializationUtils.GetISupportSetPropertyImpl(om, propOwners, false); // skipUnsupported == false - throw if owner is not found...
			if (null != specificOwner) {
				specificOwner.SetProperty((ElementPropertyIds)1429, model);
			}
			Push(om, model);
		}

		/// <summary>
		/// Unlike the other five color loaders, this one creates CT_PresetColor with new instead of
		/// reading it from om, so none of the element's attributes reach the model here. It is
		/// still attached under id 1272 and pushed, so transforms can attach to it.
		/// </summary>
		public static void LoadPrstClr(OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager) {
			Type[] propOwners = new Type[] {
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_Color_DML),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_AlphaInverseEffect),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_SolidColorFillProperties),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_GradientStop),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_GlowEffect),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_InnerShadowEffect),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_OuterShadowEffect),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_PresetShadowEffect),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_ColorReplaceEffect),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_DuotoneEffect),
};
			Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager om = partManager as Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_PresetColor model = new Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_PresetColor();
			ISupportSetProperty specificOwner = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SerializationUtils.GetISupportSetPropertyImpl(om, propOwners, false); // skipUnsupported == false - throw if owner is not found...
			if (null != specificOwner) {
				specificOwner.SetProperty((ElementPropertyIds)1272, model);
			}
			Push(om, model);
		}

		/// <summary>
		/// Reads a CT_PositiveFixedPercentage and hands it to the owning color under id 1744. The
		/// owner must be one of the six color model types the color loaders push, so a tint cannot
		/// attach directly to a CT_Color_DML or to an effect.
		/// </summary>
		public static void LoadTint(OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager) {
			// All seven transform loaders share this list in the same order, and each entry
			// matches the model type pushed by one color loader: scRGB, sRGB, HSL, system, scheme,
			// preset.
			Type[] propOwners = new Type[] {
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_ScRgbColor),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_SRgbColor_DML),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_HslColor),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_SystemColor),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_SchemeColor_DML),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_PresetColor),
};
			Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager om = partManager as Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_PositiveFixedPercentage model = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.DMLUtils.Read_CT_PositiveFixedPercentage(om);
			ISupportSetProperty specificOwner = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SerializationUtils.GetISupportSetPropertyImpl(om, propOwners, false); // skipUnsupported == false - throw if owner is not found...
			if (null != specificOwner) {
				// No Push follows, here or in any other transform loader, and none of the owner
				// lists in these loaders names a transform or percentage type.
				specificOwner.SetProperty((ElementPropertyIds)1744, model);
			}
		}

		/// <summary>
		/// Same as LoadTint and reads the same CT_PositiveFixedPercentage type, but passes id 1459,
		/// so on the owner only the id tells a shade apart from a tint.
		/// </summary>
		public static void LoadShade(OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager) {
			Type[] propOwners = new Type[] {
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_ScRgbColor),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_SRgbColor_DML),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_HslColor),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_SystemColor),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_SchemeColor_DML),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_PresetColor),
};
			Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager om = partManager as Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_PositiveFixedPercentage model = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.DMLUtils.Read_CT_PositiveFixedPercentage(om);
			ISupportSetProperty specificOwner = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SerializationUtils.GetISupportSetPropertyImpl(om, propOwners, false); // skipUnsupported == false - throw if owner is not found...
			if (null != specificOwner) {
				specificOwner.SetProperty((ElementPropertyIds)1459, model);
			}
		}

		/// <summary>
		/// Creates an empty CT_ComplementTransform rather than reading one from om, so all the
		/// element contributes is its presence; the model is attached under id 326 to the owning
		/// color.
		/// </summary>
		public static void LoadComp(OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager) {
			Type[] propOwners = new Type[] {
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_ScRgbColor),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_SRgbColor_DML),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_HslColor),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_SystemColor),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_SchemeColor_DML),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_PresetColor),
};
			Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager om = partManager as Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_ComplementTransform model = new Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_ComplementTransform();
			ISupportSetProperty specificOwner = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SerializationUtils.GetISupportSetPropertyImpl(om, propOwners, false); // skipUnsupported == false - throw if owner is not found...
			if (null != specificOwner) {
				specificOwner.SetProperty((ElementPropertyIds)326, model);
			}
		}

		/// <summary>
		/// Same as LoadComp: an empty CT_InverseTransform, with no values read from om, attached to
		/// the owning color under id 845.
		/// </summary>
		public static void LoadInv(OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager) {
			Type[] propOwners = new Type[] {
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_ScRgbColor),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_SRgbColor_DML),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_HslColor),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_SystemColor),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_SchemeColor_DML),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_PresetColor),
};
			Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager om = partManager as Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_InverseTransform model = new Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_InverseTransform();
			ISupportSetProperty specificOwner = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SerializationUtils.GetISupportSetPropertyImpl(om, propOwners, false); // skipUnsupported == false - throw if owner is not found...
			if (null != specificOwner) {
				specificOwner.SetProperty((ElementPropertyIds)845, model);
			}
		}

		/// <summary>
		/// An empty CT_GrayscaleTransform attached under id 731; as in LoadComp and LoadInv, om is
		/// not read for it.
		/// </summary>
		public static void LoadGray(OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager) {
			Type[] propOwners = new Type[] {
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_ScRgbColor),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_SRgbColor_DML),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_HslColor),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_SystemColor),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_SchemeColor_DML),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_PresetColor),
};
			Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager om = partManager as Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_GrayscaleTransform model = new Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_GrayscaleTransform();
			ISupportSetProperty specificOwner = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SerializationUtils.GetISupportSetPropertyImpl(om, propOwners, false); // skipUnsupported == false - throw if owner is not found...
			if (null != specificOwner) {
				specificOwner.SetProperty((ElementPropertyIds)731, model);
			}
		}

		/// <summary>
		/// Reads a CT_PositiveFixedPercentage with the same reader as LoadTint and LoadShade and
		/// attaches it under id 31.
		/// </summary>
		public static void LoadAlpha(OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager) {
			Type[] propOwners = new Type[] {
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_ScRgbColor),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_SRgbColor_DML),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_HslColor),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_SystemColor),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_SchemeColor_DML),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_PresetColor),
};
			Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager om = partManager as Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_PositiveFixedPercentage model = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.DMLUtils.Read_CT_PositiveFixedPercentage(om);
			ISupportSetProperty specificOwner = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SerializationUtils.GetISupportSetPropertyImpl(om, propOwners, false); // skipUnsupported == false - throw if owner is not found...
			if (null != specificOwner) {
				specificOwner.SetProperty((ElementPropertyIds)31, model);
			}
		}

		/// <summary>
		/// Uses Read_CT_FixedPercentage, a different reader and model type from LoadAlpha's, and
		/// attaches the result under id 38. The owner therefore receives a CT_FixedPercentage for
		/// this id, and code that consumes property 38 must expect that type.
		/// </summary>
		public static void LoadAlphaOff(OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager) {
			Type[] propOwners = new Type[] {
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_ScRgbColor),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_SRgbColor_DML),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_HslColor),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_SystemColor),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_SchemeColor_DML),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_PresetColor),
};
			Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager om = partManager as Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_FixedPercentage model = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.DMLUtils.Read_CT_FixedPercentage(om);
			ISupportSetProperty specificOwner = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SerializationUtils.GetISupportSetPropertyImpl(om, propOwners, false); // skipUnsupported == false - throw if owner is not found...
			if (null != specificOwner) {
				specificOwner.SetProperty((ElementPropertyIds)38, model);
			}
		}

		/// <summary>
		/// Reads a CT_PositivePercentage with Read_CT_PositivePercentage and attaches it under id
		/// 36. The three alpha loaders each use a different percentage type: positive fixed for id
		/// 31, fixed for id 38 and positive for id 36.
		/// </summary>
		public static void LoadAlphaMod(OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager) {
			Type[] propOwners = new Type[] {
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_ScRgbColor),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_SRgbColor_DML),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_HslColor),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_SystemColor),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_SchemeColor_DML),
				typeof(Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_PresetColor),
};
			Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager om = partManager as Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_PositivePercentage model = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.DMLUtils.Read_CT_PositivePercentage(om);
			ISupportSetProperty specificOwner = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SerializationUtils.GetISupportSetPropertyImpl(om, propOwners, false); // skipUnsupported == false - throw if owner is not found...
			if (null != specificOwner) {
				specificOwner.SetProperty((ElementPropertyIds)36, model);
			}
		}
	}
}
