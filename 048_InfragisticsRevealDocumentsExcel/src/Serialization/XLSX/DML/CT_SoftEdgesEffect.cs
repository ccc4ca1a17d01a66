/*
 * Holds one required radius and maps it to and from an element attribute. Read returns 0 when
 * "rad" is absent, and Write always emits it, so a missing attribute is written back as rad="0".
 */
using System;
using System.Xml.Serialization;
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    internal class CT_SoftEdgesEffect
    {
        /// <summary>
        /// Not nullable, so after Read a zero radius cannot be told apart from an absent attribute.
        /// </summary>
        private long radField;

        public CT_SoftEdgesEffect()
        {
        }
        public long Rad
        {
            get { return this.radField; }
            set { this.radField = value; }
        }

        /// <summary>
        /// Scans only the current element's attributes. A repeated "rad" keeps the last value, and
        /// long.Parse with the invariant culture throws on non-numeric or out-of-range text.
        /// </summary>
        internal static void Read(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, out long rad)
        {
            rad = 0L;
            foreach (Infragistics.Reveal.Documents.OfficeOpenXml.Core.AttributeValue currentAttribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                Infragistics.Reveal.Documents.OfficeOpenXml.Core.QualifiedNameInfo attributeName = currentAttribute.AttributeName;
                string attributeLocalName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
                switch (attributeLocalName)
                {
                    case "rad":
                        rad = long.Parse(currentAttribute.Value, System.Globalization.CultureInfo.InvariantCulture);
                        break;
                }
            }
        }
        /// <summary>
        /// Opens the element without ending it; closing it is left to the caller.
        /// </summary>
        internal static void Write(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, string elementName, long rad)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, "a");
            string value = null;
            string attributeName = null;
            // rad
            attributeName = "rad";
            value = rad.ToString(System.Globalization.CultureInfo.InvariantCulture);
            partManager.XmlWriteManager.WriteAttribute(attributeName, value);
        }
        /// <summary>
        /// Returns the runtime type name.
        /// </summary>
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
