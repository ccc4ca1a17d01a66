/*
 * Represents the grouping element of a chart group, whose single val attribute is one of the
 * ST_Grouping values, such as standard, stacked or percentStacked. The class reads and writes that
 * attribute for a part manager. Read works on the element the read manager is currently positioned
 * on and returns the value through an out parameter, without building an instance. Write opens the
 * element under the c prefix and writes val as text.
 */
using System;
using System.Xml.Serialization;
using Infragistics.Reveal.Documents.Excel.Charts;
using ChartSeries = Infragistics.Reveal.Documents.Excel.Charts.Series;
using Infragistics.Reveal.Documents.OfficeOpenXml.Utilities;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.Excel.StyleFormat;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	internal class CT_Grouping
	{
		/// <summary>
		/// Serves both as the starting value in Read and as the fallback when an attribute value
		/// does not parse.
		/// </summary>
		internal const ST_Grouping DefaultVal = ST_Grouping.standard;
		
		private ST_Grouping valField;

	    public CT_Grouping()
	    {
	    }
	    
		public ST_Grouping Val
		{
			get
			{
				return this.valField;
			}
			set
			{
				this.valField = value;
			}
		}

        #region Manual Code

        /// <summary>
        /// Leaves val at DefaultVal (standard) unless a "val" attribute is present. An attribute
        /// value that cannot be parsed also falls back to DefaultVal. If "val" appears more than
        /// once, the last one read wins.
        /// </summary>
        internal static void Read(XmlPartManagerBase partManager, out ST_Grouping val)
        {
            val = DefaultVal;

            foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attrName = attr.AttributeName;

                // Names are compared in their strict qualified form, resolved through the document
                // manager. Only an attribute whose strict name is exactly val is used; every other
                // attribute is skipped.
                string attrNameStrict = attrName.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attrNameStrict)
                {
                    case "val":
                        
                        val = (ST_Grouping)XmlNamespaceDefinitionBase.ParseAttributeEnumValue(attr.Value, DefaultVal);
                        break;

                }
            }
        }

        internal static void Write(XmlPartManagerBase partManager, string elementName, ST_Grouping val)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, "c");

            string elementValue = null;
            string attrName = null;

            attrName = "val";
            // The namespace helper turns the enum member back into its attribute text.
            elementValue = XmlNamespaceDefinitionBase.GetEnumAttributeString(val);
            
            
            partManager.XmlWriteManager.WriteAttribute(attrName, elementValue);
        }
        #endregion

        public override string ToString()
        {
            Type type = this.GetType();

            if (type == null)
                return base.ToString();

            return type.Name;
        }
    }
}
