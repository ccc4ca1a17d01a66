/*
 * Maps the one relationship id attribute of a slicer reference element to and from a string. Read
 * returns that id through its out parameter, or null if the element lacks it. Write starts the
 * named element and writes the id when one is given. Neither method reads or sets the Id property.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.Excel;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.Excel2006;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
	#region CT_SlicerRef class

	internal class CT_SlicerRef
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
		/// Only an attribute whose strict qualified name equals the relationships namespace URI
		/// followed by ":id" is kept; all others fall to the default branch and are skipped.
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
		/// Passing null leaves the element with no attributes, and this method writes no end tag.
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

	#endregion CT_SlicerRef class
}
