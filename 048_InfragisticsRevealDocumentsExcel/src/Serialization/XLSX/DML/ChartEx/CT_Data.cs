#region Using directives

using System.Collections.Generic;
using System.Globalization;
using Infragistics.Documents.Excel;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.DML.ChartEx;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XLSX.ChartExPartManagers;


#endregion // Using directives

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
    /// <summary>
    /// Defines the CT_Data element.
    /// </summary>
    internal class CT_Data : ISupportSetProperty
    {
        #region constructors

        /// <summary>
        /// Initializes the CT_Data class.
        /// </summary>
        public CT_Data()
        {
            // Only the extension list is created. The dimensions stay null until read.
            this.ExtLst = new List<CT_Extension>();
        }

        #endregion // constructors

        #region properties

        /// <summary>
        /// Gets the ExtLst child element(s).
        /// </summary>
        public List<CT_Extension> ExtLst { get; private set; }

        #region Id

        /// <summary>
        /// Identifier of this data block. It is unsigned, so it cannot be negative.
        /// </summary>
        private uint idField;

        /// <summary>
        /// Gets or sets the id attribute value.
        /// </summary>
        public uint Id
        {
            get
            {
                return this.idField;
            }
            set
            {
                this.idField = value;
            }
        }

        #endregion // Id

        #region NumDim

        /// <summary>
        /// Gets or sets the NumDim child element.
        /// </summary>
        public CT_NumericDimension NumDim { get; set; }

        #endregion // NumDim

        #region StrDim

        /// <summary>
        /// Gets or sets the StrDim child element.
        /// </summary>
        public CT_StringDimension StrDim { get; set; }

        #endregion // StrDim

        #region StrDimColor

        /// <summary>
        /// Gets or sets the StrDimColor child element.
        /// </summary>
        public CT_StringDimension StrDimColor { get; set; }

        #endregion // StrDimColor

        #endregion // properties

        #region Read

        internal static void Read(
            XmlPartManagerBase partManager,
            out uint id)
        {
            // A missing id attribute gives 0.
            id = default(uint);

            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var qName = attribute.AttributeName;

                switch (qName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case NamespaceDefinitionDML_ChartEx.Attributes.id:
                        // Invariant parse. Text that is not a non-negative integer throws.
                        id = uint.Parse(attribute.Value, CultureInfo.InvariantCulture);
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
            uint id)
        {
            // Opens the data element. The caller writes its dimensions and closes it.
            partManager.XmlWriteManager.WriteStartElement(elementName, NamespaceDefinitionDML_ChartEx.NamespacePrefix);

            string attributeValue = null;
            string attributeName = null;

            // The id is always written, including 0.
            attributeName = NamespaceDefinitionDML_ChartEx.Attributes.id;
            attributeValue = id.ToString(CultureInfo.InvariantCulture);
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
            // Dimensions are single-valued, so each new one replaces the last. Extensions
            // accumulate.
            switch (propId)
            {
                case ElementPropertyIds.NumDim_of_CT_Data:
                    NumDim = value as CT_NumericDimension;
                    break;
                case ElementPropertyIds.StrDim_of_CT_Data:
                    StrDim = value as CT_StringDimension;
                    break;
                case ElementPropertyIds.ExtLst_List_CT_Extension:
                    ExtLst.Add(value as CT_Extension);
                    break;
                default:
                    break;
            }
        }

        #endregion // SetProperty

        #region ToString

        /// <summary>
        /// Returns the runtime type name for debugging output.
        /// </summary>
        public override string ToString()
        {
            var type = this.GetType();
            return type != null ? type.Name : base.ToString();
        }

        #endregion // ToString
    }
}
