using System;
using System.Globalization;
using Infragistics.Reveal.Documents.Excel.Charts;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.Utilities;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.Chart;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.Drawings;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.Drawings.DrawingML;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.Utilities;
using Infragistics.Reveal.Documents.OfficeOpenXml.Drawings;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
    #region CT_NumVal
    internal class CT_NumVal : ISupportSetProperty
    {
        /// <remarks/>
        public string V { get; set; }

        /// <remarks/>
        public uint Idx { get; set; }

        /// <remarks/>
        public string FormatCode { get; set; }

        #region Read and Write methods

        internal static void Read(XmlPartManagerBase partManager, out uint idx, out string formatCode)
        {
            idx = 0;
            formatCode = null;

            foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = attributeValue.AttributeName;

                string strictQualifiedName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

                switch (strictQualifiedName)
                {
                    case "idx":
                        idx = uint.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
                        break;
                    case "formatCode":
                        formatCode = attributeValue.Value;
                        break;
                }
            }

        }

        internal static void Write(XmlPartManagerBase partManager, string elementName, string formatCode, uint idx)
        {
            // Start number value element
            partManager.XmlWriteManager.WriteStartElement(elementName, "c");

            string attributeValue;
            string attributeName = null;

            // String formatCode attribute
            if (formatCode != null)
            {
                attributeName = "formatCode";
                attributeValue = formatCode;
                partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
            }

            // UInt idx attribute
            attributeName = "idx";
            attributeValue = idx.ToString(CultureInfo.InvariantCulture);
            partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);

        }



        #endregion

        #region ISupportSetProperty Members
        /// <remarks/>
        public void SetProperty(ElementPropertyIds propId, object value) {
            switch (propId) {
                case ElementPropertyIds.v:
                    this.V = value as string;
                    break;
            }
        }
        #endregion

        #region ToString Method
        /// <remarks/>
        public override string ToString() {
            Type op = this.GetType();

            return (op != null) ? op.Name : base.ToString();
        }
        #endregion

    }
    #endregion
}
