/*
 * Holds the font scheme of a font as an ST_FontScheme value and writes it as an element whose val
 * attribute is that enum's XML text.
 */
using Infragistics.Reveal.Documents.Excel.Serialization;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;
using NamespaceDefinitions = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML
{
    internal class CT_FontScheme_SML
    {
        #region Constructor

        public CT_FontScheme_SML()
         { }

        #endregion Constructor
 
        #region Properties

        #region Public Properties 
        public ST_FontScheme Val { get; set; }
        #endregion Public Properties 

        #endregion Properties

        #region Methods

        #region Write

        internal static void Write(XmlPartManagerBase partManager, string elementName, ST_FontScheme val)
        {
            // val is a non-nullable enum here, so the attribute is written on every call.
            // GetEnumAttributeString supplies the attribute text for the ST_FontScheme member.
            // Only the start tag and this one attribute are produced by the method.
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

        #endregion // Instance Methods

        #endregion Methods

    }
}
