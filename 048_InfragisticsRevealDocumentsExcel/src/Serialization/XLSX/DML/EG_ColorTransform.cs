/*
 * Holds the DrawingML color transform group as 28 optional child values, each null until set,
 * where null means the element is absent. SetProperty stores a parsed child by element id, and
 * HasProperty tells a caller whether an id belongs to this group. Save writes back every child
 * that is set, in a fixed order. ToWorkbookColorTransform and InitializeFrom convert to and from
 * the workbook-level WorkbookColorTransform. Only four children cross that boundary: alpha,
 * luminance modulation, luminance offset and shade. The other 24 exist only at this serialization
 * level and are lost in the conversion.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Serialization.Excel2007;

    /// <summary>
    /// The transform properties are independent of one another, so any combination may be set at
    /// once, and each set one becomes its own element on save.
    /// </summary>
    internal class EG_ColorTransform
    {
        /// <summary>
        /// Leaves every transform null, so a fresh instance saves nothing and
        /// ToWorkbookColorTransform returns null for it.
        /// </summary>
        public EG_ColorTransform()
        {
            
        }

        /// <summary>
        /// One of the four members read by ToWorkbookColorTransform and written by InitializeFrom.
        /// Its value has type ST_PositiveFixedPercentage, so both conversions cast between that
        /// type and ST_Percentage.
        /// </summary>
        public CT_PositiveFixedPercentage Alpha { get; set; }
        public CT_PositivePercentage AlphaMod { get; set; }
        public CT_FixedPercentage AlphaOff { get; set; }
        public CT_Percentage Blue { get; set; }
        public CT_Percentage BlueMod { get; set; }
        public CT_Percentage BlueOff { get; set; }
        /// <summary>
        /// Comp through Inv and InvGamma are object-valued transforms with no counterpart in
        /// WorkbookColorTransform. They are only stored, tested and saved.
        /// </summary>
        public CT_ComplementTransform Comp { get; set; }
        public CT_GammaTransform Gamma { get; set; }
        public CT_GrayscaleTransform Gray { get; set; }
        public CT_Percentage Green { get; set; }
        public CT_Percentage GreenMod { get; set; }
        public CT_Percentage GreenOff { get; set; }
        /// <summary>
        /// Hue is typed as a positive fixed angle, while HueOff below is a plain CT_Angle and
        /// HueMod a positive percentage.
        /// </summary>
        public CT_PositiveFixedAngle Hue { get; set; }
        public CT_PositivePercentage HueMod { get; set; }
        public CT_Angle HueOff { get; set; }
        public CT_InverseTransform Inv { get; set; }
        public CT_InverseGammaTransform InvGamma { get; set; }
        public CT_Percentage Lum { get; set; }
        /// <summary>
        /// LumMod and LumOff are plain CT_Percentage values. Unlike Alpha and Shade, they convert
        /// to and from fractions without a cast.
        /// </summary>
        public CT_Percentage LumMod { get; set; }
        public CT_Percentage LumOff { get; set; }
        public CT_Percentage Red { get; set; }
        public CT_Percentage RedMod { get; set; }
        public CT_Percentage RedOff { get; set; }
        public CT_Percentage Sat { get; set; }
        public CT_Percentage SatMod { get; set; }
        public CT_Percentage SatOff { get; set; }
        /// <summary>
        /// Shade is converted like Alpha. Tint has the same type but is never read or written by
        /// the interop methods.
        /// </summary>
        public CT_PositiveFixedPercentage Shade { get; set; }
        public CT_PositiveFixedPercentage Tint { get; set; }

        #region Save

        /// <summary>
        /// Writes each non-null transform as its own child element under a namespace-qualified
        /// name, skipping nulls, so an empty group produces no output. The six alpha and blue
        /// entries go through DMLUtils writers that take only the part manager. All later entries
        /// use DMLExtensions.Save with the save manager and writer as well. Element order in the
        /// output follows the order of these statements, so moving a block reorders the XML.
        /// </summary>
        public void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager,
                         XmlWriteManager writer, string elementName)
        {
            // draw.alpha
            if (this.Alpha != null)
                DMLUtils.Write_CT_PositiveFixedPercentage(partManager, this.Alpha, "http://purl.oclc.org/ooxml/drawingml/main/alpha");

            // draw.alphaMod
            if (this.AlphaMod != null)
                DMLUtils.Write_CT_PositivePercentage(partManager, this.AlphaMod, "http://purl.oclc.org/ooxml/drawingml/main/alphaMod");

            // draw.alphaOff
            if (this.AlphaOff != null)
                DMLUtils.Write_CT_FixedPercentage(partManager, this.AlphaOff, "http://purl.oclc.org/ooxml/drawingml/main/alphaOff");

            // draw.blue
            if (this.Blue != null)
                DMLUtils.Write_CT_Percentage(partManager, this.Blue, "http://purl.oclc.org/ooxml/drawingml/main/blue");

            // draw.blueMod
            if (this.BlueMod != null)
                DMLUtils.Write_CT_Percentage(partManager, this.BlueMod, "http://purl.oclc.org/ooxml/drawingml/main/blueMod");

            // draw.blueOff
            if (this.BlueOff != null)
                DMLUtils.Write_CT_Percentage(partManager, this.BlueOff, "http://purl.oclc.org/ooxml/drawingml/main/blueOff");

            // draw.comp
            if (this.Comp != null)
                DMLExtensions.Save(this.Comp, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/comp");

            // draw.gamma
            if (this.Gamma != null)
                DMLExtensions.Save(this.Gamma, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/gamma");

            // draw.gray
            if (this.Gray != null)
                DMLExtensions.Save(this.Gray, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/gray");

            // draw.green
            if (this.Green != null)
                DMLExtensions.Save(this.Green, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/green");

            // draw.greenMod
            if (this.GreenMod != null)
                DMLExtensions.Save(this.GreenMod, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/greenMod");

            // draw.greenOff
            if (this.GreenOff != null)
                DMLExtensions.Save(this.GreenOff, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/greenOff");

            // draw.hue
            if (this.Hue != null)
                DMLExtensions.Save(this.Hue, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/hue");

            // draw.hueMod
            if (this.HueMod != null)
                DMLExtensions.Save(this.HueMod, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/hueMod");

            // draw.hueOff
            if (this.HueOff != null)
                DMLExtensions.Save(this.HueOff, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/hueOff");

            // draw.inv
            if (this.Inv != null)
                DMLExtensions.Save(this.Inv, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/inv");

            // draw.invGamma
            if (this.InvGamma != null)
                DMLExtensions.Save(this.InvGamma, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/invGamma");

            // draw.lum
            if (this.Lum != null)
                DMLExtensions.Save(this.Lum, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/lum");

            // draw.lumMod
            if (this.LumMod != null)
                DMLExtensions.Save(this.LumMod, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/lumMod");

            // draw.lumOff
            if (this.LumOff != null)
                DMLExtensions.Save(this.LumOff, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/lumOff");

            // draw.red
            if (this.Red != null)
                DMLExtensions.Save(this.Red, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/red");

            // draw.redMod
            if (this.RedMod != null)
                DMLExtensions.Save(this.RedMod, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/redMod");

            // draw.redOff
            if (this.RedOff != null)
                DMLExtensions.Save(this.RedOff, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/redOff");

            // draw.sat
            if (this.Sat != null)
                DMLExtensions.Save(this.Sat, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/sat");

            // draw.satMod
            if (this.SatMod != null)
                DMLExtensions.Save(this.SatMod, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/satMod");

            // draw.satOff
            if (this.SatOff != null)
                DMLExtensions.Save(this.SatOff, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/satOff");

            // draw.shade
            if (this.Shade != null)
                DMLExtensions.Save(this.Shade, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/shade");

            // draw.tint
            if (this.Tint != null)
                DMLExtensions.Save(this.Tint, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/tint");
        }

        #endregion // Save

        #region SetProperty

        /// <summary>
        /// Stores value in the one property whose id matches; an id outside the 28 handled here
        /// leaves the object unchanged. Each branch uses as, so a value of the wrong type stores
        /// null and clears that transform. For example, passing a CT_Percentage with
        /// ElementPropertyIds.Alpha sets Alpha to null, because Alpha expects
        /// CT_PositiveFixedPercentage. The else-if chain stops at the first matching id, and every
        /// branch tests a different id.
        /// </summary>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            // draw.3.alpha
            if (propId == ElementPropertyIds.Alpha)
                this.Alpha = value as CT_PositiveFixedPercentage;

            // draw.3.alphaMod
            else if (propId == ElementPropertyIds.AlphaMod)
                this.AlphaMod = value as CT_PositivePercentage;

            // draw.3.alphaOff
            else if (propId == ElementPropertyIds.AlphaOff)
                this.AlphaOff = value as CT_FixedPercentage;

            // draw.3.blue
            else if (propId == ElementPropertyIds.Blue)
                this.Blue = value as CT_Percentage;

            // draw.3.blueMod
            else if (propId == ElementPropertyIds.BlueMod)
                this.BlueMod = value as CT_Percentage;

            // draw.3.comp
            else if (propId == ElementPropertyIds.Comp)
                this.Comp = value as CT_ComplementTransform;

            // draw.3.blueOff
            else if (propId == ElementPropertyIds.BlueOff)
                this.BlueOff = value as CT_Percentage;

            // draw.3.gamma
            else if (propId == ElementPropertyIds.Gamma)
                this.Gamma = value as CT_GammaTransform;

            // draw.3.gray
            else if (propId == ElementPropertyIds.Gray)
                this.Gray = value as CT_GrayscaleTransform;

            // draw.3.green
            else if (propId == ElementPropertyIds.Green)
                this.Green = value as CT_Percentage;

            // draw.3.greenMod
            else if (propId == ElementPropertyIds.GreenMod)
                this.GreenMod = value as CT_Percentage;

            // draw.3.greenOff
            else if (propId == ElementPropertyIds.GreenOff)
                this.GreenOff = value as CT_Percentage;

            // draw.3.hue
            else if (propId == ElementPropertyIds.Hue)
                this.Hue = value as CT_PositiveFixedAngle;

            // draw.3.hueMod
            else if (propId == ElementPropertyIds.HueMod)
                this.HueMod = value as CT_PositivePercentage;

            // draw.3.hueOff
            else if (propId == ElementPropertyIds.HueOff)
                this.HueOff = value as CT_Angle;

            // draw.3.inv
            else if (propId == ElementPropertyIds.Inv)
                this.Inv = value as CT_InverseTransform;

            // draw.3.invGamma
            else if (propId == ElementPropertyIds.InvGamma)
                this.InvGamma = value as CT_InverseGammaTransform;

            // draw.3.lum
            else if (propId == ElementPropertyIds.Lum)
                this.Lum = value as CT_Percentage;

            // draw.3.lumMod
            else if (propId == ElementPropertyIds.LumMod)
                this.LumMod = value as CT_Percentage;

            // draw.3.lumOff
            else if (propId == ElementPropertyIds.LumOff)
                this.LumOff = value as CT_Percentage;

            // draw.3.red
            else if (propId == ElementPropertyIds.Red)
                this.Red = value as CT_Percentage;

            // draw.3.redMod
            else if (propId == ElementPropertyIds.RedMod)
                this.RedMod = value as CT_Percentage;

            // draw.3.redOff
            else if (propId == ElementPropertyIds.RedOff)
                this.RedOff = value as CT_Percentage;

            // draw.3.sat
            else if (propId == ElementPropertyIds.Sat)
                this.Sat = value as CT_Percentage;

            // draw.3.satMod
            else if (propId == ElementPropertyIds.SatMod)
                this.SatMod = value as CT_Percentage;

            // draw.3.satOff
            else if (propId == ElementPropertyIds.SatOff)
                this.SatOff = value as CT_Percentage;

            // draw.3.shade
            else if (propId == ElementPropertyIds.Shade)
                this.Shade = value as CT_PositiveFixedPercentage;

            // draw.3.tint
            else if (propId == ElementPropertyIds.Tint)
                this.Tint = value as CT_PositiveFixedPercentage;
        }

        #endregion // SetProperty

        #region HasProperty

        /// <summary>
        /// Returns true for the same 28 ids that SetProperty handles and Save writes. Adding a
        /// transform means extending all three members together, or a stored value may go unsaved
        /// or unrecognized.
        /// </summary>
        public bool HasProperty(ElementPropertyIds propId)
        {
            return propId == ElementPropertyIds.Alpha
                   || propId == ElementPropertyIds.AlphaMod
                   || propId == ElementPropertyIds.AlphaOff
                   || propId == ElementPropertyIds.Blue
                   || propId == ElementPropertyIds.BlueMod
                   || propId == ElementPropertyIds.Comp
                   || propId == ElementPropertyIds.BlueOff
                   || propId == ElementPropertyIds.Gamma
                   || propId == ElementPropertyIds.Gray
                   || propId == ElementPropertyIds.Green
                   || propId == ElementPropertyIds.GreenMod
                   || propId == ElementPropertyIds.GreenOff
                   || propId == ElementPropertyIds.Hue
                   || propId == ElementPropertyIds.HueMod
                   || propId == ElementPropertyIds.HueOff
                   || propId == ElementPropertyIds.Inv
                   || propId == ElementPropertyIds.InvGamma
                   || propId == ElementPropertyIds.Lum
                   || propId == ElementPropertyIds.LumMod
                   || propId == ElementPropertyIds.LumOff
                   || propId == ElementPropertyIds.Red
                   || propId == ElementPropertyIds.RedMod
                   || propId == ElementPropertyIds.RedOff
                   || propId == ElementPropertyIds.Sat
                   || propId == ElementPropertyIds.SatMod
                   || propId == ElementPropertyIds.SatOff
                   || propId == ElementPropertyIds.Shade
                   || propId == ElementPropertyIds.Tint;
        }

        #endregion // HasProperty

        #region Interop

        /// <summary>
        /// Converts to the workbook model as fractions through ST_Percentage.ToFraction. It carries
        /// over only Alpha, LumMod, LumOff and Shade and drops every other transform.
        /// </summary>
        public WorkbookColorTransform ToWorkbookColorTransform()
        {
            // Returns null rather than an empty transform when none of the four is set, even if
            // others such as Tint or SatMod are, so callers must handle a null result.
            if (this.Alpha == null
                && this.LumMod == null
                && this.LumOff == null
                && this.Shade == null)
                return null;

            // Nullable locals let an unset transform stay null in the result instead of becoming a
            // default number.
            double? alpha = null;
            double? lumMod = null;
            double? lumOff = null;
            double? shade = null;

            // The cast lets the shared ST_Percentage.ToFraction convert Alpha's
            // ST_PositiveFixedPercentage value.
            if (this.Alpha != null)
                alpha = ST_Percentage.ToFraction((ST_Percentage)this.Alpha.Value);

            // LumMod already holds an ST_Percentage, so it is passed straight to ToFraction.
            if (this.LumMod != null)
                lumMod = ST_Percentage.ToFraction(this.LumMod.Value);

            if (this.LumOff != null)
                lumOff = ST_Percentage.ToFraction(this.LumOff.Value);

            // Shade is cast the same way as Alpha before conversion.
            if (this.Shade != null)
                shade = ST_Percentage.ToFraction((ST_Percentage)this.Shade.Value);

            // For example, with only LumMod set, the result has LuminanceModulation filled and
            // Alpha, LuminanceOffset and Shade null.
            return new WorkbookColorTransform() { Alpha = alpha, LuminanceModulation = lumMod, LuminanceOffset = lumOff, Shade = shade };
        }

        /// <summary>
        /// Reverse of ToWorkbookColorTransform: creates new CT objects for the four transforms the
        /// workbook model carries. It only assigns and never clears. Properties whose source value
        /// is null, and all 24 other transforms, keep whatever they held before the call.
        /// </summary>
        public void InitializeFrom(WorkbookColorTransform transform)
        {
            // A null transform, or one whose ShouldSerialize returns false, leaves this object
            // unchanged.
            if (transform == null || !transform.ShouldSerialize())
                return;

            // FromFraction yields an ST_Percentage, which is cast to ST_PositiveFixedPercentage
            // because that is the type CT_PositiveFixedPercentage holds. Shade below is handled
            // the same way.
            if (transform.Alpha != null)
                this.Alpha = new CT_PositiveFixedPercentage() { Value = (ST_PositiveFixedPercentage)ST_Percentage.FromFraction(transform.Alpha.Value) };

            // Luminance modulation and offset take the ST_Percentage from FromFraction directly,
            // so no cast is needed.
            if (transform.LuminanceModulation != null)
                this.LumMod = new CT_Percentage() { Value = ST_Percentage.FromFraction(transform.LuminanceModulation.Value) };

            if (transform.LuminanceOffset != null)
                this.LumOff = new CT_Percentage() { Value = ST_Percentage.FromFraction(transform.LuminanceOffset.Value) };

            if (transform.Shade != null)
                this.Shade = new CT_PositiveFixedPercentage() { Value = (ST_PositiveFixedPercentage)ST_Percentage.FromFraction(transform.Shade.Value) };
        }

        #endregion // Interop
    }
}
