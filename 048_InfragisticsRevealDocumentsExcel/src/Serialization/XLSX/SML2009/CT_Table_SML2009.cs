/*
 * Holds the 2009 table extension attributes altText and altTextSummary as strings and moves them
 * between XML and parameters. Read copies each one from the current element's attributes without
 * conversion. Write opens the named element and adds each one that is non-null. Both Write
 * arguments default to null, so leaving them out opens an element with no attributes.
 */
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
    #region CT_Table_SML2009 Class

	/// <summary>
	/// Represents CT_Table
	/// </summary>	
	internal class CT_Table_SML2009
	{
		#region Member Variables
		
		private string altTextField;
		
		private string altTextSummaryField;
		
		#endregion // Member Variables

		#region Constructor

		/// <summary>
		/// Initializes a new instance of the <see cref="CT_Table_SML2009"/> class.
		/// </summary>
		public CT_Table_SML2009()
		{
		}

		#endregion // Constructor

		#region Properties

		/// <summary>
		/// Gets/Sets the value of the altText attribute
		/// </summary>
		public string AltText
		{
			get { return this.altTextField; }
			set { this.altTextField = value; }
		}
	
		/// <summary>
		/// Gets/Sets the value of the altTextSummary attribute
		/// </summary>
		public string AltTextSummary
		{
			get { return this.altTextSummaryField; }
			set { this.altTextSummaryField = value; }
		}
	
		#endregion // Properties

		#region AttributeMethods

		#region Read

		internal static void Read(XmlPartManagerBase partManager, out string altText, out string altTextSummary)
		{
			// Both start as null, so a missing attribute reads back as null, and Write then leaves
			// that attribute out.
			altText = default(string);
			altTextSummary = default(string);

			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qualifiedName = attributeValue.AttributeName;
				string name_local = qualifiedName.GetStrictQualifiedName(partManager.DocumentManager);
				// Other attribute names are ignored. A repeated name keeps its last value.
				switch (name_local)
				{
                    case "altText":
						{
							altText = attributeValue.Value;
						}
						break;
                    case "altTextSummary":
						{
							altTextSummary = attributeValue.Value;
						}
						break;
				}
			}
		}

		#endregion Read

		#region Write

		internal static void Write(XmlPartManagerBase partManager, string elementName, string altText = default(string), string altTextSummary = default(string))
		{
			// The element is opened but not closed here.
			partManager.XmlWriteManager.WriteStartElement(elementName, null);
			string value = default(string);

			string name_local = null;

			// Only null skips the attribute. An empty string is non-null, so it is still written
			// as an empty attribute.
			if (altText != null)
			{
				name_local = "altText";
				value = altText;
				partManager.XmlWriteManager.WriteAttribute(name_local, value);
			}

			if (altTextSummary != null)
			{
				name_local = "altTextSummary";
				value = altTextSummary;
				partManager.XmlWriteManager.WriteAttribute(name_local, value);
			}

		}

		#endregion Write
	
		#endregion AttributeMethods
    }
    #endregion CT_Table_SML2009 Class
}
