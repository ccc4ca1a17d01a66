/*
 * Keeps a linear shade, a path shade or both. SetProperty receives them, HasProperty names their
 * two ids, and Save writes whichever are set.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlReadManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    internal class EG_ShadeProperties
    {
        public CT_LinearShadeProperties Lin { get; set; }
        public CT_PathShadeProperties Path { get; set; }
        
        /// <summary>
        /// Lin is written before Path. Each is skipped when null, so an empty group writes nothing.
        /// </summary>
        public void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
        {
            if (this.Lin != null)
                this.Lin.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/lin");
            if (this.Path != null)
                this.Path.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/path");
        }

        /// <summary>
        /// The as casts turn a null or wrong-typed value into null, clearing that shade; any other
        /// id leaves both properties unchanged.
        /// </summary>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case ElementPropertyIds.Lin:
                    this.Lin = value as CT_LinearShadeProperties;
                    break;
                case ElementPropertyIds.Path:
                    this.Path = value as CT_PathShadeProperties;
                    break;
            }
        }

        /// <summary>
        /// Reports whether the id belongs to this group, not whether a value is set.
        /// </summary>
        public bool HasProperty(ElementPropertyIds propId)
        {
            switch (propId)
            {
                case ElementPropertyIds.Lin:
                case ElementPropertyIds.Path:
                    return true;
            }

            return false;
        }
    }
}
