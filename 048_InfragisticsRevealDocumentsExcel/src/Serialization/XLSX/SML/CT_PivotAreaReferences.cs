/*
 * Models a list of pivot area references as a count attribute plus the CT_PivotAreaReference
 * children added through SetProperty. Read fills only an out count from the current element's
 * attributes, and Write emits only the start element with count. Copying values to and from the
 * Count property is left to the caller. Count and the list are kept separately and never compared
 * here.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML
{
    // List of references defining the selected area.
    //
    // Supports 1.2-CT_PivotAreaReferences
    internal class CT_PivotAreaReferences : ISupportSetProperty
    {
        //
        // Construtor
        //
        public CT_PivotAreaReferences()
        {
            // Starting with an empty list lets SetProperty append each reference as it arrives.
            this.Reference = new List<CT_PivotAreaReference>();
        }
        //
        // Element: reference    Maps to: Reference
        //
        public List<CT_PivotAreaReference> Reference { get; private set; }
        //
        // Attribute: count
        //
        public uint Count { get; set; }
        /// <summary>
        /// count defaults to 0 when the attribute is absent, and unknown attributes are skipped by
        /// the default branch.
        /// </summary>
        internal static void Read(XmlPartManagerBase partManager,
            out uint count)
        {
            // Initialize type optional members to their defaults
            count = 0;
            foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = av.AttributeName;

                string lname = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
                switch (lname)
                {
                    // A value such as "2" parses to 2, while a negative, too large or non-numeric
                    // value throws from uint.Parse.
                    case "count":
                        {
                            // Count of reference items.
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
        /// count is always written, even when 0, and the element stays open for later content.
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
                case ElementPropertyIds.Reference:
                    {
                        // Any value that is not a CT_PivotAreaReference is stored as null, and
                        // other property ids change nothing.
                        Reference.Add(value as CT_PivotAreaReference);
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
