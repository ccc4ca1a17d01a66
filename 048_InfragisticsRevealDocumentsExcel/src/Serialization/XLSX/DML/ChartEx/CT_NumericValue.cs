/*
 * Holds a single numeric point: its index within the level and its double value. Read builds an
 * instance from the idx attribute, Write opens the point element and writes idx, and ToString
 * formats Value. Neither Read nor Write sets or emits Value.
 */
#region Using directives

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
    /// Defines the CT_NumericValue element.
    /// </summary>
    internal class CT_NumericValue
    {
        #region properties

        #region Idx

        /// <summary>
        /// Gets or sets the idx attribute value.
        /// </summary>
        public uint Idx { get; set; }

        #endregion // Idx

        #region Value

        /// <summary>
        /// Gets or sets the value attribute value.
        /// </summary>
        public double Value { get; set; }

        #endregion // Value

        #endregion // properties

        #region ToString
        /// <summary>
        /// Invariant culture fixes the decimal separator: 1.5 becomes "1.5" even where the current
        /// culture writes "1,5".
        /// </summary>
        public override string ToString()
        {
            return this.Value.ToString( CultureInfo.InvariantCulture );
        }

        #endregion // ToString

        #region Read
        /// <summary>
        /// Only Idx is filled here; Value keeps its default of 0 until it is assigned.
        /// </summary>
        internal static CT_NumericValue Read( XmlPartManagerBase partManager )
        {
            uint idx ;

            Read(partManager, out idx);

            return new CT_NumericValue { Idx = idx} ;
        }

        internal static void Read(
            XmlPartManagerBase partManager,
            out uint idx)
        {
            // A point with no idx attribute gets index 0.
            idx = 0;

            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var qName = attribute.AttributeName;

                switch ( qName.GetStrictQualifiedName( partManager.DocumentManager ) )
                {
                    case NamespaceDefinitionDML_ChartEx.Attributes.idx:
                        // Text that is not a non-negative whole number, such as "-1", makes
                        // uint.Parse throw.
                        idx = uint.Parse(attribute.Value);
                        break;
                }
            }
        }
        #endregion // Read

        #region Write
        /// <summary>
        /// Writes idx under the literal name "idx", then leaves the element open for the caller to
        /// add content and close it.
        /// </summary>
        internal static void Write(
             XmlPartManagerBase partManager,
             uint idx,
            string elementName)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, NamespaceDefinitionDML_ChartEx.NamespacePrefix);

            partManager.XmlWriteManager.WriteAttribute("idx", idx.ToString(CultureInfo.InvariantCulture));
        }
        #endregion // Write
    }
}
