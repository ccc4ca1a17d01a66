/*
 * Models a bevel's width, height and preset as optional values and maps them to and from element
 * attributes. The parameterless Read builds a new instance from the out-parameter Read, which
 * walks the current element's attributes and leaves any missing one null. Write opens an element
 * under the caller's name and emits only the values that are present, always in the order h, prst,
 * w.
 */
using System;
using System.Xml.Serialization;
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    internal class CT_Bevel
    {
        /// <summary>
        /// A null W, H or Prst stands for an absent attribute. Read and Write keep it null rather
        /// than filling in these constants.
        /// </summary>
        internal const Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_BevelPresetType DefaultPrst = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_BevelPresetType.circle;
        internal const long DefaultH = 76200L;
        internal const long DefaultW = 76200L;
        private long? wField;
        private long? hField;
        private Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_BevelPresetType? prstField;

        public CT_Bevel()
        {
        }
        public long? W
        {
            get { return this.wField; }
            set { this.wField = value; }
        }
        public long? H
        {
            get { return this.hField; }
            set { this.hField = value; }
        }
        public Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_BevelPresetType? Prst
        {
            get { return this.prstField; }
            set { this.prstField = value; }
        }

        /// <summary>
        /// The outputs of the overload below are copied onto a fresh instance. For example,
        /// attributes w="38100" and prst="circle" give W = 38100, Prst = circle and H = null.
        /// </summary>
        internal static Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_Bevel Read(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
        {
            long? w = null;
            long? h = null;
            Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_BevelPresetType? prst = null;
            Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_Bevel ret = new Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_Bevel();
            Read(partManager, out w, out h, out prst);
            ret.H = h;
            ret.Prst = prst;
            ret.W = w;
            return ret;
        }
        /// <summary>
        /// The outputs start null, so absent attributes stay null. Names are compared using what
        /// GetStrictQualifiedName returns, and other attributes are skipped; a repeated attribute
        /// overwrites the earlier one. Width and height go through long.Parse with the invariant
        /// culture, so "1,000", "1.5" or non-numeric text throws. prst goes through
        /// ParseAttributeEnumValue, with relaxedInset passed as its second argument.
        /// </summary>
        internal static void Read(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, out long? w, out long? h, out Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_BevelPresetType? prst)
        {
            w = null;
            h = null;
            prst = null;
            foreach (Infragistics.Reveal.Documents.OfficeOpenXml.Core.AttributeValue currentAttribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                Infragistics.Reveal.Documents.OfficeOpenXml.Core.QualifiedNameInfo attributeName = currentAttribute.AttributeName;
                string attributeLocalName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
                switch (attributeLocalName)
                {
                    case "w":
                        w = long.Parse(currentAttribute.Value, System.Globalization.CultureInfo.InvariantCulture);
                        break;
                    case "h":
                        h = long.Parse(currentAttribute.Value, System.Globalization.CultureInfo.InvariantCulture);
                        break;
                    case "prst":
                        prst = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.XmlNamespaceDefinitionBase.ParseAttributeEnumValue<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_BevelPresetType>(currentAttribute.Value, Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_BevelPresetType.relaxedInset);
                        break;
                }
            }
        }
        /// <summary>
        /// Every value parameter defaults to null, so Write(partManager, name) opens an element
        /// with no attributes. Attribute order is fixed by the code, not by how the caller names
        /// the arguments. For example, h = 25400 and w = 50800 with no prst write h="25400" and
        /// then w="50800". The element is not ended here; closing it is left to the caller.
        /// </summary>
        internal static void Write(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, string elementName, long? h = null, Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_BevelPresetType? prst = null, long? w = null)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, "a");
            string value = null;
            string attributeName = null;
            // h
            if (h.HasValue)
            {
                attributeName = "h";
                value = h.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(attributeName, value);
            }

            // prst
            if (prst.HasValue)
            {
                attributeName = "prst";
                // GetEnumAttributeString supplies the attribute text for the preset member.
                value = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.XmlNamespaceDefinitionBase.GetEnumAttributeString<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_BevelPresetType>(prst.Value);
                partManager.XmlWriteManager.WriteAttribute(attributeName, value);
            }

            // w
            if (w.HasValue)
            {
                attributeName = "w";
                value = w.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(attributeName, value);
            }
        }
        /// <summary>
        /// Returns the runtime type name rather than the attribute values.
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
