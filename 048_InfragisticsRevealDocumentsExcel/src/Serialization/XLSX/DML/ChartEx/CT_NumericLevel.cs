/*
 * Represents one level of numeric points: a list of CT_NumericValue points plus ptCount,
 * formatCode and name attributes. The static Read returns the three attributes through out
 * parameters, SetProperty appends points as the deserializer meets them, and the static Write
 * opens the element and emits the attributes. Children and the end tag are left to the caller.
 * PtCount is stored as given and is not derived from Pt.Count, so whoever fills the level must
 * keep the two in step.
 */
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
    /// Defines the CT_NumericLevel element.
    /// </summary>
    internal class CT_NumericLevel : ISupportSetProperty
    {
        #region constructors

        /// <summary>
        /// Initializes the CT_NumericLevel class.
        /// </summary>
        public CT_NumericLevel()
        {
            // Created up front so SetProperty can add points at once. The private setter stops the
            // list from being replaced.
            this.Pt = new List<CT_NumericValue>();
        }

        #endregion // constructors

        #region properties

        #region Pt

        /// <summary>
        /// Gets the Pt child element(s).
        /// </summary>
        public List<CT_NumericValue> Pt { get; private set; }

        #endregion // Pt

        #region PtCount

        /// <summary>
        /// Set separately from Pt; adding or removing points does not change this count.
        /// </summary>
        private uint ptCountField;

        /// <summary>
        /// Gets or sets the ptCount attribute value.
        /// </summary>
        public uint PtCount
        {
            get
            {
                return this.ptCountField;
            }
            set
            {
                this.ptCountField = value;
            }
        }

        #endregion // PtCount

        #region FormatCode

        private string formatCodeField;

        /// <summary>
        /// Gets or sets the formatCode attribute value.
        /// </summary>
        public string FormatCode
        {
            get
            {
                return this.formatCodeField;
            }
            set
            {
                this.formatCodeField = value;
            }
        }

        #endregion // FormatCode

        #region Name

        private string nameField;

        /// <summary>
        /// Gets or sets the name attribute value.
        /// </summary>
        public string Name
        {
            get
            {
                return this.nameField;
            }
            set
            {
                this.nameField = value;
            }
        }

        #endregion // Name

        #endregion // properties

        #region Read

        /// <summary>
        /// Call while the level element is current. A missing ptCount reads as 0, and a missing
        /// formatCode or name reads as null.
        /// </summary>
        internal static void Read(
            XmlPartManagerBase partManager,
            out uint ptCount,
            out string formatCode,
            out string name)
        {
            ptCount = 0 ;
            formatCode = null;
            name = null;

            // If an attribute repeats, the last occurrence wins; unmatched attributes are skipped.
            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var qName = attribute.AttributeName;

                switch (qName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case NamespaceDefinitionDML_ChartEx.Attributes.ptCount:
                        // Invariant parsing turns "12" into 12 under any culture. Negative,
                        // non-numeric or too-large text such as "-1" or "4294967296" makes
                        // uint.Parse throw instead of leaving 0.
                        ptCount = uint.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;
                    case NamespaceDefinitionDML_ChartEx.Attributes.formatCode:
                        formatCode = attribute.Value;
                        break;
                    case NamespaceDefinitionDML_ChartEx.Attributes.name:
                        name = attribute.Value;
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
            string formatCode,
            string name,
            uint ptCount)
        {
            // The element is left open for the caller to add points and close it.
            partManager.XmlWriteManager.WriteStartElement(elementName, NamespaceDefinitionDML_ChartEx.NamespacePrefix);

            string attributeValue = null;
            string attributeName = null;

            // formatCode and name are optional and skipped when null, but ptCount is always
            // written. For example, formatCode "General", name null and ptCount 3 produce a
            // formatCode attribute followed by ptCount="3".
            if (formatCode != null)
            {
                attributeName = NamespaceDefinitionDML_ChartEx.Attributes.formatCode;
                attributeValue = formatCode;
                partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
            }

            if (name != null)
            {
                attributeName = NamespaceDefinitionDML_ChartEx.Attributes.name;
                attributeValue = name;
                partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
            }

            attributeName = NamespaceDefinitionDML_ChartEx.Attributes.ptCount;
            // Invariant formatting writes plain digits, with no group separators, under any
            // culture.
            attributeValue = ptCount.ToString(CultureInfo.InvariantCulture);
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
            // Points are appended in the order they arrive. Unknown ids are ignored, and a value
            // that is not a CT_NumericValue is added as null.
            switch (propId)
            {
                case ElementPropertyIds.Pt_List_of_CT_NumericLevel_CT_NumericValue:
                    Pt.Add(value as CT_NumericValue);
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
