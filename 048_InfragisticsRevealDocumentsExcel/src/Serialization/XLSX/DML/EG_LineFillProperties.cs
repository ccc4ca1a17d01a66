/*
 * Line fill group that adds nothing of its own to EG_FillPropertiesBase. Saving, property setting
 * and the id check each call the base version with the same arguments, so behavior is whatever the
 * base class defines.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Serialization.Excel2007;

    internal class EG_LineFillProperties : EG_FillPropertiesBase
    {
        public EG_LineFillProperties()
        {
            
        }

        #region Save

        /// <summary>
        /// Passes every argument, including elementName, to the base Save unchanged.
        /// </summary>
        public override void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
        {
            base.Save(partManager, saveManager, writer, elementName);
        }

        #endregion // Save

        #region SetProperty

        /// <summary>
        /// Stored properties and handled ids are those of the base class.
        /// </summary>
        public override void SetProperty(ElementPropertyIds propId, object value)
        {
            base.SetProperty(propId, value);
        }

        #endregion // SetProperty

        #region HasProperty

        /// <summary>
        /// Recognizes the same ids as the base class.
        /// </summary>
        public override bool HasProperty(ElementPropertyIds propId)
        {
            return base.HasProperty(propId);
        }

        #endregion // HasProperty
    }
}
