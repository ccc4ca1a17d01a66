/*
 * Carries optional hue and amount integers and maps them to and from element attributes. Read
 * returns each as null when it is missing. Write emits only the values that are present, always
 * amt before hue.
 */
using System;
using System.Xml.Serialization;
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    internal class CT_TintEffect
    {
        /// <summary>
        /// A null Hue or Amt means the attribute was absent; Read and Write do not fill in these
        /// constants.
        /// </summary>
        internal const int DefaultAmt = 0;
        internal const int DefaultHue = 0;
        private int? hueField;
        private int? amtField;

        public CT_TintEffect()
        {
        }
        public int? Hue
        {
            get { return this.hueField; }
            set { this.hueField = value; }
        }
        public int? Amt
        {
            get { return this.amtField; }
            set { this.amtField = value; }
        }

        /// <summary>
        /// Only the current element's attributes are scanned; unknown names are skipped, and a
        /// repeated name keeps its last value. Both values go through int.Parse with the invariant
        /// culture, so text beyond the int range, such as "3000000000", throws an
        /// OverflowException. For example, hue="120" alone gives hue = 120 and amt = null.
        /// </summary>
        internal static void Read(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, out int? hue, out int? amt)
        {
            hue = null;
            amt = null;
            foreach (Infragistics.Reveal.Documents.OfficeOpenXml.Core.AttributeValue currentAttribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                Infragistics.Reveal.Documents.OfficeOpenXml.Core.QualifiedNameInfo attributeName = currentAttribute.AttributeName;
                string attributeLocalName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
                switch (attributeLocalName)
                {
                    case "hue":
                        hue = int.Parse(currentAttribute.Value, System.Globalization.CultureInfo.InvariantCulture);
                        break;
                    case "amt":
                        amt = int.Parse(currentAttribute.Value, System.Globalization.CultureInfo.InvariantCulture);
                        break;
                }
            }
        }
        /// <summary>
        /// Both parameters default to null, so Write(pm, name, hue: 5) writes only hue="5". Zero is
        /// still written, because only null is skipped. The element is left open for the caller to
        /// end.
        /// </summary>
        internal static void Write(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, string elementName, int? amt = null, int? hue = null)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, "a");
            string value = null;
            string attributeName = null;
            // amt
            if (amt.HasValue)
            {
                attributeName = "amt";
                value = amt.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(attributeName, value);
            }

            // hue
            if (hue.HasValue)
            {
                attributeName = "hue";
                value = hue.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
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
