/*
 * Models a fill choice in two layers. EG_FillPropertiesBase keeps gradient, no, pattern and solid
 * fills. EG_FillProperties adds blip and group fills by overriding each virtual member and passing
 * every other case to the base. HasFill reports whether any fill is present, and Save writes the
 * ones that are. SetNoFill relies on the virtual ClearAllFills, so on the derived class it also
 * clears the two extra fills before setting NoFill.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlReadManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    /// <summary>
    /// The setters do not clear other fills, so several fills can be set at once; only SetNoFill
    /// leaves a single fill.
    /// </summary>
    internal class EG_FillPropertiesBase
    {
        public CT_GradientFillProperties GradFill { get; set; }
        public CT_NoFillProperties NoFill { get; set; }
        public CT_PatternFillProperties PattFill { get; set; }
        public CT_SolidColorFillProperties SolidFill { get; set; }

        /// <summary>
        /// Writes each non-null fill in the fixed order gradient, none, pattern, solid; with no
        /// fill set it writes nothing.
        /// </summary>
        public virtual void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
        {
            if (this.GradFill != null)
                this.GradFill.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/gradFill");
            if (this.NoFill != null)
                this.NoFill.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/noFill");
            if (this.PattFill != null)
                this.PattFill.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/pattFill");
            if (this.SolidFill != null)
                this.SolidFill.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/solidFill");
        }

        /// <summary>
        /// The as casts turn a null or wrong-typed value into null, which clears that fill; ids
        /// outside these four are ignored.
        /// </summary>
        public virtual void SetProperty(ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case ElementPropertyIds.GradFill:
                    this.GradFill = value as CT_GradientFillProperties;
                    break;
                case ElementPropertyIds.NoFill:
                    this.NoFill = value as CT_NoFillProperties;
                    break;
                case ElementPropertyIds.PattFill:
                    this.PattFill = value as CT_PatternFillProperties;
                    break;
                case ElementPropertyIds.SolidFill:
                    this.SolidFill = value as CT_SolidColorFillProperties;
                    break;
            }
        }

        public virtual bool HasProperty(ElementPropertyIds propId)
        {
            switch (propId)
            {
                case ElementPropertyIds.GradFill:
                case ElementPropertyIds.NoFill:
                case ElementPropertyIds.PattFill:
                case ElementPropertyIds.SolidFill:
                    return true;
            }

            return false;
        }

        /// <summary>
        /// True when at least one of the four fills is non-null. A NoFill counts, so an explicit
        /// no-fill still reports true.
        /// </summary>
        internal virtual bool HasFill
        {
            get
            {
                return this.GradFill != null ||
                    this.NoFill != null ||
                    this.PattFill != null ||
                    this.SolidFill != null;
            }
        }

        /// <summary>
        /// Leaves exactly one fill, an empty CT_NoFillProperties. Clearing comes first because
        /// otherwise an earlier solid fill would remain and Save would write both.
        /// </summary>
        public void SetNoFill()
        {
            this.ClearAllFills();

            this.NoFill = new CT_NoFillProperties();
        }

        public virtual void ClearAllFills()
        {
            this.GradFill = null;
            this.NoFill = null;
            this.PattFill = null;
            this.SolidFill = null;
        }
    }

    internal class EG_FillProperties : EG_FillPropertiesBase
    {
        public CT_BlipFillProperties_DML BlipFill { get; set; }
        public CT_GroupFillProperties GrpFill { get; set; }
       
        /// <summary>
        /// The base fills are written first, so the full order is gradient, none, pattern, solid,
        /// blip, group.
        /// </summary>
        public override void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
        {
            base.Save(partManager, saveManager, writer, elementName);

            if (this.BlipFill != null)
                this.BlipFill.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/blipFill");
            if (this.GrpFill != null)
                this.GrpFill.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/grpFill");
        }

        /// <summary>
        /// Only the blip and group fill ids are handled here. Every other id goes to the base,
        /// which ignores ids it does not know.
        /// </summary>
        public override void SetProperty(ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case ElementPropertyIds.BlipFill:
                    this.BlipFill = value as CT_BlipFillProperties_DML;
                    break;
                case ElementPropertyIds.GrpFill:
                    this.GrpFill = value as CT_GroupFillProperties;
                    break;
                default:
                    base.SetProperty(propId, value);
                    break;
            }
        }

        /// <summary>
        /// Example: HasProperty(SolidFill) matches neither case here and returns the base's true,
        /// while HasProperty(CustGeom) gets false from the base.
        /// </summary>
        public override bool HasProperty(ElementPropertyIds propId)
        {
            switch (propId)
            {
                case ElementPropertyIds.BlipFill:
                case ElementPropertyIds.GrpFill:
                    return true;
            }

            return base.HasProperty(propId);
        }

        /// <summary>
        /// Example: with only BlipFill set, base.HasFill is false, but this getter still returns
        /// true.
        /// </summary>
        internal override bool HasFill
        {
            get
            {
                return base.HasFill ||
                    this.GrpFill != null ||
                    this.BlipFill != null;
            }
        }

        public override void ClearAllFills()
        {
            base.ClearAllFills();

            this.BlipFill = null;
            this.GrpFill = null;
        }
    }
}
