/*
 * Represents the slicer styles collection, holding a list of slicer styles and the name of the
 * default slicer style. It maps that name to and from the defaultSlicerStyle attribute. Read scans
 * the current element's attributes and returns the name through an out parameter, null when
 * absent. Write starts the element and writes the attribute only for a non-null name. Neither
 * method reads or writes the style list.
 */
using System.Collections.Generic;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
    /// <summary>
    ///<para>XML Path = '{SML-2007-3412BIS}slicerStyles'</para>
    /// </summary>
    internal class CT_SlicerStyles
    {

        /// <summary>
        /// Null until assigned, because no list is created by the constructor.
        /// </summary>
        private List<CT_SlicerStyle> slicerStyleField;

        private string defaultSlicerStyleField;

        public CT_SlicerStyles()
        {
        }

        public List<CT_SlicerStyle> SlicerStyle
        {
            get
            {
                return this.slicerStyleField;
            }
            set
            {
                this.slicerStyleField = value;
            }
        }

        public string DefaultSlicerStyle
        {
            get
            {
                return this.defaultSlicerStyleField;
            }
            set
            {
                this.defaultSlicerStyleField = value;
            }
        }

		#region Serializtion-specific Code

		/// <summary>
		/// Only defaultSlicerStyle is recognised; if it appears twice, the later value is kept.
		/// </summary>
		internal static void Read(Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, out string defaultSlicerStyle)
		{
			defaultSlicerStyle = null;
			foreach (Documents.OfficeOpenXml.Core.AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				Documents.OfficeOpenXml.Core.QualifiedNameInfo name_ = attributeValue.AttributeName;
				string attributeName = name_.GetStrictQualifiedName(partManager.DocumentManager);
				if (attributeName == "defaultSlicerStyle")
				{
					defaultSlicerStyle = attributeValue.Value;
				}
			}
		}

		/// <summary>
		/// The name is written as given, with no check that a style of that name exists in
		/// SlicerStyle. The element is left open after the call.
		/// </summary>
		internal static void Write(Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, string elementName, string defaultSlicerStyle)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, null);
			string stringValue = null;
			string xmlName = null;
			if (defaultSlicerStyle != null)
			{
				xmlName = "defaultSlicerStyle";
				stringValue = defaultSlicerStyle;
				partManager.XmlWriteManager.WriteAttribute(xmlName, stringValue);
			}
		}

		#endregion  //Serializtion-specific Code
	}

}
