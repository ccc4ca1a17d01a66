/*
 * Carries a font name string between the val attribute of an element and a property, with static
 * Read and Write working on the plain string.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML
{
    internal class CT_FontName
    {
        #region Constructor

        public CT_FontName()
         { }

        #endregion Constructor

        #region Properties 

        #region Public Properties 

        public string Val { get; set; }

        #endregion Public Properties 
 
        #endregion Properties

        #region Methods
        #region Read

        internal static void Read( XmlPartManagerBase partManager, out string val )
        {
            // Null marks a missing val attribute; any text that is present is taken verbatim, with
            // no trimming or parsing.
            val = null;

            foreach ( AttributeValue attrValue in partManager.XmlReadManager.CurrentElementAttributes )
            {
                QualifiedNameInfo attrQualifiedName = attrValue.AttributeName;
                string attrStrictQualifiedName = attrQualifiedName.GetStrictQualifiedName(partManager.DocumentManager);
                // Only the normalized name val is used and every other attribute is ignored.
                if ( attrStrictQualifiedName == "val" )
                    val = attrValue.Value; 
            }
        }
        # endregion // Read

        #region Write

        internal static void Write(XmlPartManagerBase partManager, string elementName, string val)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName);
            string attrStringValue = null;
            string attrName = null;
            // A null val produces the start tag alone; any non-null string is written unchanged as
            // the attribute.
            if (val != null)
            {
                attrName = "val";
                attrStringValue = val;
                partManager.XmlWriteManager.WriteAttribute(attrName, attrStringValue);
            }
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
