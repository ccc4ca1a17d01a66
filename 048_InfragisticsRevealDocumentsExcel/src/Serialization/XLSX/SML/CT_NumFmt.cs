/*
 * Represents a number format entry that pairs a numeric id with an optional format code string.
 * Static Read and Write move it between the element's attributes and plain values.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System.Globalization;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML
{
    internal class CT_NumFmt
    {
        #region Members
        #endregion Members

        #region Constructor

		public CT_NumFmt()
		{
		}

        #endregion Constructor
 
 
        #region Properties
 

        #region Public Properties 

        public uint NumFmtId { get; set; }

        public string FormatCode { get; set; }

        #endregion Public Properties 

        #endregion Properties

        #region Methods

        internal static void Read(XmlPartManagerBase partManager, 
            out uint numFmtId,
            out string formatCode)
        {
            // An absent numFmtId leaves 0 and an absent formatCode leaves null.
            numFmtId = 0;
            formatCode = null;

            foreach (AttributeValue attrValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attrQualifiedName = attrValue.AttributeName;
                string attrStrictQualifiedName = attrQualifiedName.GetStrictQualifiedName(partManager.DocumentManager);
                switch (attrStrictQualifiedName)
                {
                    case "numFmtId":
                        // Parsed as an unsigned integer with the invariant culture, so a negative
                        // value such as -1 throws OverflowException instead of wrapping.
                        numFmtId = uint.Parse( attrValue.Value, CultureInfo.InvariantCulture );
                        break; 
                    case "formatCode":
                        // The format code is kept as the raw attribute text; nothing here checks
                        // or interprets it.
                        formatCode = attrValue.Value;
                        break;
                }
            }
        }

        #region Write

        /// <summary>
        /// Parameters come in the order formatCode then numFmtId, the reverse of Read's outputs.
        /// formatCode is written first and only when non-null; numFmtId follows on every call, so
        /// an id of 0 is still written as 0.
        /// </summary>
        internal static void Write(XmlPartManagerBase partManager, 
            string elementName, 
            string formatCode,
			uint numFmtId)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName);
            string attrStringValue = null;
            string attrName = null;

            if (formatCode != null)
            {
                attrName = "formatCode";
                attrStringValue = formatCode;
                partManager.XmlWriteManager.WriteAttribute(attrName, attrStringValue);
            }

			attrName = "numFmtId";
			attrStringValue = numFmtId.ToString( CultureInfo.InvariantCulture );
			partManager.XmlWriteManager.WriteAttribute( attrName, attrStringValue );

        }

        #endregion // Write

        #region Instance Methods

        #region Public Methods 

        public override string ToString()
        {
            var type = this.GetType();
            return type != null ? type.Name : base.ToString();
        }

        #endregion Public Methods 

        #endregion // Instance Methods

        #endregion Methods
    }
}
