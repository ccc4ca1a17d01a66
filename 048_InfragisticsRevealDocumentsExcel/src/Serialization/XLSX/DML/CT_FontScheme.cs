/*
 * Models a named font scheme that holds a major and a minor font collection plus an extension
 * list. The name is an attribute that the static Read and Write move through the part manager. The
 * two collections and the extension list arrive as children through SetProperty. Both collections
 * share the CT_FontCollection type, so only the element id separates major from minor. Building an
 * instance takes both paths: the caller assigns Name from Read's output, then passes each child to
 * SetProperty.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML {
    using System;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.SerializingItems;
    using Infragistics.Documents.Excel.FileFormat;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

    internal class  CT_FontScheme   :  Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty
    {
        private CT_FontCollection majorFontField;
        private CT_FontCollection minorFontField;
        private CT_OfficeArtExtensionList extLstField;
        /// <summary>
        /// The only value backed by an attribute. It is filled by the caller from Read's out
        /// parameter, never by SetProperty.
        /// </summary>
        private string nameField;
        public CT_FontScheme()
        {
        }
        public CT_FontCollection MajorFont
        {
            get
            {
                return this.majorFontField;
            }
            set
            {
                this.majorFontField = value;
            }
        }
        public CT_FontCollection MinorFont
        {
            get
            {
                return this.minorFontField;
            }
            set
            {
                this.minorFontField = value;
            }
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
        public string Name
        {
            get
            {
                return this.nameField;
            }
            set
            {
                this.nameField = value;
            }
        }
        /// <summary>
        /// Scans the current element's attributes for the strict qualified name "name". If it is
        /// absent the result is null, and a duplicate keeps the last value. Other attributes are
        /// skipped.
        /// </summary>
        internal static void Read(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, out string name)
        {
            name = null;
            foreach (Infragistics.Reveal.Documents.OfficeOpenXml.Core.AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
                Infragistics.Reveal.Documents.OfficeOpenXml.Core.QualifiedNameInfo qname = attr.AttributeName;
                string strictName = qname.GetStrictQualifiedName(partManager.DocumentManager);
                if (strictName == "name")
                {
                    name = attr.Value;
                    continue;
                }
            }
        }
        /// <summary>
        /// Starts the element with the "a" prefix and writes name only when it is not null. The
        /// child collections and the end tag are written elsewhere.
        /// </summary>
        internal static void Write(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, string elementName, string name)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, "a");
            string strValue;
            string qname;
            if (name != null)
            {
                qname = "name";
                strValue = name;
                partManager.XmlWriteManager.WriteAttribute(qname, strValue);
            }
        }
        /// <summary>
        /// majorFont and minorFont each replace any earlier collection, and a value of a mismatched
        /// type becomes null through as. Ids other than the three listed are ignored, so an
        /// unexpected child raises no error.
        /// </summary>
        public void SetProperty(Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds propId, object value)
        {
            switch(propId) {
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.majorFont :
                    this.MajorFont =  value as CT_FontCollection ;
                    return ;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.minorFont :
                    this.MinorFont =  value as CT_FontCollection ;
                    return ;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.extLst :
                    this.ExtLst =  value as CT_OfficeArtExtensionList ;
                    return ;
            }
        }
        /// <summary>
        /// Reports the type name, not the scheme's name attribute.
        /// </summary>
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
