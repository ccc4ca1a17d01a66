using System;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.Utilities;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
    #region CT_OfPieType

    internal class CT_OfPieType
    {
        // The default value for the val.
        internal const ST_OfPieType DefaultVal = ST_OfPieType.pie;
        
        /// <remarks/>
        public ST_OfPieType Val { get; set; }

        #region Read and Write methods

        internal static void Read(XmlPartManagerBase partManager, out ST_OfPieType val)
        {
            val = ST_OfPieType.pie;

            foreach (var attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attributeName = attributeValue.AttributeName;

                var strictQualifiedName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

                switch (strictQualifiedName)
                {
                    case "val":
                        val = XmlNamespaceDefinitionBase.ParseAttributeEnumValue(attributeValue.Value, ST_OfPieType.pie);
                        break;
                }
            }
        }

        internal static void Write(XmlPartManagerBase partManager, string elementName, ST_OfPieType val)
        {
            // Start element
            partManager.XmlWriteManager.WriteStartElement(elementName, "c");

            string attributeValue;
            string attributeName = null;

            // ST_OfPieType val attribute
            attributeName = "val";
            attributeValue = XmlNamespaceDefinitionBase.GetEnumAttributeString(val);
            partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);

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
