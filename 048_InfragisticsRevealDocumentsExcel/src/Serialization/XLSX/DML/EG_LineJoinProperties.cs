/*
 * Holds the line join group of bevel, miter and round, each an optional child that is null until
 * set. SetProperty stores one by element id, HasProperty reports which ids belong here, and Save
 * writes the set ones in bevel, miter, round order.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Serialization.Excel2007;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    /// <summary>
    /// Nothing here limits the group to one join kind. If several are set, Save writes each of
    /// them.
    /// </summary>
    internal class EG_LineJoinProperties
    {
        public EG_LineJoinProperties()
        {
            
        }

        public CT_LineJoinBevel Bevel { get; set; }
        public CT_LineJoinMiterProperties Miter { get; set; }
        public CT_LineJoinRound Round { get; set; }

        #region Save

        /// <summary>
        /// Writes each non-null join as a DrawingML element through DMLExtensions.Save and skips
        /// nulls, so an empty group produces no output. Element order follows the statements below.
        /// </summary>
        public void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
        {
            // draw.bevel
            if (this.Bevel != null)
                DMLExtensions.Save(this.Bevel, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/bevel");

            // draw.miter
            if (this.Miter != null)
                DMLExtensions.Save(this.Miter, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/miter");

            // draw.round
            if (this.Round != null)
                DMLExtensions.Save(this.Round, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/round");
        }

        #endregion // Save

        #region SetProperty

        /// <summary>
        /// Ids other than the three join ids leave the object unchanged. A value of the wrong type
        /// stores null through as, clearing that join.
        /// </summary>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            // draw.3.bevel
            if (propId == ElementPropertyIds.Bevel)
                this.Bevel = value as CT_LineJoinBevel;

            // draw.3.miter
            else if (propId == ElementPropertyIds.Miter)
                this.Miter = value as CT_LineJoinMiterProperties;

            // draw.3.round
            else if (propId == ElementPropertyIds.Round)
                this.Round = value as CT_LineJoinRound;
        }

        #endregion // SetProperty

        #region HasProperty

        /// <summary>
        /// Matches the same three ids that SetProperty handles and Save writes.
        /// </summary>
        public bool HasProperty(ElementPropertyIds propId)
        {
            return propId == ElementPropertyIds.Bevel
                || propId == ElementPropertyIds.Miter
                || propId == ElementPropertyIds.Round;
        }

        #endregion // HasProperty
    }
}
