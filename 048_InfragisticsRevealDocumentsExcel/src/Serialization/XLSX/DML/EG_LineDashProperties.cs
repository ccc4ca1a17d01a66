/*
 * Holds the line dash group: a custom dash stop list and a preset dash, each optional and null
 * until set. SetProperty stores one by element id, HasProperty reports which ids belong here, and
 * Save writes each set one as a DrawingML child element.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Serialization.Excel2007;

    internal class EG_LineDashProperties
    {
        public EG_LineDashProperties()
        {
            
        }

        public CT_DashStopList CustDash { get; set; }
        public CT_PresetLineDashProperties PrstDash { get; set; }

        #region Save

        /// <summary>
        /// Writes custDash before prstDash and skips null ones, so an empty group writes nothing.
        /// Nothing here prevents both being set, in which case both are written.
        /// </summary>
        public void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
        {
            // draw.custDash
            if (this.CustDash != null)
                DMLExtensions.Save(this.CustDash, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/custDash");

            // draw.prstDash
            if (this.PrstDash != null)
                DMLExtensions.Save(this.PrstDash, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/prstDash");
        }

        #endregion // Save

        #region SetProperty

        /// <summary>
        /// An id other than the two handled leaves the object unchanged. A value of the wrong type
        /// stores null through as.
        /// </summary>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            // draw.3.custDash
            if (propId == ElementPropertyIds.CustDash)
                this.CustDash = value as CT_DashStopList;

            // draw.3.prstDash
            else if (propId == ElementPropertyIds.PrstDash)
                this.PrstDash = value as CT_PresetLineDashProperties;
        }

        #endregion // SetProperty

        #region HasProperty

        /// <summary>
        /// Matches the same two ids that SetProperty handles.
        /// </summary>
        public bool HasProperty(ElementPropertyIds propId)
        {
            return propId == ElementPropertyIds.CustDash
                || propId == ElementPropertyIds.PrstDash;
        }

        #endregion // HasProperty
    }
}
