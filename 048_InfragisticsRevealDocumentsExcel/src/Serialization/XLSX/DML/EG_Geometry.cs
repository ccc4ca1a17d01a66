/*
 * Holds custom geometry, preset geometry or both. SetProperty stores them, HasProperty recognizes
 * their two ids, and Save writes them.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlReadManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    internal class EG_Geometry
    {
        public CT_CustomGeometry2D CustGeom { get; set; }
        public CT_PresetGeometry2D PrstGeom { get; set; }
        
        /// <summary>
        /// Writes custGeom before prstGeom. Both are written if both are set, because assigning one
        /// never clears the other.
        /// </summary>
        public void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
        {
            if (this.CustGeom != null)
                this.CustGeom.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/custGeom");
            if (this.PrstGeom != null)
                this.PrstGeom.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/prstGeom");
        }
        
        /// <summary>
        /// A null value, or one that is not of the case's type, clears the property; other ids are
        /// ignored.
        /// </summary>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case ElementPropertyIds.CustGeom:
                    this.CustGeom = value as CT_CustomGeometry2D;
                    break;
                case ElementPropertyIds.PrstGeom:
                    this.PrstGeom = value as CT_PresetGeometry2D;
                    break;
            }
        }

        /// <summary>
        /// True only for CustGeom and PrstGeom, whether or not a value is stored.
        /// </summary>
        public bool HasProperty(ElementPropertyIds propId)
        {
            switch (propId)
            {
                case ElementPropertyIds.CustGeom:
                case ElementPropertyIds.PrstGeom:
                    return true;
            }

            return false;
        }
    }
}
