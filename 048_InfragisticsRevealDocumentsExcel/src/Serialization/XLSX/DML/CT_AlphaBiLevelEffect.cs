/*
 * Holds one integer threshold and converts it to and from the attributes of an XML element. Read
 * scans the attributes of the element the read manager is currently on and returns the parsed
 * threshold through an out parameter. Write opens an element under the caller's name and always
 * emits the threshold, so a value of 0 is written out as well.
 */
using System;
using System.Xml.Serialization;
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    internal class CT_AlphaBiLevelEffect
    {
        private int threshField;

        public CT_AlphaBiLevelEffect()
        {
        }
        public int Thresh
        {
            get { return this.threshField; }
            set { this.threshField = value; }
        }

        /// <summary>
        /// The output starts at 0, so an element without "thresh" yields 0, the same as an explicit
        /// thresh="0". Names are compared using what GetStrictQualifiedName returns, and other
        /// attributes fall through the switch. If "thresh" repeats, the last one wins. Text that is
        /// not an integer, or lies beyond the int range, makes int.Parse throw.
        /// </summary>
        internal static void Read(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, out int thresh)
        {
            thresh = 0;
            foreach (Infragistics.Reveal.Documents.OfficeOpenXml.Core.AttributeValue currentAttribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                Infragistics.Reveal.Documents.OfficeOpenXml.Core.QualifiedNameInfo attributeName = currentAttribute.AttributeName;
                string attributeLocalName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
                switch (attributeLocalName)
                {
                    case "thresh":
                        thresh = int.Parse(currentAttribute.Value, System.Globalization.CultureInfo.InvariantCulture);
                        break;
                }
            }
        }
        /// <summary>
        /// The element is opened here but not ended, so closing it is left to the caller.
        /// </summary>
        internal static void Write(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, string elementName, int thresh)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, "a");
            string value = null;
            string attributeName = null;
            // thresh
            attributeName = "thresh";
            value = thresh.ToString(System.Globalization.CultureInfo.InvariantCulture);
            partManager.XmlWriteManager.WriteAttribute(attributeName, value);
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
