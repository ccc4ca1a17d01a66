/*
 * Models a conditional-formats container element as a count attribute plus an ordered list of
 * CT_ConditionalFormat children. Read and Write handle only the count attribute, passing it
 * through out parameters and arguments rather than the instance. The caller therefore copies the
 * read value into Count and passes Count back when writing. Children reach the list one at a time
 * through SetProperty.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML
{
    // Conditional Formatting
    //
    // Supports 1.2-CT_ConditionalFormats
    internal class CT_ConditionalFormats : ISupportSetProperty
    {
        //
        // Default Value
        //
        internal const uint DefaultCount = 0;
        //
        // Construtor
        //
        public CT_ConditionalFormats()
        {
            // The list starts empty so SetProperty can append to it without a null check.
            this.ConditionalFormat = new List<CT_ConditionalFormat>();
        }
        //
        // Element: conditionalFormat    Maps to: ConditionalFormat
        //
        public List<CT_ConditionalFormat> ConditionalFormat { get; private set; }
        //
        // Attribute: count
        //
        public uint Count { get; set; }
        /// <summary>
        /// An absent count attribute leaves the out value at 0, and the value is never checked
        /// against how many children are later added.
        /// </summary>
        internal static void Read(XmlPartManagerBase partManager,
            out uint count)
        {
            // Initialize type optional members to their defaults
            count = 0;
            foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = av.AttributeName;

                // Attributes are matched by the name GetStrictQualifiedName returns, and any name
                // other than count falls to the default branch and is skipped.
                string lname = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
                switch (lname)
                {
                    // uint.Parse with the invariant culture turns "3" into 3, while "-1" or
                    // "4294967296" throws OverflowException and "abc" throws FormatException,
                    // which ends Read.
                    case "count":
                        {
                            // Count of rules that follow.
                            // Attribute maps to "xsd:unsignedInt title".
                            count = uint.Parse(av.Value, CultureInfo.InvariantCulture);
                            break;
                        }
                    default:
                        break;
                } // end of switch (lName)
            } // end of foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
        }

        /// <summary>
        /// Opens the element and writes count even when it is 0; the element is left open here, so
        /// its attributes must be written before any child content.
        /// </summary>
        internal static void Write(XmlPartManagerBase partManager, string elementName,
            uint count)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName);
            string attrVal = null, attrName = null;

            attrName = "count";
            attrVal = count.ToString(CultureInfo.InvariantCulture);
            partManager.XmlWriteManager.WriteAttribute(attrName, attrVal);
        }

        public void SetProperty(ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case ElementPropertyIds.ConditionalFormat:
                    {
                        // The as cast stores a value of another type as a null entry, and
                        // duplicates are appended in arrival order; other property ids are
                        // ignored.
                        ConditionalFormat.Add(value as CT_ConditionalFormat);
                        break;
                    }
            }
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
