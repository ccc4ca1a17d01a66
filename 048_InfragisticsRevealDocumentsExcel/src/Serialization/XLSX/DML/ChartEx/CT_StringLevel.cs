/*
 * Represents one level of text points: an optional list of CT_StringValue points plus ptCount and
 * name attributes. The static Read returns the attributes through out parameters, SetProperty adds
 * points as they are parsed, and Write opens the element, writes name when present and ptCount
 * always, and leaves children and the end tag to the caller. Unlike the numeric level, Pt starts
 * as null and is created on the first added point, so code reading Pt must allow for a level with
 * no points.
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
    /// Defines the CT_StringLevel element.
    /// </summary>
    internal class CT_StringLevel : ISupportSetProperty
    {
        #region constructors

        /// <summary>
        /// Pt is not created here. It is created when the first point is added, unless a list was assigned before.
        /// </summary>
        public CT_StringLevel()
        {
        }

        #endregion // constructors

        #region properties

        #region Pt

        /// <summary>
        /// Null for a level that received no points and had no list assigned.
        /// </summary>
        private List<CT_StringValue> ptField;

        /// <summary>
        /// Gets or sets the Pt child element(s).
        /// </summary>
        public List<CT_StringValue> Pt
        {
            get
            {
                return this.ptField;
            }
            set
            {
                this.ptField = value;
            }
        }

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
        /// Call while the level element is current; the values come back through out parameters.
        /// </summary>
        internal static void Read(
            XmlPartManagerBase partManager,
            out uint ptCount,
            out string name)
        {
            // A missing ptCount reads as 0 and a missing name as null.
            ptCount = default(uint);
            name = null;

            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var qName = attribute.AttributeName;

                switch (qName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case NamespaceDefinitionDML_ChartEx.Attributes.ptCount:
                        // Invariant parsing turns "5" into 5 under any culture. Negative or
                        // non-numeric text makes uint.Parse throw.
                        ptCount = uint.Parse(attribute.Value, CultureInfo.InvariantCulture);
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
            string name,
            uint ptCount)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, NamespaceDefinitionDML_ChartEx.NamespacePrefix);

            string attributeValue = null;
            string attributeName = null;

            // name is optional and skipped when null. For example, name null and ptCount 2 write
            // only ptCount="2".
            if (name != null)
            {
                attributeName = NamespaceDefinitionDML_ChartEx.Attributes.name;
                attributeValue = name;
                partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
            }

            // ptCount is always written, in invariant digits, after any name.
            attributeName = NamespaceDefinitionDML_ChartEx.Attributes.ptCount;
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
            switch (propId)
            {
                case ElementPropertyIds.Pt_List_of_CT_StringLevel_CT_StringValue:
                    // Creates the list on the first point, so a level keeps any list assigned
                    // earlier and appends to it. A value that is not a CT_StringValue is added as
                    // null.
                    if (Pt == null)
                        Pt = new List<CT_StringValue>();
                    Pt.Add(value as CT_StringValue);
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
