using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML
{
    // Represents the Logical View defined by Reference.  This is used to identify all
    // items in a PivotTable that meet the given criteria.
    //
    // Supports 1.2-CT_PivotAreaReference
    internal class CT_PivotAreaReference : ISupportSetProperty
    {
        /// <summary>
        /// These constants record the schema default for each attribute. Read sets its own starting
        /// values and does not use them.
        /// </summary>
        internal const bool DefaultVarPSubtotal = false;
        internal const bool DefaultVarSubtotal = false;
        internal const bool DefaultStdDevPSubtotal = false;
        internal const bool DefaultStdDevSubtotal = false;
        internal const bool DefaultCountSubtotal = false;
        internal const bool DefaultProductSubtotal = false;
        internal const bool DefaultMinSubtotal = false;
        internal const bool DefaultMaxSubtotal = false;
        internal const bool DefaultAvgSubtotal = false;
        internal const bool DefaultCountASubtotal = false;
        internal const bool DefaultSumSubtotal = false;
        internal const bool DefaultDefaultSubtotal = false;
        internal const bool DefaultRelative = false;
        internal const bool DefaultByPosition = false;
        internal const bool DefaultSelected = true;
        //
        // Construtor
        //
        public CT_PivotAreaReference()
        {
            // The list starts empty so that SetProperty can append each x child as it is read. The
            // property has no public setter, so the list is never replaced, only filled.
            this.X = new List<CT_Index>();
        }
        //
        // Element: x    Maps to: X
        //
        public List<CT_Index> X { get; private set; }
        //
        // Element: extLst    Maps to: ExtLst
        //
        public CT_ExtensionList ExtLst { get; set; }
        //
        // Attribute: field (Required)
        //
        public uint? Field { get; set; }
        //
        // Attribute: count
        //
        public uint Count { get; set; }
        //
        // Attribute: selected
        //
        public bool Selected { get; set; }
        //
        // Attribute: byPosition
        //
        public bool ByPosition { get; set; }
        //
        // Attribute: relative
        //
        public bool Relative { get; set; }
        //
        // Attribute: defaultSubtotal
        //
        public bool DefaultSubtotal { get; set; }
        //
        // Attribute: sumSubtotal
        //
        public bool SumSubtotal { get; set; }
        //
        // Attribute: countASubtotal
        //
        public bool CountASubtotal { get; set; }
        //
        // Attribute: avgSubtotal
        //
        public bool AvgSubtotal { get; set; }
        //
        // Attribute: maxSubtotal
        //
        public bool MaxSubtotal { get; set; }
        //
        // Attribute: minSubtotal
        //
        public bool MinSubtotal { get; set; }
        //
        // Attribute: productSubtotal
        //
        public bool ProductSubtotal { get; set; }
        //
        // Attribute: countSubtotal
        //
        public bool CountSubtotal { get; set; }
        //
        // Attribute: stdDevSubtotal
        //
        public bool StdDevSubtotal { get; set; }
        //
        // Attribute: stdDevPSubtotal
        //
        public bool StdDevPSubtotal { get; set; }
        //
        // Attribute: varSubtotal
        //
        public bool VarSubtotal { get; set; }
        //
        // Attribute: varPSubtotal
        //
        public bool VarPSubtotal { get; set; }
        /// <summary>
        /// Reads the attributes of the current reference element into out values. Selected starts
        /// true, every other flag starts false, count starts 0 and field starts null, so an attribute that is absent keeps that
        /// starting value. Read does not compare count with the number of x children.
        /// </summary>
        internal static void Read(XmlPartManagerBase partManager,
            out uint? field,
            out uint count,
            out bool selected,
            out bool byPosition,
            out bool relative,
            out bool defaultSubtotal,
            out bool sumSubtotal,
            out bool countASubtotal,
            out bool avgSubtotal,
            out bool maxSubtotal,
            out bool minSubtotal,
            out bool productSubtotal,
            out bool countSubtotal,
            out bool stdDevSubtotal,
            out bool stdDevPSubtotal,
            out bool varSubtotal,
            out bool varPSubtotal)
        {
            // Initialize type optional members to their defaults
            field = null;
            // count falls back to 0 here, the same as a reference with no counted items.
            count = 0;
            // selected starts true here, matching DefaultSelected. An element with no
            // selected attribute reads back as true.
            selected = true;
            byPosition = false;
            relative = false;
            defaultSubtotal = false;
            sumSubtotal = false;
            countASubtotal = false;
            avgSubtotal = false;
            maxSubtotal = false;
            minSubtotal = false;
            productSubtotal = false;
            countSubtotal = false;
            stdDevSubtotal = false;
            stdDevPSubtotal = false;
            varSubtotal = false;
            varPSubtotal = false;
            // Attributes are matched by their strict qualified name. An attribute with an unknown
            // name, or one from another namespace that does not resolve to a listed name, falls to
            // the default case and is ignored.
            foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = av.AttributeName;

                string lname = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
                switch (lname)
                {
                    // field stays null when this attribute is missing. Write then leaves it out,
                    // so a missing field is kept as missing rather than turned into 0.
                    case "field":
                        {
                            // Refer to field containing values to subtotal.  The
                            // field shall be limited to those used for rows or columns
                            // Attribute maps to "uint title".
                            field = uint.Parse(av.Value, CultureInfo.InvariantCulture);
                            break;
                        }
                    // A value that is not a plain unsigned decimal, such as "-1", "1.5" or a
                    // number above 4294967295, makes uint.Parse throw. The exception leaves Read,
                    // and the attributes that follow are not processed.
                    case "count":
                        {
                            // Count unique instances in logical view.  This is used to
                            // generate the unique key from shared items.
                            // Attribute maps to "xsd:unsignedInt title".
                            count = uint.Parse(av.Value, CultureInfo.InvariantCulture);
                            break;
                        }
                    // The flag values are parsed by ST_OnOff.ParseBool, so they follow its rules
                    // for on/off text rather than bool.Parse.
                    case "selected":
                        {
                            // Used to determine which items are selected/deselected.
                            // Attribute maps to "xsd:boolean title".
                            selected = ST_OnOff.ParseBool(av.Value);
                            break;
                        }
                    case "byPosition":
                        {
                            // Flag that explains if areas selected by position.
                            // Attribute maps to "xsd:boolean title".
                            byPosition = ST_OnOff.ParseBool(av.Value);
                            break;
                        }
                    case "relative":
                        {
                            // Indicates if selected by offset.
                            // Attribute maps to "xsd:boolean title".
                            relative = ST_OnOff.ParseBool(av.Value);
                            break;
                        }
                    case "defaultSubtotal":
                        {
                            // Flag indicating if default subtotal function was included
                            // as selected.
                            // Attribute maps to "xsd:boolean title".
                            defaultSubtotal = ST_OnOff.ParseBool(av.Value);
                            break;
                        }
                    case "sumSubtotal":
                        {
                            // Flag indicating if selection is for sum of this logical
                            // view.
                            // Attribute maps to "xsd:boolean title".
                            sumSubtotal = ST_OnOff.ParseBool(av.Value);
                            break;
                        }
                    case "countASubtotal":
                        {
                            // Flag indicating if selection is for count of non blank
                            // values.
                            // Attribute maps to "xsd:boolean title".
                            countASubtotal = ST_OnOff.ParseBool(av.Value);
                            break;
                        }
                    case "avgSubtotal":
                        {
                            // Flag indicating if selection is for average of values.
                            // Attribute maps to "xsd:boolean title".
                            avgSubtotal = ST_OnOff.ParseBool(av.Value);
                            break;
                        }
                    case "maxSubtotal":
                        {
                            // Flag indicating if selection is for max value.
                            // Attribute maps to "xsd:boolean title".
                            maxSubtotal = ST_OnOff.ParseBool(av.Value);
                            break;
                        }
                    case "minSubtotal":
                        {
                            // Flag indicating if selection is for min value.
                            // Attribute maps to "xsd:boolean title".
                            minSubtotal = ST_OnOff.ParseBool(av.Value);
                            break;
                        }
                    case "productSubtotal":
                        {
                            // Flag indicating if selection is for product of values.
                            // Attribute maps to "xsd:boolean title".
                            productSubtotal = ST_OnOff.ParseBool(av.Value);
                            break;
                        }
                    case "countSubtotal":
                        {
                            // Flag indicating if selection is for count of values.
                            // Attribute maps to "xsd:boolean title".
                            countSubtotal = ST_OnOff.ParseBool(av.Value);
                            break;
                        }
                    case "stdDevSubtotal":
                        {
                            // Flag indicating if selection is for stdDev value.
                            // Attribute maps to "xsd:boolean title".
                            stdDevSubtotal = ST_OnOff.ParseBool(av.Value);
                            break;
                        }
                    case "stdDevPSubtotal":
                        {
                            // Flag indicating if selection is for stdDevp value.
                            // Attribute maps to "xsd:boolean title".
                            stdDevPSubtotal = ST_OnOff.ParseBool(av.Value);
                            break;
                        }
                    case "varSubtotal":
                        {
                            // Flag indicating if selection is for var value.
                            // Attribute maps to "xsd:boolean title".
                            varSubtotal = ST_OnOff.ParseBool(av.Value);
                            break;
                        }
                    case "varPSubtotal":
                        {
                            // Flag indicating if selection is for varp value.
                            // Attribute maps to "xsd:boolean title".
                            varPSubtotal = ST_OnOff.ParseBool(av.Value);
                            break;
                        }
                    // Unknown attributes are skipped without an error, so extension attributes do
                    // not stop the read.
                    default:
                        break;
                } // end of switch (lName)
            } // end of foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
        }

        /// <summary>
        /// Starts the element and writes its attributes, but does not end the element. The caller
        /// writes the x and extLst children after this call and then closes the element. The
        /// parameters are in alphabetical order, not the order Read uses, so callers must pass them
        /// by position with care.
        /// </summary>
        internal static void Write(XmlPartManagerBase partManager, string elementName,
            uint? field,
            bool avgSubtotal,
            bool byPosition,
            uint count,
            bool countASubtotal,
            bool countSubtotal,
            bool defaultSubtotal,
            bool maxSubtotal,
            bool minSubtotal,
            bool productSubtotal,
            bool relative,
            bool selected,
            bool stdDevPSubtotal,
            bool stdDevSubtotal,
            bool sumSubtotal,
            bool varPSubtotal,
            bool varSubtotal)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName);
            string attrVal = null, attrName = null;

            // field is the only optional attribute that is written. A null field writes nothing,
            // and 7 writes field="7".
            if (field != null)
            {
                attrName = "field";
                attrVal = ((uint)field).ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrVal);
            }

            // Every flag is written even when it equals its default, so the output always carries
            // the full set of attributes. They are written in alphabetical order.
            attrName = "avgSubtotal";
            attrVal = ST_OnOff.ToString(avgSubtotal);
            partManager.XmlWriteManager.WriteAttribute(attrName, attrVal);

            attrName = "byPosition";
            attrVal = ST_OnOff.ToString(byPosition);
            partManager.XmlWriteManager.WriteAttribute(attrName, attrVal);

            // count is written as it is stored and is not worked out from X.Count. The caller must
            // keep the two consistent.
            attrName = "count";
            attrVal = count.ToString(CultureInfo.InvariantCulture);
            partManager.XmlWriteManager.WriteAttribute(attrName, attrVal);

            attrName = "countASubtotal";
            attrVal = ST_OnOff.ToString(countASubtotal);
            partManager.XmlWriteManager.WriteAttribute(attrName, attrVal);

            attrName = "countSubtotal";
            attrVal = ST_OnOff.ToString(countSubtotal);
            partManager.XmlWriteManager.WriteAttribute(attrName, attrVal);

            attrName = "defaultSubtotal";
            attrVal = ST_OnOff.ToString(defaultSubtotal);
            partManager.XmlWriteManager.WriteAttribute(attrName, attrVal);

            attrName = "maxSubtotal";
            attrVal = ST_OnOff.ToString(maxSubtotal);
            partManager.XmlWriteManager.WriteAttribute(attrName, attrVal);

            attrName = "minSubtotal";
            attrVal = ST_OnOff.ToString(minSubtotal);
            partManager.XmlWriteManager.WriteAttribute(attrName, attrVal);

            attrName = "productSubtotal";
            attrVal = ST_OnOff.ToString(productSubtotal);
            partManager.XmlWriteManager.WriteAttribute(attrName, attrVal);

            attrName = "relative";
            attrVal = ST_OnOff.ToString(relative);
            partManager.XmlWriteManager.WriteAttribute(attrName, attrVal);

            attrName = "selected";
            attrVal = ST_OnOff.ToString(selected);
            partManager.XmlWriteManager.WriteAttribute(attrName, attrVal);

            attrName = "stdDevPSubtotal";
            attrVal = ST_OnOff.ToString(stdDevPSubtotal);
            partManager.XmlWriteManager.WriteAttribute(attrName, attrVal);

            attrName = "stdDevSubtotal";
            attrVal = ST_OnOff.ToString(stdDevSubtotal);
            partManager.XmlWriteManager.WriteAttribute(attrName, attrVal);

            attrName = "sumSubtotal";
            attrVal = ST_OnOff.ToString(sumSubtotal);
            partManager.XmlWriteManager.WriteAttribute(attrName, attrVal);

            attrName = "varPSubtotal";
            attrVal = ST_OnOff.ToString(varPSubtotal);
            partManager.XmlWriteManager.WriteAttribute(attrName, attrVal);

            attrName = "varSubtotal";
            attrVal = ST_OnOff.ToString(varSubtotal);
            partManager.XmlWriteManager.WriteAttribute(attrName, attrVal);
        }
        
        /// <summary>
        /// The reader calls this once for each child element. A value of the wrong type becomes
        /// null through the as cast, and that null is stored or appended rather than rejected.
        /// </summary>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case ElementPropertyIds.Extlst:
                    {
                        ExtLst = value as CT_ExtensionList;
                        break;
                    }
                // Each x child is appended, so the list keeps the document order of the indexes.
                case ElementPropertyIds.X:
                    {
                        X.Add(value as CT_Index);
                        break;
                    }
            }
        }

        /// <summary>
        /// Returns only the type name, for debugging. None of the property values appear in it.
        /// </summary>
        public override string ToString()
        {
            Type t = this.GetType();

            if (t != null)
                return t.Name;

            return base.ToString();
        }
    }
}
