/*
 * Holds inline effect properties, a style matrix reference or both. SetProperty fills them,
 * HasProperty names their two ids, and Save writes whichever are non-null.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.Serialization;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    internal class EG_ThemeableEffectStyle
    {
        /// <summary>
        /// ElementPropertyIds.Effect maps to CT_EffectReference in EG_Effect; here only a
        /// CT_EffectProperties is kept, and a value of any other type stores null.
        /// </summary>
        public CT_EffectProperties Effect { get; set; }
        public CT_StyleMatrixReference_DML EffectRef { get; set; }

        /// <summary>
        /// Effect is written before EffectRef; if both are set, both are written.
        /// </summary>
        public void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
        {
            if (this.Effect != null)
                this.Effect.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/effect");
            if (this.EffectRef != null)
                this.EffectRef.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/effectRef");
        }

        public void SetProperty(ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case ElementPropertyIds.Effect:
                    this.Effect = value as CT_EffectProperties;
                    break;
                case ElementPropertyIds.EffectRef:
                    this.EffectRef = value as CT_StyleMatrixReference_DML;
                    break;
            }
        }

        /// <summary>
        /// True for Effect and EffectRef, regardless of what is stored.
        /// </summary>
        public bool HasProperty(ElementPropertyIds propId)
        {
            switch (propId)
            {
                case ElementPropertyIds.Effect:
                case ElementPropertyIds.EffectRef:
                    return true;
            }

            return false;
        }
    }
}
