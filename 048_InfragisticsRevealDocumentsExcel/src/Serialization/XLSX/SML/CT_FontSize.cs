/*
 * Carries a font size as a double between the val attribute of an element and a property. Parsing
 * and formatting both use the invariant culture, so the decimal separator is always a dot.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System.Globalization;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML
{
    internal class CT_FontSize
    {
        #region Constructor

        public CT_FontSize()
         { }

        #endregion Constructor

        #region Properties 

        #region Public Properties 

        public double Val { get; set; }

        #endregion Public Properties 

        #endregion Properties
 
        #region Methods
        #region Read

        internal static void Read( XmlPartManagerBase partManager, out double val )
        {
            // Zero stands for an absent val attribute, since the double here has no null state.
            val = 0;
            foreach ( AttributeValue attrValue in partManager.XmlReadManager.CurrentElementAttributes )
            {
                QualifiedNameInfo attrQualifiedName = attrValue.AttributeName;
                string attrStrictQualifiedName = attrQualifiedName.GetStrictQualifiedName(partManager.DocumentManager);
                switch ( attrStrictQualifiedName )
                {
                    case "val":
                        // Invariant parsing reads 10.5 as ten and a half even on machines whose
                        // culture uses a comma; text that is not a number makes double.Parse
                        // throw.
                        val = double.Parse( attrValue.Value, CultureInfo.InvariantCulture );
                        break;
                }
            }
        }

        #endregion // Read

        #region Write

        internal static void Write(XmlPartManagerBase partManager, string elementName, double val)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName);
            string attrStringValue = null;
            string attrName = null;
            attrName = "val";
            // The R format gives text that parses back to the same double, so 11 becomes 11 and
            // 10.5 becomes 10.5, with no rounding to a fixed number of digits.
            attrStringValue = val.ToString( "R", CultureInfo.InvariantCulture );
            partManager.XmlWriteManager.WriteAttribute(attrName, attrStringValue);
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

        #endregion Methods 

        #endregion // Instance Methods

    }
}
