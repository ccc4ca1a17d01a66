/*
 * Holds and moves the single optional on/off flag named "ignore" of a cache field element between
 * the object model and XML attributes. Read scans the attributes of the reader's current element
 * and hands the flag back through an out parameter. Write starts an element under the caller's
 * name and adds the flag only when it has a value. Neither static method reads or sets the
 * instance's Ignore property.
 */
using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
    /// <summary>
    ///<para>XML Path = '{SML-2009-9FCF4B24}ext/{SML-2006-2881MAIN}pivotCacheDefinition/{SML-2006-2881MAIN}cacheFields/{SML-2006-2881MAIN}cacheField'</para>
    /// </summary>
    internal class CT_CacheField_SML2009
    {

        /// <summary>
        /// Read never falls back to this value, so a missing attribute leaves the result null.
        /// </summary>
        internal const bool DefaultIgnore = false;

        private System.Nullable<bool> ignoreField;

        public CT_CacheField_SML2009()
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
		/// Unrecognised attributes are skipped, and if "ignore" repeats, the last occurrence wins
		/// because each match overwrites the result.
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
		/// The element is started but not ended here, and a null flag yields an element with no
		/// attributes.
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
