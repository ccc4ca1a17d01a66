using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.ChartStyle
{
    /// <summary>
    /// Represents a color style variation.
    /// </summary>
    /// <remarks>
    /// Written according to ggx/src/schemas/ChartStyle/XSD/ColorStyle.xsd.cs
    /// </remarks>
    internal class CT_ColorStyleVariation : CT_DMLColorBase, ISupportSetProperty
    {
        override public void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer)
        {
            // Written with the "cs" prefix. The element is always closed, even when Group is null,
            // which produces an empty variation that leaves the base colour unchanged.
            writer.WriteStartElement(ChartStyleElements.variation, "cs");
                                    
            if (this.Group != null)
                this.Group.Save(partManager, saveManager, writer, null);	

            writer.WriteEndElement();
        }

        #region ISupportSetProperty Members

        /// <summary>
        /// Properties are forwarded to Group. When Group is null the value is silently ignored.
        /// </summary>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            if (this.Group != null)
                this.Group.SetProperty(propId, value);
        }

        #endregion

        #region ToString Override
        /// <summary>
        /// Returns a <see cref="T:System.String"/> that represents this instance.
        /// </summary>
        /// <returns>
        /// A <see cref="T:System.String"/> that represents the current <see cref="T:System.Object"/>.
        /// </returns>
        override public string ToString()
        {
            Type t = this.GetType();
            // Returns the runtime type name, so subclasses report their own name.
            return t != null ? t.Name : base.ToString();
        }
        #endregion //ToString Override
    }
}
