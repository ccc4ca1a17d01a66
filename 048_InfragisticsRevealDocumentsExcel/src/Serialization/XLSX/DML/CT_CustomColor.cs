/*
 * Wraps a named custom color. The name attribute is handled by the static Read and Write, and the
 * color value is delegated to an EG_ColorChoice_DML group. SetProperty offers every incoming child
 * to that group, which decides through HasProperty whether it accepts the id.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML {
    using System;
    using System.Text.RegularExpressions;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.SerializingItems;
    using Infragistics.Documents.Excel.FileFormat;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

    internal class  CT_CustomColor   :  Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty
    {
        private string nameField;
        /// <summary>
        /// Created lazily on first access to Group. It therefore exists from the first SetProperty
        /// call onward, even when no color child ever arrives.
        /// </summary>
        private EG_ColorChoice_DML _group;
        public CT_CustomColor()
        {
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
        /// Read-only: callers change the color through the returned group rather than by replacing
        /// it.
        /// </summary>
        public EG_ColorChoice_DML Group
        {
            get
            {
                if (_group == null)
                {
                    _group = new EG_ColorChoice_DML();
                }
                return _group;
            }
        }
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
        /// name defaults to null, so Write(partManager, elementName) emits only the start element.
        /// The end tag is not written here.
        /// </summary>
        internal static void Write(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, string elementName, string name = null)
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
        /// There is no switch of its own. Ids the group does not report through HasProperty are
        /// dropped silently, and any call to this method creates the group.
        /// </summary>
        public void SetProperty(Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds propId, object value)
        {
            if (this.Group.HasProperty(propId))
            {
                this.Group.SetProperty(propId, value);
                return;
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
