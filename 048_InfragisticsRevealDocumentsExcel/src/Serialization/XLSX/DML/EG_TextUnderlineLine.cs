/*
 * Holds the text underline line group: underline line properties and an underline-follows-text
 * marker, each optional and null until set. SetProperty stores one by element id, HasProperty
 * reports which ids belong here, and Save writes whichever is set.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Serialization.Excel2007;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    internal class EG_TextUnderlineLine
    {
        public EG_TextUnderlineLine()
        {
            
        }

        public CT_LineProperties_DML ULn { get; set; }
        public CT_TextUnderlineLineFollowText ULnTx { get; set; }

        #region Save

        /// <summary>
        /// uLn is written by the line properties object's own Save method, while uLnTx goes through
        /// DMLExtensions.Save. uLn is written first, and null members are skipped.
        /// </summary>
        public void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
        {
            // draw.uLn
            if (this.ULn != null)
                this.ULn.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/uLn");

            // draw.uLnTx
            if (this.ULnTx != null)
                DMLExtensions.Save(this.ULnTx, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/uLnTx");
        }

        #endregion // Save

        #region SetProperty

        /// <summary>
        /// Ids other than ULn and ULnTx leave the object unchanged. A value of the wrong type
        /// stores null through as.
        /// </summary>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            // draw.3.uLn
            if (propId == ElementPropertyIds.ULn)
                this.ULn = value as CT_LineProperties_DML;

            // draw.3.uLnTx
            else if (propId == ElementPropertyIds.ULnTx)
                this.ULnTx = value as CT_TextUnderlineLineFollowText;
        }

        #endregion // SetProperty

        #region HasProperty

        /// <summary>
        /// Matches the same two ids that SetProperty handles.
        /// </summary>
        public bool HasProperty(ElementPropertyIds propId)
        {
            return propId == ElementPropertyIds.ULn
                || propId == ElementPropertyIds.ULnTx;
        }

        #endregion // HasProperty
    }
}
