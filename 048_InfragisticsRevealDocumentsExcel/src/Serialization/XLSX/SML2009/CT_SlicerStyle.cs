/*
 * Describes a named slicer style with its list of style elements, and moves the name between the
 * object model and the element's attributes. Read returns the "name" attribute through an out
 * parameter, null if it is missing. Write starts an element and adds the name when it is not null.
 * Neither method touches the element list.
 */
using System.Collections.Generic;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
    /// <summary>
    ///<para>XML Path = '{SML-2007-3412BIS}slicerStyles/{SML-2007-3412BIS}slicerStyle'</para>
    /// </summary>
    internal class CT_SlicerStyle
    {

        /// <summary>
        /// Null until assigned, since the constructor does not create it.
        /// </summary>
        private List<CT_SlicerStyleElement> slicerStyleElementsField;

        private string nameField;

        public CT_SlicerStyle()
        {
        }

        public List<CT_SlicerStyleElement> SlicerStyleElements
        {
            get
            {
                return this.slicerStyleElementsField;
            }
            set
            {
                this.slicerStyleElementsField = value;
            }
        }

        public string Name
        {
            get
            {
                return this.nameField;
            }
            set
            {
                this.nameField = value;
            }
        }

		#region Serializtion-specific Code

		/// <summary>
		/// Other attributes are ignored, and a repeated name leaves the last value.
		/// </summary>
		internal static void Read(Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, out string name)
		{
			name = null;
			foreach (Documents.OfficeOpenXml.Core.AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				Documents.OfficeOpenXml.Core.QualifiedNameInfo name_ = attributeValue.AttributeName;
				string attributeName = name_.GetStrictQualifiedName(partManager.DocumentManager);
				if (attributeName == "name")
				{
					name = attributeValue.Value;
				}
			}
		}

		/// <summary>
		/// An empty string is still written; only null skips the attribute. The element is not
		/// ended here.
		/// </summary>
		internal static void Write(Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, string elementName, string name)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, null);
			string stringValue = null;
			string xmlName = null;
			if (name != null)
			{
				xmlName = "name";
				stringValue = name;
				partManager.XmlWriteManager.WriteAttribute(xmlName, stringValue);
			}
		}

		#endregion  //Serializtion-specific Code
	}

}
