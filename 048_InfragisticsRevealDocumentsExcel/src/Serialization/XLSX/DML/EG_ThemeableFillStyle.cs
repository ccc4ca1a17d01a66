/*
 * Holds inline fill properties, a style matrix reference or both, using the same SetProperty,
 * HasProperty and Save pattern as the effect style group.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.Serialization;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    internal class EG_ThemeableFillStyle
    {
        /// <summary>
        /// ElementPropertyIds.Fill maps to CT_FillEffect in EG_Effect; here the value must be a
        /// CT_FillProperties, or the property becomes null.
        /// </summary>
        public CT_FillProperties Fill { get; set; }
        public CT_StyleMatrixReference_DML FillRef { get; set; }

        /// <summary>
        /// Fill is written before FillRef, and null properties are skipped.
        /// </summary>
        public void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
        {
            if (this.Fill != null)
                this.Fill.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/fill");
            if (this.FillRef != null)
                this.FillRef.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/fillRef");
        }

        /// <summary>
        /// Ids other than Fill and FillRef are ignored.
        /// </summary>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case ElementPropertyIds.Fill:
                    this.Fill = value as CT_FillProperties;
                    break;
                case ElementPropertyIds.FillRef:
                    this.FillRef = value as CT_StyleMatrixReference_DML;
                    break;
            }
        }

        /// <summary>
        /// True for Fill and FillRef even when neither value is set.
        /// </summary>
        public bool HasProperty(ElementPropertyIds propId)
        {
            switch (propId)
            {
                case ElementPropertyIds.Fill:
                case ElementPropertyIds.FillRef:
                    return true;
            }

            return false;
        }
    }
}
