/*
 * Models a linked video file. Read and Write carry its relationship link attribute between XML and
 * a string, and SetProperty accepts its extension list child. Read and Write are static and only
 * use the part manager's read and write managers, so storing the link in Link is left to the
 * caller.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML {
    using System;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.SerializingItems;
    using Infragistics.Documents.Excel.FileFormat;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

    internal class  CT_VideoFile   :  Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty
    {
        private CT_OfficeArtExtensionList extLstField;
        private string linkField;
        public CT_VideoFile()
        {
        }
        public CT_OfficeArtExtensionList ExtLst
        {
            get
            {
                return this.extLstField;
            }
            set
            {
                this.extLstField = value;
            }
        }
        public string Link
        {
            get
            {
                return this.linkField;
            }
            set
            {
                this.linkField = value;
            }
        }
        /// <summary>
        /// Each attribute's strict qualified name must equal the relationships URI plus link to be
        /// taken. If none does, link is null; if more than one does, the last value is kept. Other
        /// attributes are passed over, and the value is not resolved to a part.
        /// </summary>
        internal static void Read(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, out string link)
        {
            link = null;
            foreach (Infragistics.Reveal.Documents.OfficeOpenXml.Core.AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
                Infragistics.Reveal.Documents.OfficeOpenXml.Core.QualifiedNameInfo qname = attr.AttributeName;
                string strictName = qname.GetStrictQualifiedName(partManager.DocumentManager);
                if (strictName == "http://schemas.openxmlformats.org/officeDocument/2006/relationships:link")
                {
                    link = attr.Value;
                    continue;
                }
            }
        }
        /// <summary>
        /// Opens the element in the "a" prefix and adds the link attribute only for a non-null
        /// link. Ending the element is not part of this method.
        /// </summary>
        internal static void Write(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, string elementName, string link)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, "a");
            string strValue;
            string qname;
            if (link != null)
            {
                qname = "http://schemas.openxmlformats.org/officeDocument/2006/relationships:link";
                strValue = link;
                partManager.XmlWriteManager.WriteAttribute(qname, strValue);
            }
        }
        /// <summary>
        /// Handles extLst alone. A mismatched value becomes null through as, and other ids are
        /// ignored without error.
        /// </summary>
        public void SetProperty(Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds propId, object value)
        {
            switch(propId) {
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.extLst :
                    this.ExtLst =  value as CT_OfficeArtExtensionList ;
                    return ;
            }
        }
        public override string ToString()
        {
            Type t = this.GetType();
            if (t != null)
            {
                return t.Name;
            }
            return base.ToString();
        }
    }
}
