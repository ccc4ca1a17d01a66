/*
 * Holds a single unsigned index carried in the v attribute of an element. Read reports the value
 * through an out parameter and Write takes it as an argument, so the caller fills and consumes the
 * V property. The type takes no child elements.
 */
using System;
using System.Globalization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML
{
    // Coordinate
    //
    internal class CT_Index
    {
        //
        // Attribute: v (Required)
        //
        public uint V { get; set; }
        /// <summary>
        /// v starts at 0, so a missing v attribute and v="0" read the same, while a non-numeric or
        /// out-of-range value makes uint.Parse throw.
        /// </summary>
        internal static void Read(XmlPartManagerBase partManager,
            out uint v)
        {
            // Initialize type optional members to their defaults
            v = 0;
            foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = av.AttributeName;

                string lname = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
                switch (lname)
                {
                    case "v":
                        {
                            // Item Index.
                            // Attribute maps to "xsd:unsignedInt title".
                            v = uint.Parse(av.Value, CultureInfo.InvariantCulture);
                            break;
                        }

                    default:
                        break;
                } // end of switch (lName)
            } // end of foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
        }

        /// <summary>
        /// Opens the element and always emits v, for example v="7" for 7, without closing the
        /// element.
        /// </summary>
        internal static void Write(XmlPartManagerBase partManager, string elementName,
            uint v)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName);
            string attrVal = null, attrName = null;

            attrName = "v";
            attrVal = v.ToString(CultureInfo.InvariantCulture);
            partManager.XmlWriteManager.WriteAttribute(attrName, attrVal);
        }        

        public override string ToString()
        {
            Type t = this.GetType();

            if (t != null)
                return t.Name;

            return base.ToString();
        }
    }
}
