/*
 * Stores an optional "ignore" on/off flag for a pivot hierarchy element and reads or writes it as
 * an XML attribute. Read looks through the current element's attributes and returns the flag
 * through an out parameter, null when absent. Write starts an element with the caller's name and
 * writes the flag only if it is set. The Ignore property is not involved in either static method.
 */
using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
    /// <summary>
    ///<para>XML Path = '{SML-2009-9FCF4B24}ext/{SML-2006-2881MAIN}pivotTableDefinition/{SML-2006-2881MAIN}pivotHierarchies/{SML-2006-2881MAIN}pivotHierarchy'</para>
    /// </summary>
    internal class CT_PivotHierarchy_SML2009
    {

        /// <summary>
        /// The value is false, but an absent attribute is read as null, not as this value.
        /// </summary>
        internal const bool DefaultIgnore = false;

        private System.Nullable<bool> ignoreField;

        public CT_PivotHierarchy_SML2009()
        {
        }

        public System.Nullable<bool> Ignore
        {
            get
            {
                return this.ignoreField;
            }
            set
            {
                this.ignoreField = value;
            }
        }

		#region Serializtion-specific Code

		/// <summary>
		/// Names other than "ignore" are passed over, and duplicates resolve to the last one read.
		/// </summary>
		internal static void Read(Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, out System.Nullable<bool> ignore)
		{
			ignore = default(System.Nullable<bool>);
			foreach (Documents.OfficeOpenXml.Core.AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				Documents.OfficeOpenXml.Core.QualifiedNameInfo name_ = attributeValue.AttributeName;
				string attributeName = name_.GetStrictQualifiedName(partManager.DocumentManager);
				if (attributeName == "ignore")
				{
					ignore = Documents.OfficeOpenXml.Core.ST_OnOff.ParseBool(attributeValue.Value);
				}
			}
		}

		/// <summary>
		/// Leaves the started element open. An explicit false is written; only null omits the
		/// attribute.
		/// </summary>
		internal static void Write(Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, string elementName, System.Nullable<bool> ignore = default)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, null);
			string stringValue = null;
			string xmlName = null;
			if (ignore.HasValue == true)
			{
				xmlName = "ignore";
				stringValue = Documents.OfficeOpenXml.Core.ST_OnOff.ToString(ignore.Value);
				partManager.XmlWriteManager.WriteAttribute(xmlName, stringValue);
			}
		}

		#endregion  //Serializtion-specific Code
	}

}
