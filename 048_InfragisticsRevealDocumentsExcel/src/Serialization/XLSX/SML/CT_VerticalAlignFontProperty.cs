/*
 * Holds the vertical alignment of a font run as an ST_VerticalAlignRun value and writes it out as
 * the val attribute of an element.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using NamespaceDefinitions = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML
{
    internal class CT_VerticalAlignFontProperty
    {
        #region Constructor

 	    public CT_VerticalAlignFontProperty()
        { }

        #endregion Constructor
 
 
        #region Properties

        #region Public Properties 
        public ST_VerticalAlignRun Val { get; set; }
        #endregion Public Properties 

        #endregion Properties

        #region Methods

        #region Write

        internal static void Write(XmlPartManagerBase partManager, string elementName, ST_VerticalAlignRun val)
        {
            // val is a non-nullable enum, so every call writes the attribute.
            // GetEnumAttributeString supplies its text, and this method produces only the start
            // tag and that one attribute.
            partManager.XmlWriteManager.WriteStartElement(elementName);
            string attrStringValue = null;
            string attrName = null;
            attrName = "val";
            attrStringValue = NamespaceDefinitions.XmlNamespaceDefinitionBase.GetEnumAttributeString(val);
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
