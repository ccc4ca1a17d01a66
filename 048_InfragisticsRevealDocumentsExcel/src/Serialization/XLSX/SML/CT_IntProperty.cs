/*
 * Carries an integer between the val attribute of an element and a property. CT_Font uses it for
 * charset and family. Both directions use the invariant culture.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System.Globalization;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML
{
    internal class CT_IntProperty
    {

        #region Members

        #endregion Members

        #region Constructor

        public CT_IntProperty()
         { }

        #endregion Constructor

        #region Properties 

        #region Public Properties 
        public int Val { get; set; }
        #endregion Public Properties 

        #endregion Properties
 
        #region Methods
       
        #region Read
        internal static void Read(XmlPartManagerBase partManager,
            out int val)
        {
            // Zero is also the result for an absent val attribute, so a missing value cannot be
            // told apart from an explicit 0.
            val = 0; 
            foreach (AttributeValue attrValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attrQualifiedName = attrValue.AttributeName;
                string attrStrictQualifiedName = attrQualifiedName.GetStrictQualifiedName(partManager.DocumentManager);
                switch (attrStrictQualifiedName)
                {
                    case "val":
                        // int.Parse with the invariant culture accepts a leading sign, so -2 reads
                        // as -2. Text outside the Int32 range throws OverflowException, and
                        // non-numeric text throws FormatException.
                        val = int.Parse(attrValue.Value, CultureInfo.InvariantCulture); 
                        break; 
                }
            }
        }

        #endregion // Read

        #region Write

        /// <summary>
        /// val is not nullable, so the attribute is always written and a 0 comes out as 0 instead
        /// of being left out.
        /// </summary>
        internal static void Write(XmlPartManagerBase partManager, string elementName, int val)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName);
            string attrStringValue = null;
            string attrName = null;
            attrName = "val";
            attrStringValue = val.ToString(CultureInfo.InvariantCulture);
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
