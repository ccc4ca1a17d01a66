/*
 * Models one text data dimension of a chart: optional F and Nf formula children, any number of
 * string levels, and a type attribute. Reading pairs the static Read, which takes the type from
 * the current element, with SetProperty, which the deserializer calls once for each child. Writing
 * goes through the static Write, which opens the element and always emits type. Children and the
 * closing tag are left to the caller.
 */
#region Using directives

using System.Collections.Generic;
using Infragistics.Documents.Excel;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.DML.ChartEx;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XLSX.ChartExPartManagers;


#endregion // Using directives

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
    /// <summary>
    /// Defines the CT_StringDimension element.
    /// </summary>
    internal class CT_StringDimension : ISupportSetProperty
    {
        #region constructors

        /// <summary>
        /// Initializes the CT_StringDimension class.
        /// </summary>
        public CT_StringDimension()
        {
            // Created here so SetProperty can append levels without a null check. The private
            // setter keeps this the only list the instance holds.
            this.Lvl = new List<CT_StringLevel>();
        }

        #endregion // constructors

        #region properties

        #region F

        /// <summary>
        /// Gets or sets the F child element.
        /// </summary>
        public CT_Formula F { get; set; }

        #endregion // F

        #region Nf

        /// <summary>
        /// Gets or sets the Nf child element.
        /// </summary>
        public CT_Formula Nf { get; set; }

        #endregion // Nf

        #region Lvl

        /// <summary>
        /// Gets the Lvl child element(s).
        /// </summary>
        public List<CT_StringLevel> Lvl { get; private set; }

        #endregion // Lvl

        #region Type

        /// <summary>
        /// Backing field for Type. A new instance holds the enum's default value until Type is
        /// assigned.
        /// </summary>
        private ST_StringDimensionType typeField;

        /// <summary>
        /// Gets or sets the type attribute value.
        /// </summary>
        public ST_StringDimensionType Type
        {
            get
            {
                return this.typeField;
            }
            set
            {
                this.typeField = value;
            }
        }

        #endregion // Type

        #endregion // properties

        #region Read

        /// <summary>
        /// Reads only the type attribute of the current element and returns it through an out
        /// parameter instead of building an instance.
        /// </summary>
        internal static void Read(
            XmlPartManagerBase partManager,
            out ST_StringDimensionType type)
        {
            // Seeded with cat so an element that has no type attribute reads as cat.
            type = ST_StringDimensionType.cat;

            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var qName = attribute.AttributeName;

                // Names are compared after resolving to their qualified form. Any other attribute
                // is ignored, and a repeated type keeps the last value.
                switch (qName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case NamespaceDefinitionDML_ChartEx.Attributes.type:
                        type = XmlNamespaceDefinitionBase.ParseAttributeEnumValue(attribute.Value, ST_StringDimensionType.cat);
                        break;
                }
            }
        }

        #endregion // Read

        #region Write

        /// <summary>
        /// Writes the current element and its attributes.
        /// </summary>
        /// <param name="partManager"><see cref="XmlPartManagerBase"/> object.</param>
        internal static void Write(
            XmlPartManagerBase partManager,
            string elementName,
            ST_StringDimensionType type)
        {
            // The element is left open for the caller to add children and close it.
            partManager.XmlWriteManager.WriteStartElement(elementName, NamespaceDefinitionDML_ChartEx.NamespacePrefix);

            string attributeValue = null;
            string attributeName = null;

            // type is written unconditionally, so the value cat appears in the output too.
            attributeName = NamespaceDefinitionDML_ChartEx.Attributes.type;
            attributeValue = NamespaceDefinitionDML_ChartEx.GetEnumAttributeString(type);
            partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
        }

        #endregion // Write

        #region SetProperty

        /// <summary>
        /// Used during serialization to set properties on this instance
        /// </summary>
        /// <param name="propId"><see cref="ElementPropertyIds"/> value identifying the property to be set.</param>
        /// <param name="value">New value of the property.</param>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            // Each parsed child arrives in its own call. F and Nf replace any earlier value, while
            // levels accumulate in document order. An unknown id is ignored, and a value of
            // another type becomes null through the as cast.
            switch (propId)
            {
                case ElementPropertyIds.F_of_CT_StringDimension:
                    F = value as CT_Formula;
                    break;
                case ElementPropertyIds.Nf_of_CT_StringDimension:
                    Nf = value as CT_Formula;
                    break;
                case ElementPropertyIds.Lvl_List_of_CT_StringDimension_CT_StringLevel:
                    Lvl.Add(value as CT_StringLevel);
                    break;
                default:
                    break;
            }
        }

        #endregion // SetProperty

        #region ToString

        /// <summary>
        /// Gives the runtime type name for display in debuggers and logs.
        /// </summary>
        public override string ToString()
        {
            var type = this.GetType();
            return type != null ? type.Name : base.ToString();
        }

        #endregion // ToString
    }
}
