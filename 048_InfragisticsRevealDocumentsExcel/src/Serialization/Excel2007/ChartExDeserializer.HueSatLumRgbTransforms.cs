/*
 * Reads single color-transform values (hue, saturation, luminance and the red, green and blue
 * channels, each as a plain value, an offset or a modulation) from a chart-ex part and stores each
 * one on the color element that owns it. Every loader follows the same three steps: cast the part
 * manager to ObjectModelChartExPartManager, read the value with the DMLUtils reader for its type,
 * then ask SerializationUtils.GetISupportSetPropertyImpl for an element of one of six color types.
 * When such an element is found, the value goes into it through SetProperty, keyed by a
 * transform-specific ElementPropertyIds entry. The loaders share no state beyond the part manager
 * they are given, so they can run in any order.
 */
using System;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
	internal partial class ChartExDeserializer
	{
        /// <summary>
        /// Stores the transform's hue on the owning color element as a CT_PositiveFixedAngle; it is
        /// the only loader here that reads that type.
        /// </summary>
        public static void LoadHue(XmlPartManagerBase partManager)
        {
            // The six types are the color element kinds that may own this transform; the lookup
            // takes the list and the flag false. Every loader in this file builds its own
            // identical copy, so a new color kind must be added to each copy.
            Type[] knownColors = new Type[] { typeof(CT_ScRgbColor), typeof(CT_SRgbColor_DML), typeof(CT_HslColor), typeof(CT_SystemColor), typeof(CT_SchemeColor_DML), typeof(CT_PresetColor) };
            // The as cast gives null instead of throwing when partManager is some other kind of
            // manager, and that null is passed unchanged to both the reader and the lookup.
            ObjectModelChartExPartManager objectModelChartExPartManager = partManager as ObjectModelChartExPartManager;

            // The fully qualified name selects the CT_PositiveFixedAngle in OfficeOpenXml.Core.
            // The value is read before the owner is looked up, so it is read even when no owner is
            // found.
            OfficeOpenXml.Core.CT_PositiveFixedAngle m_hue = DMLUtils.Read_CT_PositiveFixedAngle(objectModelChartExPartManager);
            ISupportSetProperty element = SerializationUtils.GetISupportSetPropertyImpl(objectModelChartExPartManager, knownColors, false);
            // With no matching color element the value is dropped without an error, and the method
            // returns normally.
            if (element != null)
            {
                element.SetProperty(ElementPropertyIds.CT_ColorTransform_hue, m_hue);
            }
        }
        /// <summary>
        /// Same steps as LoadHue, but the hue offset is read as a CT_Angle rather than a positive
        /// fixed angle.
        /// </summary>
        public static void LoadHueOff(XmlPartManagerBase partManager)
        {
            Type[] knownColors = new Type[] { typeof(CT_ScRgbColor), typeof(CT_SRgbColor_DML), typeof(CT_HslColor), typeof(CT_SystemColor), typeof(CT_SchemeColor_DML), typeof(CT_PresetColor) };
            ObjectModelChartExPartManager objectModelChartExPartManager = partManager as ObjectModelChartExPartManager;

            CT_Angle m_hueOff = DMLUtils.Read_CT_Angle(objectModelChartExPartManager);
            ISupportSetProperty element = SerializationUtils.GetISupportSetPropertyImpl(objectModelChartExPartManager, knownColors, false);
            if (element != null)
            {
                // The hueOff id keeps this offset apart from the plain hue; passing the hue id
                // instead would overwrite the value LoadHue stored.
                element.SetProperty(ElementPropertyIds.CT_ColorTransform_hueOff, m_hueOff);
            }
        }
        /// <summary>
        /// Reads the hue modulation as a CT_PositivePercentage. It is the only loader in this file
        /// that uses the positive-percentage reader; every loader after it reads CT_Percentage.
        /// </summary>
        public static void LoadHueMod(XmlPartManagerBase partManager)
        {
            Type[] knownColors = new Type[] { typeof(CT_ScRgbColor), typeof(CT_SRgbColor_DML), typeof(CT_HslColor), typeof(CT_SystemColor), typeof(CT_SchemeColor_DML), typeof(CT_PresetColor) };
            ObjectModelChartExPartManager objectModelChartExPartManager = partManager as ObjectModelChartExPartManager;

            // The reader matches the declared type, so changing the type here means changing the
            // DMLUtils call to match.
            CT_PositivePercentage m_hueMod = DMLUtils.Read_CT_PositivePercentage(objectModelChartExPartManager);
            ISupportSetProperty element = SerializationUtils.GetISupportSetPropertyImpl(objectModelChartExPartManager, knownColors, false);
            if (element != null)
            {
                element.SetProperty(ElementPropertyIds.CT_ColorTransform_hueMod, m_hueMod);
            }
        }
        /// <summary>
        /// Stores the saturation as a CT_Percentage. From here to the end of the file, each loader
        /// uses this same reader and changes only the variable name and the property id.
        /// </summary>
        public static void LoadSat(XmlPartManagerBase partManager)
        {
            Type[] knownColors = new Type[] { typeof(CT_ScRgbColor), typeof(CT_SRgbColor_DML), typeof(CT_HslColor), typeof(CT_SystemColor), typeof(CT_SchemeColor_DML), typeof(CT_PresetColor) };
            ObjectModelChartExPartManager objectModelChartExPartManager = partManager as ObjectModelChartExPartManager;

            // Because the reader is shared, nothing ties the read value to one transform. Only the
            // id passed to SetProperty decides which slot receives it.
            CT_Percentage m_sat = DMLUtils.Read_CT_Percentage(objectModelChartExPartManager);
            ISupportSetProperty element = SerializationUtils.GetISupportSetPropertyImpl(objectModelChartExPartManager, knownColors, false);
            if (element != null)
            {
                // A mistyped id would store the value in another transform's slot with no error at
                // run time.
                element.SetProperty(ElementPropertyIds.CT_ColorTransform_sat, m_sat);
            }
        }
        /// <summary>
        /// Stores the saturation offset. It follows the same steps as LoadSat and differs only in
        /// the satOff property id.
        /// </summary>
        public static void LoadSatOff(XmlPartManagerBase partManager)
        {
            Type[] knownColors = new Type[] { typeof(CT_ScRgbColor), typeof(CT_SRgbColor_DML), typeof(CT_HslColor), typeof(CT_SystemColor), typeof(CT_SchemeColor_DML), typeof(CT_PresetColor) };
            ObjectModelChartExPartManager objectModelChartExPartManager = partManager as ObjectModelChartExPartManager;

            CT_Percentage m_satOff = DMLUtils.Read_CT_Percentage(objectModelChartExPartManager);
            // The lookup uses the same six color kinds as every other loader, so a transform under
            // any of them is accepted.
            ISupportSetProperty element = SerializationUtils.GetISupportSetPropertyImpl(objectModelChartExPartManager, knownColors, false);
            if (element != null)
            {
                element.SetProperty(ElementPropertyIds.CT_ColorTransform_satOff, m_satOff);
            }
        }
        /// <summary>
        /// Stores the saturation modulation under the satMod id.
        /// </summary>
        public static void LoadSatMod(XmlPartManagerBase partManager)
        {
            Type[] knownColors = new Type[] { typeof(CT_ScRgbColor), typeof(CT_SRgbColor_DML), typeof(CT_HslColor), typeof(CT_SystemColor), typeof(CT_SchemeColor_DML), typeof(CT_PresetColor) };
            ObjectModelChartExPartManager objectModelChartExPartManager = partManager as ObjectModelChartExPartManager;

            CT_Percentage m_satMod = DMLUtils.Read_CT_Percentage(objectModelChartExPartManager);
            // A null result here means no color element of the listed kinds is available, so the
            // percentage read above is dropped.
            ISupportSetProperty element = SerializationUtils.GetISupportSetPropertyImpl(objectModelChartExPartManager, knownColors, false);
            if (element != null)
            {
                element.SetProperty(ElementPropertyIds.CT_ColorTransform_satMod, m_satMod);
            }
        }
        /// <summary>
        /// Stores the luminance under the lum id, using the same CT_Percentage reader as the
        /// saturation loaders.
        /// </summary>
        public static void LoadLum(XmlPartManagerBase partManager)
        {
            Type[] knownColors = new Type[] { typeof(CT_ScRgbColor), typeof(CT_SRgbColor_DML), typeof(CT_HslColor), typeof(CT_SystemColor), typeof(CT_SchemeColor_DML), typeof(CT_PresetColor) };
            ObjectModelChartExPartManager objectModelChartExPartManager = partManager as ObjectModelChartExPartManager;

            CT_Percentage m_lum = DMLUtils.Read_CT_Percentage(objectModelChartExPartManager);
            // The element is looked up again on each call rather than cached, so each transform is
            // attached to whatever color element the lookup returns at that moment.
            ISupportSetProperty element = SerializationUtils.GetISupportSetPropertyImpl(objectModelChartExPartManager, knownColors, false);
            if (element != null)
            {
                element.SetProperty(ElementPropertyIds.CT_ColorTransform_lum, m_lum);
            }
        }
        /// <summary>
        /// Stores the luminance offset under the lumOff id.
        /// </summary>
        public static void LoadLumOff(XmlPartManagerBase partManager)
        {
            Type[] knownColors = new Type[] { typeof(CT_ScRgbColor), typeof(CT_SRgbColor_DML), typeof(CT_HslColor), typeof(CT_SystemColor), typeof(CT_SchemeColor_DML), typeof(CT_PresetColor) };
            ObjectModelChartExPartManager objectModelChartExPartManager = partManager as ObjectModelChartExPartManager;

            CT_Percentage m_lumOff = DMLUtils.Read_CT_Percentage(objectModelChartExPartManager);
            // This step is the same as in every other loader; only the id on the next SetProperty
            // call changes.
            ISupportSetProperty element = SerializationUtils.GetISupportSetPropertyImpl(objectModelChartExPartManager, knownColors, false);
            if (element != null)
            {
                element.SetProperty(ElementPropertyIds.CT_ColorTransform_lumOff, m_lumOff);
            }
        }
        /// <summary>
        /// Stores the luminance modulation under the lumMod id.
        /// </summary>
        public static void LoadLumMod(XmlPartManagerBase partManager)
        {
            Type[] knownColors = new Type[] { typeof(CT_ScRgbColor), typeof(CT_SRgbColor_DML), typeof(CT_HslColor), typeof(CT_SystemColor), typeof(CT_SchemeColor_DML), typeof(CT_PresetColor) };
            ObjectModelChartExPartManager objectModelChartExPartManager = partManager as ObjectModelChartExPartManager;

            CT_Percentage m_lumMod = DMLUtils.Read_CT_Percentage(objectModelChartExPartManager);
            // Failure at this step is silent, and the loader gives the caller no sign of whether
            // the value was stored.
            ISupportSetProperty element = SerializationUtils.GetISupportSetPropertyImpl(objectModelChartExPartManager, knownColors, false);
            if (element != null)
            {
                element.SetProperty(ElementPropertyIds.CT_ColorTransform_lumMod, m_lumMod);
            }
        }
        /// <summary>
        /// Stores the red channel value under the red id, using the same read-then-lookup order as
        /// the hue and saturation loaders.
        /// </summary>
        public static void LoadRed(XmlPartManagerBase partManager)
        {
            Type[] knownColors = new Type[] { typeof(CT_ScRgbColor), typeof(CT_SRgbColor_DML), typeof(CT_HslColor), typeof(CT_SystemColor), typeof(CT_SchemeColor_DML), typeof(CT_PresetColor) };
            ObjectModelChartExPartManager objectModelChartExPartManager = partManager as ObjectModelChartExPartManager;

            CT_Percentage m_red = DMLUtils.Read_CT_Percentage(objectModelChartExPartManager);
            // Because the lookup comes after the read, the value has already been read whether or
            // not an owner is found.
            ISupportSetProperty element = SerializationUtils.GetISupportSetPropertyImpl(objectModelChartExPartManager, knownColors, false);
            if (element != null)
            {
                element.SetProperty(ElementPropertyIds.CT_ColorTransform_red, m_red);
            }
        }
        /// <summary>
        /// Stores the red offset under the redOff id.
        /// </summary>
        public static void LoadRedOff(XmlPartManagerBase partManager)
        {
            Type[] knownColors = new Type[] { typeof(CT_ScRgbColor), typeof(CT_SRgbColor_DML), typeof(CT_HslColor), typeof(CT_SystemColor), typeof(CT_SchemeColor_DML), typeof(CT_PresetColor) };
            ObjectModelChartExPartManager objectModelChartExPartManager = partManager as ObjectModelChartExPartManager;

            CT_Percentage m_redOff = DMLUtils.Read_CT_Percentage(objectModelChartExPartManager);
            // Null means no owning color element, so the value is dropped.
            ISupportSetProperty element = SerializationUtils.GetISupportSetPropertyImpl(objectModelChartExPartManager, knownColors, false);
            if (element != null)
            {
                element.SetProperty(ElementPropertyIds.CT_ColorTransform_redOff, m_redOff);
            }
        }
        /// <summary>
        /// Stores the red modulation under the redMod id.
        /// </summary>
        public static void LoadRedMod(XmlPartManagerBase partManager)
        {
            Type[] knownColors = new Type[] { typeof(CT_ScRgbColor), typeof(CT_SRgbColor_DML), typeof(CT_HslColor), typeof(CT_SystemColor), typeof(CT_SchemeColor_DML), typeof(CT_PresetColor) };
            ObjectModelChartExPartManager objectModelChartExPartManager = partManager as ObjectModelChartExPartManager;

            CT_Percentage m_redMod = DMLUtils.Read_CT_Percentage(objectModelChartExPartManager);
            // The lookup again uses the six color kinds listed just above.
            ISupportSetProperty element = SerializationUtils.GetISupportSetPropertyImpl(objectModelChartExPartManager, knownColors, false);
            if (element != null)
            {
                element.SetProperty(ElementPropertyIds.CT_ColorTransform_redMod, m_redMod);
            }
        }
        /// <summary>
        /// Stores the green channel value under the green id, using the same steps as LoadRed.
        /// </summary>
        public static void LoadGreen(XmlPartManagerBase partManager)
        {
            Type[] knownColors = new Type[] { typeof(CT_ScRgbColor), typeof(CT_SRgbColor_DML), typeof(CT_HslColor), typeof(CT_SystemColor), typeof(CT_SchemeColor_DML), typeof(CT_PresetColor) };
            ObjectModelChartExPartManager objectModelChartExPartManager = partManager as ObjectModelChartExPartManager;

            CT_Percentage m_green = DMLUtils.Read_CT_Percentage(objectModelChartExPartManager);
            // A null element means the green value read above is discarded.
            ISupportSetProperty element = SerializationUtils.GetISupportSetPropertyImpl(objectModelChartExPartManager, knownColors, false);
            if (element != null)
            {
                element.SetProperty(ElementPropertyIds.CT_ColorTransform_green, m_green);
            }
        }
        /// <summary>
        /// Stores the green offset under the greenOff id.
        /// </summary>
        public static void LoadGreenOff(XmlPartManagerBase partManager)
        {
            Type[] knownColors = new Type[] { typeof(CT_ScRgbColor), typeof(CT_SRgbColor_DML), typeof(CT_HslColor), typeof(CT_SystemColor), typeof(CT_SchemeColor_DML), typeof(CT_PresetColor) };
            ObjectModelChartExPartManager objectModelChartExPartManager = partManager as ObjectModelChartExPartManager;

            CT_Percentage m_greenOff = DMLUtils.Read_CT_Percentage(objectModelChartExPartManager);
            // The element found here receives only the greenOff property; the other green slots
            // are left as they were.
            ISupportSetProperty element = SerializationUtils.GetISupportSetPropertyImpl(objectModelChartExPartManager, knownColors, false);
            if (element != null)
            {
                element.SetProperty(ElementPropertyIds.CT_ColorTransform_greenOff, m_greenOff);
            }
        }
        /// <summary>
        /// Stores the green modulation under the greenMod id.
        /// </summary>
        public static void LoadGreenMod(XmlPartManagerBase partManager)
        {
            Type[] knownColors = new Type[] { typeof(CT_ScRgbColor), typeof(CT_SRgbColor_DML), typeof(CT_HslColor), typeof(CT_SystemColor), typeof(CT_SchemeColor_DML), typeof(CT_PresetColor) };
            ObjectModelChartExPartManager objectModelChartExPartManager = partManager as ObjectModelChartExPartManager;

            CT_Percentage m_greenMod = DMLUtils.Read_CT_Percentage(objectModelChartExPartManager);
            // The lookup follows the same rule as the other loaders: one of the six color kinds,
            // with the flag false.
            ISupportSetProperty element = SerializationUtils.GetISupportSetPropertyImpl(objectModelChartExPartManager, knownColors, false);
            if (element != null)
            {
                element.SetProperty(ElementPropertyIds.CT_ColorTransform_greenMod, m_greenMod);
            }
        }
        /// <summary>
        /// Stores the blue channel value under the blue id, using the same steps as the red and
        /// green loaders.
        /// </summary>
        public static void LoadBlue(XmlPartManagerBase partManager)
        {
            Type[] knownColors = new Type[] { typeof(CT_ScRgbColor), typeof(CT_SRgbColor_DML), typeof(CT_HslColor), typeof(CT_SystemColor), typeof(CT_SchemeColor_DML), typeof(CT_PresetColor) };
            ObjectModelChartExPartManager objectModelChartExPartManager = partManager as ObjectModelChartExPartManager;

            CT_Percentage m_blue = DMLUtils.Read_CT_Percentage(objectModelChartExPartManager);
            // Without an owning color element the blue value is dropped without an error.
            ISupportSetProperty element = SerializationUtils.GetISupportSetPropertyImpl(objectModelChartExPartManager, knownColors, false);
            if (element != null)
            {
                element.SetProperty(ElementPropertyIds.CT_ColorTransform_blue, m_blue);
            }
        }
        /// <summary>
        /// Stores the blue offset under the blueOff id, using the same read-then-lookup order as
        /// every loader above.
        /// </summary>
        public static void LoadBlueOff(XmlPartManagerBase partManager)
        {
            Type[] knownColors = new Type[] { typeof(CT_ScRgbColor), typeof(CT_SRgbColor_DML), typeof(CT_HslColor), typeof(CT_SystemColor), typeof(CT_SchemeColor_DML), typeof(CT_PresetColor) };
            ObjectModelChartExPartManager objectModelChartExPartManager = partManager as ObjectModelChartExPartManager;

            CT_Percentage m_blueOff = DMLUtils.Read_CT_Percentage(objectModelChartExPartManager);
            // The final lookup uses the same rules as the others, and a null result leaves every
            // existing color element unchanged.
            ISupportSetProperty element = SerializationUtils.GetISupportSetPropertyImpl(objectModelChartExPartManager, knownColors, false);
            if (element != null)
            {
                element.SetProperty(ElementPropertyIds.CT_ColorTransform_blueOff, m_blueOff);
            }
        }
	}
}
