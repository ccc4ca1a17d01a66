/*
 * Reads and writes the single relationship id attribute of a slicer-cache reference element. Read
 * scans the current element's attributes and returns the id through an out parameter, or null when
 * no attribute matches. Write opens the element and adds the id only when it is non-null. Neither
 * static method uses the Id property.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.Excel;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.Excel2006;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
	#region CT_SlicerCache class

	internal class CT_SlicerCache
	{
		#region Member Variables

		private string idField;

		#endregion // Member Variables

		#region Properties
		#region Public Properties

		public string Id
		{
			get { return this.idField; }
			set { this.idField = value; }
		}

		#endregion Public Properties

		#endregion Properties

		#region Methods
		#region Internal Methods

		#region Read

		/// <summary>
		/// The case label is the relationships namespace URI plus ":id", so only an id in that
		/// namespace is taken. An unqualified id or any other attribute goes to the default branch,
		/// and with duplicates the last match wins.
		/// </summary>
		internal static void Read(XmlPartManagerBase partManager, out string id)
		{
			id = null;

			foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
			{
				var qualifiedName = attribute.AttributeName;    
				var qualifiedNameStr = qualifiedName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (qualifiedNameStr)
				{
					case "http://schemas.openxmlformats.org/officeDocument/2006/relationships:id":
						id = attribute.Value;
						break;
					default:
						// Do nothing...
						break;
				}
			}

		}

		#endregion // Read

		#region Write

		/// <summary>
		/// A null id yields a bare start tag with no attributes, and the tag is not closed here.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName, string id)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName);

			string attributeValueAsString = null;
			string attributeName = null;

			// #xsd:id
			if (id != null)
			{
				attributeName = "http://schemas.openxmlformats.org/officeDocument/2006/relationships:id";
				attributeValueAsString = id;
				partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValueAsString);
			}
		}

		#endregion // Write

		#endregion Internal Methods

		#endregion Methods
	}

	#endregion CT_SlicerCache class
}
