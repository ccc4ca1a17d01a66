/*
 * Holds an optional underline style and moves it between the val attribute of an element and a
 * nullable ST_UnderlineValues. On either side a null value means the element has no val attribute.
 */
using System;
using System.Linq;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;
using NamespaceDefinitions = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML
{
    internal class CT_UnderlineProperty
    {

       #region Members

        #endregion Members

       #region Constructor

 	    public CT_UnderlineProperty()
        { }
 
        #endregion Constructor

         #region Properties

        #region Public Properties 
        public ST_UnderlineValues? Val { get; set; }
        #endregion Public Properties 
 
        #region Methods

        #region Read

        internal static void Read(XmlPartManagerBase partManager, out ST_UnderlineValues? val)
        {
            // An absent val leaves null, which stays distinct from any explicit underline style.
            val = null; 
            foreach (AttributeValue attrValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attrQualifiedName = attrValue.AttributeName;
                string attrStrictQualifiedName = attrQualifiedName.GetStrictQualifiedName(partManager.DocumentManager);
                switch (attrStrictQualifiedName)
                {
                    case "val":
                        // ParseAttributeEnumValue converts the attribute text, with
                        // ST_UnderlineValues.Single as its second argument. The result is assigned
                        // to the nullable, so a present attribute never yields null.
                        val = NamespaceDefinitions.XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_UnderlineValues>(attrValue.Value, ST_UnderlineValues.Single);
                        break; 
                }
            }
        }

        #endregion

        #region Write

        /// <summary>
        /// val defaults to null, and then only the start tag is written; otherwise
        /// GetEnumAttributeString turns the enum into its attribute text.
        /// </summary>
        internal static void Write(XmlPartManagerBase partManager, string elementName, ST_UnderlineValues? val = null)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName);
            string attrStringValue = null;
            string attrName = null;
            if (val != null)
            {
                attrName = "val";
                attrStringValue = NamespaceDefinitions.XmlNamespaceDefinitionBase.GetEnumAttributeString(val.Value);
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

        #endregion Properties 

    }
}
