/*
 * Represents a chart style color: a val attribute that names a style color, plus color modifiers
 * held in the inherited Group. Read builds an instance from the current element's attributes. Save
 * writes it back as a styleClr element with the Group modifiers as its content. SetProperty passes
 * property changes on to the Group.
 */
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.ChartStyle
{
    /// <summary>
    /// Represents a style color.
    /// </summary>
    /// <remarks>
    /// Written according to ggx/src/schemas/ChartStyle/CT_StyleColor.cs
    /// </remarks>
    internal class CT_StyleColor : CT_DMLColorBase, ISupportSetProperty
    {
        public ST_StyleColorVal Val { get; set; }

        #region Read method

        /// <summary>
        /// Reads only the val attribute and ignores any others; if val is missing, Val is null.
        /// Child elements are not read here.
        /// </summary>
        internal static new CT_StyleColor Read(XmlPartManagerBase partManager)
        {
            ST_StyleColorVal val = null;
            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo qname = attribute.AttributeName;
                string attributeName = qname.GetStrictQualifiedName(partManager.DocumentManager);
                switch (attributeName)
                {
                    case ChartStyleAttributes.val:
                        // Parse never returns null. A number, a known name and any other text are
                        // each kept, so an unrecognised value is written back as it was read.
                        val = ST_StyleColorVal.Parse(attribute.Value);
                        break;
                }

            }

            CT_StyleColor ret = new CT_StyleColor() { Val = val };
            return ret;
        }
        #endregion //Read method

        #region Save method

        override public void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer)
        {
            // The helper writes the styleClr element with Val. The Group modifiers are written
            // next, before the WriteEndElement at the end of this method, so they fall inside that
            // element.
            ChartStyleUtils.Write_CT_StyleColor(partManager, ChartStyleElements.styleClr, this.Val);	

            if (this.Group != null)
                this.Group.Save(partManager, saveManager, writer, null);	

            writer.WriteEndElement();
        }

        #endregion //Save method

        #region ISupportSetProperty Members

        public void SetProperty(ElementPropertyIds propId, object value)
        {
            // With no Group, the call does nothing.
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
            return t != null ? t.Name : base.ToString();
        }
        #endregion //ToString Override
    }

}
