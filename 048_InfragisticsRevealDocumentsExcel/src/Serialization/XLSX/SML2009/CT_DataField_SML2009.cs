/*
 * Converts the pivotShowAs, sourceField and uniqueName attributes of a data field extension
 * element between XML text and typed values: an enum, an unsigned number and a raw string. Read
 * collects them into out parameters from the element the read manager is on. Write starts an
 * element and emits each argument that is not null. The three instance properties just hold the
 * same values for a caller to pass between the two methods. Null stands for an absent attribute in
 * both directions.
 */
using System;
using System.Globalization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
    internal class CT_DataField_SML2009
    {
        #region Constructor
        /// <summary>
		/// Initializes a new instance of the <see cref="CT_DataField_SML2009">CT_DataField_SML2009</see> class.
		/// </summary>
        public CT_DataField_SML2009()
        {
        }
		#endregion //Constructor

		#region Properties

		#region PivotShowAs

		/// <summary>
        /// Gets or Sets the value of 'pivotShowAs' attribute. 
		/// </summary>
        public Nullable<ST_PivotShowAs> PivotShowAs
        {
            get
            {
                return this.pivotShowAsField;
            }
            set
            {
                this.pivotShowAsField = value;
            }
        }
		#endregion //PivotShowAs

		#region SourceField

		/// <summary>
        /// Gets or Sets the value of 'sourceField' attribute. 
		/// </summary>
        public Nullable<uint> SourceField
        {
            get
            {
                return this.sourceFieldField;
            }
            set
            {
                this.sourceFieldField = value;
            }
        }
		#endregion //SourceField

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

		#endregion //Properties

		#region Methods

		#region Read
		/// <summary>
		/// Each output starts as null, so a missing attribute comes back as null; attributes with
		/// any other name are ignored.
		/// </summary>
		internal static void Read(XmlPartManagerBase partManager, out Nullable<ST_PivotShowAs> pivotShowAs, out Nullable<uint> sourceField, out string uniqueName)
        {
			pivotShowAs = null;

			sourceField = null;

			uniqueName = null;

			foreach (AttributeValue a in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attrName = a.AttributeName;
                string strictQualifiedName = attrName.GetStrictQualifiedName(partManager.DocumentManager);
                switch (strictQualifiedName)
                {
                    case "pivotShowAs":
						// Parsed with the shared enum helper from XmlNamespaceDefinitionBase; its
						// counterpart in Write is GetEnumAttributeString.
						pivotShowAs = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_PivotShowAs>(a.Value, ST_PivotShowAs.percentOfParent);
						break;
                    case "sourceField":
						// The invariant culture keeps the number format independent of the machine
						// locale. uint.Parse throws FormatException for non-numeric text and
						// OverflowException for a negative value or one above 4294967295, and Read
						// catches neither. For example, "12" gives 12.
						sourceField = uint.Parse(a.Value, CultureInfo.InvariantCulture);
						break;
                    case "uniqueName":
						// Stored exactly as read, with no trimming or validation.
						uniqueName = a.Value;
						break;
                }
			}
        }
		#endregion

		#region Write
		/// <summary>
		/// The element is left open for the caller to end. Attributes are emitted in alphabetical
		/// order (pivotShowAs, sourceField, uniqueName), each only when its argument is not null.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName, Nullable<ST_PivotShowAs> pivotShowAs = null, Nullable<uint> sourceField = null, string uniqueName = null)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName);
			string attrStr = null;
			string attrName = null;

			if (pivotShowAs != null)
			{
				attrName = "pivotShowAs";
				attrStr = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_PivotShowAs>(pivotShowAs.Value);
				partManager.XmlWriteManager.WriteAttribute(attrName, attrStr);
			}

			if (sourceField != null)
			{
				attrName = "sourceField";
				// Invariant formatting mirrors the invariant parse in Read, so 12 is written as
				// "12" on any locale.
				attrStr = sourceField.Value.ToString(CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(attrName, attrStr);
			}

			if (uniqueName != null)
			{
				// An empty string is not null, so it is still written as an empty attribute; only
				// null omits it.
				attrName = "uniqueName";
				attrStr = uniqueName;
				partManager.XmlWriteManager.WriteAttribute(attrName, attrStr);
			}
		}
		#endregion

		#endregion //Methods

		#region Member Variables

		/// <summary>
		/// Backing fields for the properties; neither Read nor Write uses them.
		/// </summary>
		private Nullable<ST_PivotShowAs> pivotShowAsField;

		private Nullable<uint> sourceFieldField;

		private string uniqueNameField;

		#endregion //Member Variables
    }
}
