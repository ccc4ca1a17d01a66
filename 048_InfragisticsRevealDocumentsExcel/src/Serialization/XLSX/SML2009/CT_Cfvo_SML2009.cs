/*
 * Models a conditional-formatting value object of the 2009 spreadsheet extension schema and writes
 * its start tag. Instances are plain holders for F, ExtLst, Type and Gte. The static Write does
 * not read an instance: it takes gte and type as arguments, opens an element under the caller's
 * name and adds the attributes. No end tag is written here, so any content and the closing of the
 * element are left to the caller.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
    #region CT_Cfvo_SML2009

    internal class CT_Cfvo_SML2009
    {
        internal const bool DefaultGte = true;


        #region Member Variables

        private string fField;

        private CT_ExtensionList extLstField;

        private ST_CfvoType typeField;

        /// <summary>
        /// Null means the gte attribute is absent; Write follows the same convention for its gte
        /// argument.
        /// </summary>
        private System.Nullable<bool> gteField;

        #endregion // Member Variables

        #region Constructor

        public CT_Cfvo_SML2009()
        {
        }

        #endregion // Constructor

        #region Properties

        #region F
        public string F
        {
            get
            {
                return this.fField;
            }
            set
            {
                this.fField = value;
            }
        }
        #endregion //F

        #region ExtLst
        public CT_ExtensionList ExtLst
        {
            get
            {
                return this.extLstField;
            }
            set
            {
                this.extLstField = value;
            }
        }
        #endregion //ExtLst

        #region Type
        public ST_CfvoType Type
        {
            get
            {
                return this.typeField;
            }
            set
            {
                this.typeField = value;
            }
        }
        #endregion //Type

        #region Gte
        public System.Nullable<bool> Gte
        {
            get
            {
                return this.gteField;
            }
            set
            {
                this.gteField = value;
            }
        }
        #endregion //Gte
        #endregion //Properties

        #region Methods

        #region Write
        /// <summary>
        /// Writes the start tag, then the attributes in a fixed order: gte first, then type.
        /// </summary>
        internal static void Write(XmlPartManagerBase partManager,
         string elementName,
         System.Nullable<bool> gte,
         ST_CfvoType type)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName);
            string attrValue;
            string attrName;

            // gte is optional. With gte=false both gte and type are written; with gte=null the
            // element carries only type.
            if (gte != null)
            {
                attrName = "gte";
                attrValue = ST_OnOff.ToString(gte.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            // type is not nullable, so it is written on every call.
            attrName = "type";
            attrValue = XmlNamespaceDefinitionBase.GetEnumAttributeString(type);
            partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
        }
        #endregion //Write
        #endregion //Methods
    }
    #endregion // CT_Cfvo_SML2009
}
