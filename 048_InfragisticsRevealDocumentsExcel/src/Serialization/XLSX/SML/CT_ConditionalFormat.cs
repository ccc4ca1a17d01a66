using System;
using System.Globalization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML
{
    // Defines properties that the selection should have in order for the formatting to be
    // applied.
    //
    // Supports 1.2-CT_ConditionalFormat
    internal class CT_ConditionalFormat : ISupportSetProperty
    {
        //
        // Default Value
        //
        internal const ST_Type DefaultType = ST_Type.none;
        //
        // Default Value
        //
        internal const ST_Scope DefaultScope = ST_Scope.selection;
        //
        // Construtor
        //
        public CT_ConditionalFormat()
        {
        }
        //
        // Element: pivotAreas    Maps to: PivotAreas
        //
        public CT_PivotAreas PivotAreas { get; set; }
        //
        // Element: extLst    Maps to: ExtLst
        //
        public CT_ExtensionList ExtLst { get; set; }
        //
        // Attribute: scope
        //
        public ST_Scope Scope { get; set; }
        //
        // Attribute: type
        //
        public ST_Type Type { get; set; }
        //
        // Attribute: priority (Required)
        //
        public uint Priority { get; set; }
        /// <summary>
        /// scope defaults to selection and type to none, which match DefaultScope and DefaultType.
        /// priority defaults to 0 when it is absent.
        /// </summary>
        internal static void Read(XmlPartManagerBase partManager,
            out ST_Scope scope,
            out ST_Type type,
            out uint priority)
        {
            // Initialize type optional members to their defaults
            scope = ST_Scope.selection;
            type = ST_Type.none;
            priority = 0;
            foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = av.AttributeName;

                string lname = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
                switch (lname)
                {
                    case "scope":
                        {
                            // Flag indicating how formatting is selected amongst all the chart
                            // groups that are selected.
                            // Attribute maps to "CT_Scope title".
                            scope = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_Scope>(av.Value,
                                ST_Scope.selection);
                            break;
                        }
                    case "type":
                        {
                            // Indicates type of conditional format - all values or first
                            // row only.
                            // Attribute maps to "CT_Type title".
                            type = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_Type>(av.Value,
                                ST_Type.none);
                            break;
                        }
                    case "priority":
                        {
                            // Priority level of this rule against others - higher values
                            // will get their colors preferred.
                            // Attribute maps to "xsd:unsignedInt title".
                            priority = uint.Parse(av.Value, CultureInfo.InvariantCulture);
                            break;
                        }

                    default:
                        break;
                } // end of switch (lName)
            } // end of foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
        }

        /// <summary>
        /// Writes priority, scope and type in that order and always includes all three, even when
        /// scope and type are at their defaults. The element is left open for the pivotAreas and
        /// extLst children.
        /// </summary>
        internal static void Write(XmlPartManagerBase partManager, string elementName,
            uint priority, ST_Scope scope, ST_Type type)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName);
            string attrVal = null, attrName = null;

            attrName = "priority";
            attrVal = priority.ToString(CultureInfo.InvariantCulture);
            partManager.XmlWriteManager.WriteAttribute(attrName, attrVal);

            attrName = "scope";
            // The enum value is turned back into attribute text, so a value read through the
            // fallback is written out as that default.
            attrVal = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_Scope>(scope);
            partManager.XmlWriteManager.WriteAttribute(attrName, attrVal);

            attrName = "type";
            attrVal = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_Type>(type);
            partManager.XmlWriteManager.WriteAttribute(attrName, attrVal);
        }
        
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case ElementPropertyIds.Extlst:
                    {
                        ExtLst = value as CT_ExtensionList;
                        break;
                    }
                // Each pivotAreas child replaces any earlier one. If a second one appears, the
                // last one wins.
                case ElementPropertyIds.PivotAreas:
                    {
                        PivotAreas = value as CT_PivotAreas;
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
