/*
 * Carries an optional z value and converts it to and from an element attribute. Read returns null
 * when "z" is missing, and Write emits z only when a value is given.
 */
using System;
using System.Xml.Serialization;
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    internal class CT_FlatText
    {
        /// <summary>
        /// A null Z marks an absent attribute; Read and Write keep it null instead of using this
        /// constant.
        /// </summary>
        internal const long DefaultZ = 0L;
        private long? zField;

        public CT_FlatText()
        {
        }
        public long? Z
        {
            get { return this.zField; }
            set { this.zField = value; }
        }

        /// <summary>
        /// Must be called while the read manager is on the element whose attributes are wanted.
        /// Other attributes are ignored, a repeated "z" keeps the last value, and long.Parse with
        /// the invariant culture throws on text such as "1.5".
        /// </summary>
        internal static void Read(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, out long? z)
        {
            z = null;
            foreach (Infragistics.Reveal.Documents.OfficeOpenXml.Core.AttributeValue currentAttribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                Infragistics.Reveal.Documents.OfficeOpenXml.Core.QualifiedNameInfo attributeName = currentAttribute.AttributeName;
                string attributeLocalName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
                switch (attributeLocalName)
                {
                    case "z":
                        z = long.Parse(currentAttribute.Value, System.Globalization.CultureInfo.InvariantCulture);
                        break;
                }
            }
        }

        /// <summary>
        /// Opens the element but does not end it. With z left null the element carries no
        /// attributes, while z = 0 is still written as z="0".
        /// </summary>
        internal static void Write(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, string elementName, long? z = null)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, "a");
            string value = null;
            string attributeName = null;
            // z
            if (z.HasValue)
            {
                attributeName = "z";
                value = z.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(attributeName, value);
            }
        }
        public override string ToString()
        {
            System.Type type = this.GetType();
            if (type != null)
            {
                return type.Name;
            }
            return base.ToString();
        }
    }
}
