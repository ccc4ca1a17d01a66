/*
 * Holds a single text point: its index within the level and its string. Only writing is provided:
 * Write opens the point element and writes idx, leaving any content and the end tag to the caller.
 * ToString returns the text itself.
 */
#region Using directives

using Infragistics.Documents.Excel;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.DML.ChartEx;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XLSX.ChartExPartManagers;
using System.Globalization;

#endregion // Using directives

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
    /// <summary>
    /// Defines the CT_StringValue element.
    /// </summary>
    internal class CT_StringValue
    {
        #region properties

        #region Idx

        private uint idxField;

        /// <summary>
        /// Gets or sets the idx attribute value.
        /// </summary>
        public uint Idx
        {
            get
            {
                return this.idxField;
            }
            set
            {
                this.idxField = value;
            }
        }

        #endregion // Idx

        #region Value

        private string valueField;

        /// <summary>
        /// Gets or sets the value attribute value.
        /// </summary>
        public string Value
        {
            get
            {
                return this.valueField;
            }
            set
            {
                this.valueField = value;
            }
        }

        #endregion // Value

        #endregion // properties

        #region Write

        /// <summary>
        /// Writes a value element.
        /// </summary>
        /// <param name="partManager"><see cref="XmlPartManagerBase"/> object.</param>
        internal static void Write(
             XmlPartManagerBase partManager,
             uint idx,
            string elementName)
        {
            // Opens the element with the ChartEx namespace prefix and leaves it open after the
            // attribute.
            partManager.XmlWriteManager.WriteStartElement(elementName, NamespaceDefinitionDML_ChartEx.NamespacePrefix);

            // The attribute is named with the literal "idx", and the index is formatted
            // invariantly, so 7 is written as "7".
            partManager.XmlWriteManager.WriteAttribute("idx", idx.ToString(CultureInfo.InvariantCulture));
        }

        #endregion // Write

        #region ToString
        /// <summary>
        /// Returns Value as it is, so a point whose text was never set gives null instead of an
        /// empty string.
        /// </summary>
        public override string ToString()
        {
            return this.Value;
        }
        #endregion // ToString
    }
}
