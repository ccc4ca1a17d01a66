using System;

using System.Xml.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
    /// <summary>
    /// Serialized Number Format for Tick Labels
    /// </summary>
    internal class CT_NumberFormat
    {
        /// <summary>
        /// Format code compatible with Excel 12.0
        /// </summary>
        private string formatCodeField;

        /// <summary>
        /// Create labels based on either source data or the format code.
        /// </summary>
        private bool? sourceLinkedField;

        /// <summary>
        /// Gets or sets the FormatCode property.
        /// <para>Attribute qualified name formatCode</para>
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

        /// <summary>
        /// Gets or sets the SourceLinked property.
        /// <para>Attribute qualified name sourceLinked</para>
        /// </summary>
        public bool? SourceLinked
        {
            get
            {
                return this.sourceLinkedField;
            }
            set
            {
                this.sourceLinkedField = value;
            }
        }

        #region Infragistics Code

        #region Read

        /// <summary>
        /// Both outputs stay null when their attribute is absent, which lets Write reproduce
        /// exactly the attributes that were present.
        /// </summary>
        internal static void Read(XmlPartManagerBase partManager,
            out string formatCode,
            out bool? sourceLinked)
        {
            formatCode = null;
            sourceLinked = null;

            // first read all the attributes
            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo qualifiedName = attribute.AttributeName;
                string attributeName = qualifiedName.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeName)
                {
                    case "formatCode":
                        // The format code is kept verbatim with no validation or trimming.
                        formatCode = attribute.Value;
                        break;

                    case "sourceLinked":
                        sourceLinked = ST_OnOff.ParseBool(attribute.Value);
                        break;
                }
            }
        }

        #endregion Read

        #region Write

        /// <summary>
        /// Parameter order differs from Read: sourceLinked comes before formatCode here, matching
        /// the attribute order written.
        /// </summary>
        internal static void Write(XmlPartManagerBase partManager,
            string elementName,
            bool? sourceLinked,
            string formatCode)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, "cx");

            string attribute = null;
            string elementOrAttributeName = null;

            // write the attributes
            if (sourceLinked.HasValue)
            {
                elementOrAttributeName = "sourceLinked";
                attribute = ST_OnOff.ToString(sourceLinked.Value);
                partManager.XmlWriteManager.WriteAttribute(elementOrAttributeName, attribute);
            }

            // An empty string is still written as an empty formatCode attribute; only null
            // suppresses it.
            if (formatCode != null)
            {
                elementOrAttributeName = "formatCode";
                attribute = formatCode;
                partManager.XmlWriteManager.WriteAttribute(elementOrAttributeName, attribute);
            }

        }
        #endregion // Write

        #region ToString
        /// <summary>
        /// Returns a string that represents the current object.
        /// </summary>
        /// <returns>
        /// A string that represents the current object.
        /// </returns>
        public override string ToString()
        {
            Type type = this.GetType();
            return type != null ? type.Name : base.ToString();
        }
        #endregion // ToString

        #endregion Infragistics Code
    }
}
