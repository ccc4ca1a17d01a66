/*
 * Moves the uniqueName and hierarchyName string attributes of a tuple set header element in and
 * out of XML. Read takes both from the element the read manager is on and leaves null for any that
 * is missing. Write opens a new element and writes each string that is not null, verbatim. The two
 * properties only hold the values for a caller to pass between these methods.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
    internal class CT_TupleSetHeader
    {
        #region Constructor
        /// <summary>
		/// Initializes a new instance of the <see cref="CT_TupleSetHeader">CT_TupleSetHeader</see> class.
		/// </summary>
        public CT_TupleSetHeader()
        {
        }
		#endregion //Constructor
		#region Properties

		#region UniqueName
		/// <summary>
        /// Gets or Sets the value of 'uniqueName' attribute.
		/// </summary>
        public string UniqueName
        {
            get
            {
                return this.uniqueNameField;
            }
            set
            {
                this.uniqueNameField = value;
            }
        }
		#endregion //UniqueName

		#region HierarchyName
		/// <summary>
        /// Gets or Sets the value of 'hierarchyName' attribute.
		/// </summary>
        public string HierarchyName
        {
            get
            {
                return this.hierarchyNameField;
            }
            set
            {
                this.hierarchyNameField = value;
            }
        }
		#endregion //HierarchyName

		#endregion //Properties

		#region Methods

		#region Read
		/// <summary>
		/// Both strings start null; other attribute names are ignored, and values are kept exactly
		/// as read.
		/// </summary>
		internal static void Read(XmlPartManagerBase partManager, out string uniqueName, out string hierarchyName)
        {
			uniqueName = null;

			hierarchyName = null;

			foreach (AttributeValue a in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attrName = a.AttributeName;
                string strictQualifiedName = attrName.GetStrictQualifiedName(partManager.DocumentManager);
                switch (strictQualifiedName)
                {
                    case "uniqueName":
						uniqueName = a.Value;
						break;
                    case "hierarchyName":
						hierarchyName = a.Value;
						break;
                }
			}
        }
		#endregion

		#region Write
		/// <summary>
		/// The parameter order is hierarchyName then uniqueName, the reverse of Read's outputs and
		/// of the property order, and the attributes come out in that alphabetical order. The
		/// element is left open for the caller to end.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName, string hierarchyName = null, string uniqueName = null)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName);
			string attrStr = null;
			string attrName = null;

			// Only null skips the attribute; an empty string is written as an empty value.
			if (hierarchyName != null)
			{
				attrName = "hierarchyName";
				attrStr = hierarchyName;
				partManager.XmlWriteManager.WriteAttribute(attrName, attrStr);
			}

			if (uniqueName != null)
			{
				attrName = "uniqueName";
				attrStr = uniqueName;
				partManager.XmlWriteManager.WriteAttribute(attrName, attrStr);
			}
		}
		#endregion

		#endregion //Methods

		#region Member Variables

		/// <summary>
		/// Backing fields for the properties; Read and Write do not use them.
		/// </summary>
		private string uniqueNameField;

		private string hierarchyNameField;

		#endregion //Member Variables
    }
}
