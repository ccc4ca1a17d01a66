using System;
using System.Globalization;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.Utilities;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
    #region CT_SecondPieSize

    internal class CT_SecondPieSize
    {
        // The default value for the val.
        internal const ushort DefaultVal = 75;
        
        /// <remarks/>
        public ushort Val { get; set; }

        #region Read and Write methods

        internal static void Read(XmlPartManagerBase partManager, out ushort val)
        {
            val = 0;

            foreach (var attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attributeName = attributeValue.AttributeName;

                var strictQualifiedName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

                switch (strictQualifiedName)
                {
                    case "val":
                        val = ushort.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
                        break;
                }
            }
        }

        internal static void Write(XmlPartManagerBase partManager, string elementName, ushort val)
        {
            // Start element
            partManager.XmlWriteManager.WriteStartElement(elementName, "c");

            string attributeValue;
            string attributeName = null;

            // ushort val attribute
            attributeName = "val";
            attributeValue = val.ToString(CultureInfo.InvariantCulture);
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
